/*
 * Adapts an SDK localization service to the data layer's widget localization interface, handing
 * each widget to SdkDashboardLocalizer.ProcessWidget with the service captured at construction.
 */
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DashboardModel;
using Reveal.Sdk;

namespace Reveal.Sdk
{
    public class SdkWidgetLocalizationService : IWidgetLocalizationService
    {
        private readonly IRVLocalizationService localizationService;
        public SdkWidgetLocalizationService(IRVLocalizationService localizationService)
        {
            this.localizationService = localizationService;
        }

        public void LocalizeWidget(Widget widget)
        {
            SdkDashboardLocalizer.ProcessWidget(localizationService, widget);
        }
    }
}
