/*
 * Holds either a widget resource's id, URL and content type read from JSON, or an error. Each
 * constructor fills only its own fields and leaves the others null.
 */
namespace Infragistics
{
    //=========================================
    /// This class holds the result of a widget resource request
    public class ReportPlusResourceResult
    {
        public string WidgetId { get; private set; }
        public string Url { get; private set; }
        public string ContentType { get; private set; }
        public Infragistics.ReportPlus.DataLayer.ReportPlusError Error { get; private set; }

        //=========================================
        /// Constructor
        public ReportPlusResourceResult (System.Collections.Generic.Dictionary<string, object> json)
        {
            // Each field is read by key from the reply's value object.
            this.WidgetId = Infragistics.ReportPlus.DataLayer.JsonUtility.LoadString(json, "WidgetId");
            this.Url = Infragistics.ReportPlus.DataLayer.JsonUtility.LoadString(json, "Url");
            this.ContentType = Infragistics.ReportPlus.DataLayer.JsonUtility.LoadString(json, "ContentType");
        }
        
        //=========================================
        /// Constructor
        public ReportPlusResourceResult (Infragistics.ReportPlus.DataLayer.ReportPlusError err)
        {
            // Used when the service reports an error. WidgetId, Url and ContentType stay null.
            this.Error = err;
        }
    }
}
