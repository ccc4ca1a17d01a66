/*
 * Holds named values for a row that is tagged with a DataSourceRowType, kept in a private
 * dictionary keyed by name.
 */
using System.Collections.Generic;
using System.Dynamic;
using System.Linq.Expressions;

using System.Windows;
using System.Windows.Threading;
using Infragistics.Reveal;

namespace Infragistics.Reveal.Controls.DataSource
{
    public class DataSourceSpecialRow
    {
        public DataSourceRowType RowType { get; set; }

        /// <summary>
        /// A name that was never set returns null, as does a name whose stored value is null.
        /// </summary>
        public object GetValue(string name)
        {
            object v;
            if (this._values.TryGetValue(name, out v))
            {
                return v;
            }
            return null;
        }
        /// <summary>
        /// Setting an existing name replaces its earlier value instead of adding a second entry.
        /// </summary>
        public void SetValue(string name, object value)
        {
            this._values[name] = value;
        }

        Dictionary<string, object> _values = new Dictionary<string, object>();
    }
}
