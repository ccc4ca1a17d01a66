/*
 * Hosts a browser view that loads the page named by the widget settings' Url and exchanges string
 * messages with it. When the page sends a "ready" message, the widget's data table is turned into
 * a JSON object holding column metadata and row data, and that object is sent into the page. An
 * "openURL" message asks the browser to open the link it carries. The last JSON object built is
 * kept so GetJsonData can return it. CPJSExtensionBrowserBase defines the browser side: LoadUrl,
 * OpenUrl, SendData, and the MessageReceived callback that the constructor points at this class.
 */
using System;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
    public class JSExtensionVisualization : BaseVisualization
    {
        private CPJSExtensionBrowserBase _browser;
        /// <summary>
        /// Last payload built by JsonStringFromTabularData; it stays null until the first "ready"
        /// message has been handled.
        /// </summary>
        private CPJSONObject _jsonData;

        /// <summary>
        /// Creates the concrete browser; the other overload accepts any CPJSExtensionBrowserBase in
        /// its place.
        /// </summary>
        public JSExtensionVisualization(String contextId) : this(contextId, new CPJSExtensionBrowser(contextId))
        {
        }

        public JSExtensionVisualization(String contextId, CPJSExtensionBrowserBase browser) : base(contextId)
        {
            _browser = browser;
            // Every page message is routed to MessageReceived. MessageError is left unassigned
            // here.
            _browser.MessageReceived = (obj) => { MessageReceived(obj); };
            this.AddSubview(_browser);
        }

        /// <summary>
        /// Direct cast, so it throws InvalidCastException if the widget's settings are of another
        /// type.
        /// </summary>
        public DIYVisualizationSettings Settings => (DIYVisualizationSettings)WidgetWrapper.Widget.VisualizationSettings;

        protected override void ReloadData()
        {
            base.ReloadData();

            // With no Url, no load is requested. The data itself is not sent here; it reaches the
            // page only in reply to its "ready" message.
            if (Settings.Url != null)
            {
                _browser.LoadUrl(Settings.Url);
            }
        }

        private void MessageReceived(Object response)
        {
            // The browser is expected to deliver a JSON string; other object types fail this cast.
            var responseJSON = CPJSONObject.CreateFromString((String)response);
            var message = responseJSON.ResolveStringForKey("message");

            // Any message other than "ready" or "openURL" is ignored.
            if (message == "ready")
            {
                // Check if the JS viz wants to use formatted values
                Boolean formatting = false;
                if (responseJSON.ContainsKey("formatting"))
                {
                    formatting = responseJSON.ResolveBoolForKey("formatting");
                }

                // With no data, an empty table is used, so the page still receives "metadata" and
                // "data" keys with empty arrays.
                var dataTable = WidgetWrapper.Data != null ? WidgetWrapper.Data : new DataTableResult(WidgetWrapper.Widget.Id, DataTableResultHelper.CreateEmptyDataTable());                
                String tabularDataAsJson = JsonStringFromTabularData(dataTable, formatting);
                _browser.SendData(tabularDataAsJson);
            }
            else if (message == "openURL")
            {
                String url = responseJSON.ResolveStringForKey("URL");
                _browser.OpenUrl(url);
            }
        }

        public override void SizeChanged(Double w, Double h)
        {
            base.SizeChanged(w, h);
            MeasureView(_browser, 0, 0, w, h);
        }

        /// <summary>
        /// Builds {"metadata":{"columns":[{"name","type"},...]},"data":[row,...]} with one row
        /// array per table row and one entry per column. For example, a table with a text column
        /// and a number column holding "East" and 120.5 gives data [["East",120.5]] without
        /// formatting. With formatting, each entry is an object holding formattedValue, value and,
        /// optionally, backgroundColor.
        /// </summary>
        private String JsonStringFromTabularData(IDataTableResult dataTable, Boolean formatting)
        {
            var jsonObject = new CPJSONObject();
            var metadataObject = new CPJSONObject();
            var columns = new CPList();
            for (Int32 i = 0; i < DataTableResultHelper.GetColumnCount(dataTable); i++)
            {
                var column = DataTableResultHelper.GetColumnAtIndex(dataTable, i);
                var columnObject = new CPJSONObject();
                columnObject.SetValueForKey("name", column.Name);
                // The column type enum is sent as its integer value.
                columnObject.SetValueForKey("type", (Int32)column.Type);
                columns.Add(columnObject.JSONObject);
            }
            metadataObject.SetValueForKey("columns", columns);
            jsonObject.SetJSONForKey("metadata", metadataObject);

            var data = new CPList();
            for (Int32 r = 0; r < DataTableResultHelper.GetRowCount(dataTable); r++)
            {
                var datarow = new CPList();

                for (Int32 c = 0; c < DataTableResultHelper.GetColumnCount(dataTable); c++)
                {
                    var value = DataTableResultHelper.GetCellValue(dataTable, r, c);
                    var datacell = new CPJSONObject();

                    // With formatting, the cell object is added to the row here, and the branches
                    // below set its "value" key.
                    if (formatting)
                    {
                        // Add the formatted value.
                        datacell.SetValueForKey("formattedValue", DataTableResultHelper.GetCellFormattedValue(dataTable, r, c));

                        // Add color if there is any
                        var band = DataTableResultHelper.GetConditionalFormattingBand(dataTable, r, c);
                        // backgroundColor is set only when a conditional formatting band applies
                        // to this cell.
                        if (band != null)
                        {
                            datacell.SetValueForKey("backgroundColor", ConvertDashboardBandColorType(band.Color));
                        }

                        datarow.Add(datacell.JSONObject);
                    }

                    // Add the value.
                    if (value is Double)
                    {
                        Double doubleValue = (Double)value;
                        if (formatting)
                        {
                            datacell.SetValueForKey("value", doubleValue);
                        }
                        else
                        {
                            datarow.Add(doubleValue);
                        }
                    }
                    else if (value is DateTime)
                    {
                        String iso8601Date = DateUtility.ConvertDateToISO8601((DateTime)value);
                        if (formatting)
                        {
                            datacell.SetValueForKey("value", iso8601Date);
                        }
                        else
                        {
                            datarow.Add(iso8601Date);
                        }
                    }
                    else
                    {
                        if (formatting)
                        {
                            // A null value leaves out the "value" key, so the cell carries only
                            // formattedValue and perhaps backgroundColor.
                            if (value != null)
                            {
                                datacell.SetValueForKey("value", value);
                            }
                        }
                        else
                        {
                            // Every column adds exactly one entry, with null wrapped by WrapNull,
                            // so positions in the row match the metadata columns.
                            datarow.Add(NativeNullableUtility.WrapNull(value));
                        }
                    }
                }
                data.Add(datarow);
            }
            jsonObject.SetValueForKey("data", data);

            // Kept for GetJsonData.
            _jsonData = jsonObject;

            return jsonObject.ConvertToString();
        }

        /// <summary>
        /// Maps a band type to a theme conditional-formatting color and returns it as an RGB hex
        /// string. Several types share a color: HighValueColor and GoodLowCriticalHighColor use
        /// CFHiColor, while GoodHighCriticalLowColor and MiddleValueColor use CFLowColor. Types not
        /// listed keep the value 0.
        /// </summary>
        private String ConvertDashboardBandColorType(DashboardBandColorType colorType)
        {
            var theme = Theme;
            var dataBarColor = 0;
            switch (colorType)
            {
                case DashboardBandColorType.HighValueColor:
                    dataBarColor = theme.CFHiColor;
                    break;
                case DashboardBandColorType.GoodHighCriticalLowColor:
                    dataBarColor = theme.CFLowColor;
                    break;
                case DashboardBandColorType.GoodLowCriticalHighColor:
                    dataBarColor = theme.CFHiColor;
                    break;
                case DashboardBandColorType.LowValueColor:
                    dataBarColor = theme.CFNoneColor;
                    break;
                case DashboardBandColorType.MiddleValueColor:
                    dataBarColor = theme.CFLowColor;
                    break;
                case DashboardBandColorType.NoneText:
                    dataBarColor = ColorUtility.CreateColor(255, 255, 255, 255);
                    break;
                case DashboardBandColorType.WarningColor:
                    dataBarColor = theme.CFMidColor;
                    break;
            }
            return ColorUtility.ConvertColorIntToRGBHexString(dataBarColor);
        }

        /// <summary>
        /// Returns null before any "ready" message has been handled.
        /// </summary>
        public CPJSONObject GetJsonData()
        {
            return _jsonData;
        }
    }

    /// <summary>
    /// Browser contract implemented per platform. The owning visualization assigns MessageReceived
    /// and then calls LoadUrl, OpenUrl and SendData.
    /// </summary>
    public abstract class CPJSExtensionBrowserBase : CPViewBase
    {
        public ObjectBlock MessageReceived;
        public ObjectBlock MessageError;

        public CPJSExtensionBrowserBase(String contextId) : base(contextId)
        {
        }

        public abstract void LoadUrl(string url);

        public abstract void OpenUrl(string url);

        public abstract void SendData(string data);
    }
}
