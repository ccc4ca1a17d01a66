/*
 * Presents a Field as a filter entry, with the field's name as the filter name.
 */
using Infragistics.ReportPlus.DashboardModel;


namespace Infragistics
{
    public class RPEditorFieldFilterWrapper : RPEditorFilterWrapper
    {
        private Field _field;
        private bool _isQuickFilter;

        public RPEditorFieldFilterWrapper(Field field, bool isQuickFilter) { _field = field; _isQuickFilter = isQuickFilter; }

        public override string Name
        {
            get
            {
                return _field.FieldName;
            }
        }

        public override string FilterType
        {
            get
            {
                // The constructor flag chooses the type: quick filters report Local, others report
                // Field.
                return _isQuickFilter ? FilterTypeLocal : FilterTypeField;
            }
        }
    }
}
