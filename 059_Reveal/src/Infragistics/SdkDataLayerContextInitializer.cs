/*
 * Finishes data-layer context setup for the SDK. It installs an event tracker service that skips
 * tracking and reports the platform as sdk-dotnet. It also supplies editor services wrapped in the
 * SDK data layer service.
 */
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.EventTracker;

namespace Infragistics
{
    internal class SdkDataLayerContextInitializer : DataLayerContextInitializer
    {
        public void CompleteSetup(DataLayerContext context, string appVersion)
        {
            context.EventTracker = new SkipEventTrackerService();
            context.PlatformInformation = GetPlatformName();
        }

        public IEditorSupportService CreateEditorService()
        {
            IEditorSupportService svc = new EditorSupportService();
            // The standard editor service is wrapped, so callers receive the SDK layer on top of
            // it.
            SdkDataLayerService sdkSvc = new SdkDataLayerService(svc);
            return sdkSvc;
        }

        static string GetPlatformName()
        {
            return "sdk-dotnet";
        }
    }
}
