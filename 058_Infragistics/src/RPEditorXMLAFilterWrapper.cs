/*
 * Presents an XMLA dimension element as a filter entry of type Local, named by its caption.
 */
using Infragistics.ReportPlus.DashboardModel;


namespace Infragistics
{
    public class RPEditorXMLAFilterWrapper : RPEditorFilterWrapper
    {
        private XmlaDimensionElement _filter;

        public RPEditorXMLAFilterWrapper(XmlaDimensionElement filter) { _filter = filter; }

        public override string Name
        {
            get
            {
                return _filter.Caption;
            }
        }

        public override string FilterType
        {
            get
            {
                return FilterTypeLocal;
            }
        }
    }
}
