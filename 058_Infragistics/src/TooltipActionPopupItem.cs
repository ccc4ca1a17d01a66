/*
 * Represents a tooltip popup row that runs a dashboard action: it holds the action and an icon,
 * creates a TooltipActionPopupViewCell to show them, and measures its own size from the action's
 * title.
 */
using System;
using System.Windows;
using Infragistics.ReportPlus.DashboardModel;
using Action = Infragistics.ReportPlus.DashboardModel.Action;

namespace Infragistics
{
    public class TooltipActionPopupItem : CPPopupListItemBase
    {
        public Action VisualizationAction;
        private PathIcon _icon;

        public TooltipActionPopupItem(String contextId, Action action, Object itemTag, PathIcon icon, CancellableObjectBlock actionItem)
            : base(contextId, itemTag, actionItem)
        {
            this.VisualizationAction = action;
            this._icon = icon;
        }

        public override String CellIdentifier
        {
            get { return "tooltipAction"; }
        }

        public override CPPopupListViewCellBase CreateNewCell(String identifier)
        {
            return new TooltipActionPopupViewCell(this.ContextId, "actionCell", this._icon);
        }

        public override void CalculateSizeToFit(CPLabel measureLabel)
        {
            measureLabel.SetFont((float) this.CurrentTheme.FontSizeSecondary, this.CurrentTheme.RegularFont);
            // ProcessedTitle is used when set, and Title only when it is null, which matches the
            // text the cell shows.
            measureLabel.SetText(VisualizationAction.ProcessedTitle == null ? VisualizationAction.Title : VisualizationAction.ProcessedTitle);
            measureLabel.CalculateSizeToFit();

            CalculatedHeight = TooltipPopupItem.TootltipItemHeight;
			double iconWidth = CalculatedHeight;
			// Width is one icon slot, then the text, then 1.5 icon slots of trailing space; with a
			// height of 28 and text 100 wide this gives 28 + 100 + 42 = 170.
			CalculatedWidth = iconWidth + measureLabel.GetCalculatedWidth() + (iconWidth * 1.5);
        }
    }
}
