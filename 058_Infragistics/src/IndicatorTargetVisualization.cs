/*
 * Supplies the two notice lines for the target indicator: the target column being compared
 * against, and the date filter type. Both are read from the widget's
 * IndicatorTargetVisualizationDataSpec.
 */
using Infragistics.ReportPlus.DashboardModel;


namespace Infragistics
{
    public class IndicatorTargetVisualization : IndicatorVisualization
    {
        public IndicatorTargetVisualization(string contextId) : base(contextId)
        {
        }

        protected override string GetNoticeTextFirstLine()
        {
            if (WidgetWrapper == null)
                return null;

            var visSpec = (IndicatorTargetVisualizationDataSpec)WidgetWrapper.Widget.VisualizationDataSpec;
            // There is no first line without a wrapper or when the target list is empty. Only the
            // first target column is named.
            if (visSpec.Target.Count == 0)
                return null;


            var targetColumn = visSpec.Target[0];

            return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.IndicatorVisualizationVersus) + " " + targetColumn.DisplayCaption;
        }

        protected override string GetNoticeTextSecondLine()
        {
            
            // The date filter type is serialized to a key and then localized.
            return WidgetWrapper == null ? null : NativeEMLocalizeUtil.Localize(Infragistics.ReportPlus.DashboardModel.DashboardEnumSerialization.WriteIndicatorTargetDateFilterType(((IndicatorTargetVisualizationDataSpec)WidgetWrapper.Widget.VisualizationDataSpec).DateFilterType));
        }
    }
}
