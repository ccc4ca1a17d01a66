namespace Infragistics
{
    /// <summary>
    /// The payload for a single widget data request, can return either a DataTable or a Resource, or an error
    /// </summary>
    public class WidgetRequestDataResult
    {
        /// <summary>
        /// A successful reply sets either ResultTable or ResultResource, never both; Error is set
        /// only when there is no value.
        /// </summary>
        public Infragistics.ReportPlus.DataLayer.DataTableResult ResultTable { get; set; }
        public ReportPlusResourceResult ResultResource { get; set; }
        public ReportPlusGetDataError Error { get; set; }
        public bool Trial { get; set; }
        public bool GracePeriod { get; set; }
    }
}
