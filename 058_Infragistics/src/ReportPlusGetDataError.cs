/*
 * Wraps one widget's data error: the widget id plus a ReportPlusError built from the JSON
 * "errorCode", "errorMessage" and optional "additionalInfo".
 */
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer;
namespace Infragistics
{
    //=========================================
    /// This class represents a get xml nd json data error
    public class ReportPlusGetDataError
    {
        public ReportPlusError Error { get; private set; }
        public string WidgetId { get; private set; }

        public ReportPlusGetDataError(string widgetId, Dictionary<string, object> json)
        {
            this.WidgetId = widgetId;
            // The integer code is cast straight to ReportPlusErrorCode. additionalInfo stays null
            // when its key is missing.
            int errorCode = json.LoadInt("errorCode");
            Dictionary<string, object> additionalInfo = null;
            if (json.ContainsKey("additionalInfo"))
            {
                additionalInfo = (Dictionary<string, object>)(json.LoadObject("additionalInfo"));
            }
            this.Error = new ReportPlusError((ReportPlusErrorCode)errorCode, json.LoadString("errorMessage"), null, additionalInfo);
        }
    }
}
