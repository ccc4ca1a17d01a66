/*
 * Internal contract that returns localized text for a dashboard element and formatting settings
 * for a described field.
 */
using Infragistics;
using Infragistics.DashboardModel;

namespace Reveal.Sdk
{
    internal interface ISdkDashboardLocalizationProvider
    {
        string GetLocalizedString(LocalizationElement element);

        Infragistics.ReportPlus.DashboardModel.FormattingSpec GetFormattingSettings(FieldFormattingDescriptor desc);
    }
}
