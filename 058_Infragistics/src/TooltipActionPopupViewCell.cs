/*
 * Shows a TooltipActionPopupItem: the icon is set once at construction, ProcessItem binds the item
 * and copies its title and theme font into the label, and a click passes the item's
 * VisualizationAction to the item's Action callback when one is set.
 */
using System;

namespace Infragistics
{
    public class TooltipActionPopupViewCell : CPPopupListViewCellBase
    {
        [WeakAttribute]
        private TooltipActionPopupItem _listItem;

        public TooltipActionPopupViewCell(String contextId, String identifier, PathIcon icon)
            : base(contextId, identifier)
        {
            this.SetIcon(icon);
        }

        protected override void ProcessItem(CPPopupListItemBase item)
        {
            base.ProcessItem(item);

            this._listItem = (TooltipActionPopupItem) item;
            this.TextLabel.SetText(_listItem.VisualizationAction.ProcessedTitle == null ? _listItem.VisualizationAction.Title : _listItem.VisualizationAction.ProcessedTitle);
            this.TextLabel.SetFont((float)this.CurrentTheme.FontSizeSecondary, this.CurrentTheme.RegularFont);
        }

        public override bool HasRightContent
        {
            get { return false; }
        }

        protected override void HandleClick(double x, double y)
        {
            // Needs ProcessItem to have run first, so that _listItem is set.
            if (this._listItem.Action != null)
                this._listItem.Action(this._listItem.VisualizationAction);
        }
    }
}
