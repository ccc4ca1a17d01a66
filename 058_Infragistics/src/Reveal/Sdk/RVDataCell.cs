/*
 * Holds one read-only data cell: its raw value, its display text and the name and label of its
 * column.
 */
namespace Reveal.Sdk
{
    public class RVDataCell
    {
        private object _value;
        private string _formattedValue;
        private string _columnName;
        private string _cloumnLabel;

        /// <summary>
        /// Internal, so only code in this assembly can create cells. After construction no member
        /// changes the fields.
        /// </summary>
        internal RVDataCell(object value, string formattedValue, string columnName, string columnLabel)
        {
            _columnName = columnName;
            _cloumnLabel = columnLabel;
            _value = value;
            _formattedValue = formattedValue;
        }

        public object Value
        {
            get
            {
                return _value;
            }
        }

        public string FormattedValue
        {
            get
            {
                return _formattedValue;
            }
        }

        public string ColumnName
        {
            get
            {
                return _columnName;
            }
        }

        public string ColumnLabel
        {
            get
            {
                return _cloumnLabel;
            }
        }
    }
}
