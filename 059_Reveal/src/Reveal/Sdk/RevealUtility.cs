/*
 * Loads dashboards from streams and fetches the values offered by a dashboard filter. The async
 * loader deserializes the stream to a JSON object and wraps it in a DashboardModel. It runs the
 * registered localization provider over that model when one is set, then turns the model back into
 * JSON for an RVDashboard. The sync loader skips the model and the localization step.
 * GetFilterValues builds a global filter request from the dashboard and asks the native data layer
 * service for its values in the single SDK context.
 */
using Infragistics;
using Infragistics.Controls.Interactions;
using Infragistics.Controls.Layouts;
using Infragistics.Documents.Report.Report;
using Infragistics.Documents.Report.Serialization;
using Infragistics.Reveal.Framework;
using Infragistics.Reveal.Engine;
using Infragistics.Reveal.Framework.Diagnostics;
using Infragistics.Reveal.Framework.Layouts;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DashboardModel.Xml;
using Infragistics.Reveal.Framework.PClient.Controls;
using Infragistics.Reveal.Framework.Widgets;
using Reveal.Interactions;
using Reveal.Interactions.Widgets;
using Reveal.Sdk;
using Reveal.Sdk.Data;
using System;
using System.Linq;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Threading.Tasks;
using System.Windows;
using System.Windows.Controls;
using LayoutUnit = Infragistics.Reveal.Engine.LayoutUnit;
using ECMAScriptObject = Reveal.Engine.LComponent.ECMAScriptObject;
using GlobalFilterValue = Infragistics.ReportPlus.DataLayer.Api.GlobalFilterValue;
using Reveal.Sdk.Cache;
using Reveal.Engine.Api;

namespace Reveal.Sdk
{
    [Obsolete("Please create Dashboards using the `new Dashboard(argument)` or `Dashboard.LoadDasboardAsync(argument)` methods")]
    public class RevealUtility
    {
        // <summary>
        // Loads a native Dashboard definition from a Stream.
        // </summary>
        // <returns>a new Dashboard document.</returns>
        public static async Task<RVDashboard> LoadDashboard(Stream data)
        {
            var model = new DashboardModel((await NativeDashboardDeserializer.DeserializeDashboardStreamToJsonObjectAsync(data)));

            // When a localization provider is set, loading also replaces the context's widget
            // localization as a side effect, so later widgets use the same service.
            if(RevealSdkSettings.LocalizationProvider != null)
            {
                var localizationService = RevealSdkSettings.LocalizationProvider.GetLocalizationService();

                var context = (DataLayerContext)Infragistics.DataLayerContextManager.Context(SdkUtility.SingleSdkContextId);
                context.WidgetLocalization = new SdkWidgetLocalizationService(localizationService);
                SdkDashboardLocalizer.ProcessDashboard(localizationService, model);
            }

            // ToJson must return a Dictionary<string, object>, or this cast throws.
            return new RVDashboard(new SdkDashboardDocument(new CPJSONObject((Dictionary<string, object>)model.ToJson())));
        }

        public static RVDashboard LoadDashboardSync(Stream data)
        {
            // Unlike LoadDashboard, this builds the dashboard directly from the deserialized
            // object and applies no localization, even when a LocalizationProvider is set.
            return new RVDashboard(new SdkDashboardDocument(new CPJSONObject((Dictionary<string, object>)NativeDashboardDeserializer.DeserializeDashboardStreamToJsonObject(data))));
        }

        public static async Task<IEnumerable<RVFilterValue>> GetFilterValues(RVDashboard dashboard, RVDashboardFilter filter, System.Threading.CancellationToken cancellationToken = default(System.Threading.CancellationToken))
        {

            var globalFilter = filter.FilterModel as DataSourceBasedGlobalFilter;

            // Only data-source-based global filters are handled. For any other filter model the
            // as-cast yields null and the exception message carries the filter's title.
            if (globalFilter == null)
            {
                throw new Exception("Invalid global filter: " + filter.Title);
            }
            var dataLayerService = new NativeDataLayerService(Infragistics.DataLayerContextManager.Service());

            var globalFilterContext = DashboardDocumentUtils.CreateGlobalFilterContext(dashboard.DashboardModel);
            var request = new GlobalFilterDataRequest(globalFilter, globalFilterContext);

            var values = (await dataLayerService.GetGlobalFilterData(Infragistics.DataLayerContextManager.Context(SdkUtility.SingleSdkContextId), request, cancellationToken)).Values;

            // Select is lazy, so each GlobalFilterValue is converted only when the result is
            // enumerated.
            return values.Select(v => ConvertFilterValue(v));
        }

        private static RVFilterValue ConvertFilterValue(GlobalFilterValue v)
        {
            return new RVFilterValue(v.Values.GetValuesDictionary(), v.Label);
        }
    }
}
