/*
 * Presents a global filter binding as a filter entry of type Global.
 */
using Infragistics.ReportPlus.DashboardModel;


namespace Infragistics
{
    public class RPEditorGlobalFilterWrapper : RPEditorFilterWrapper
    {
        private Binding _filter;

        public RPEditorGlobalFilterWrapper(Binding filter) { _filter = filter; }

        public override string Name
        {
            get
            {
                // Only field binding sources have a name here; any other source gives an empty
                // string, not null.
                if (_filter.Source is FieldBindingSource)
                {
                    return ((FieldBindingSource)_filter.Source).FieldName;
                }
                else
                {
                    return "";
                }
            }
        }

        public override string FilterType
        {
            get
            {
                return FilterTypeGlobal;
            }
        }
    }
}
