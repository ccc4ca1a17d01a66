/*
 * Declares onboarding bubble contracts, a nested action mode with a single member, and a callback
 * that checks local account credentials.
 */
using Reveal.Sdk;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
    public interface RVOnboardingBubbleInfo
    {
        void SetLocation(double x, double y);
    }

    public enum RVOnboardingBubbleType
    {
        EditorSettings,
        EditorFields,
        EditorSelectVisualization,
        EditorSave,
        SelectSheet,
        SampleData,
        DashboardFilter,
        Drilldown,
        ChangeVisualization,
        DashboardLink
    }

    public enum RVNestedActionMode
    {
        Replace
    }

    public interface RVDataSourceExplorerDelegate
    {
        /// <summary>
        /// Reports its outcome through the success or error block instead of a return value.
        /// </summary>
        void VerifyLocalAccountCredentials(CPViewBase relativeView, BaseDataSource dataSource, ExecutionBlock successBlock, DataLayerErrorBlock errorBlock);
    }
}
