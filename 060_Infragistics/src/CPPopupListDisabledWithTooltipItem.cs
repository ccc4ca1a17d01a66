/*
 * A popup-list row that looks disabled and ignores clicks, except for one icon button on the right
 * that shows a tooltip as soon as the pointer hovers over it. The item stores the tooltip icon,
 * title and subtitle, and passes null for the base item's last two arguments. Every instance
 * reports the same cell identifier, so cells are reused across these items. ProcessItem therefore
 * rewrites the tooltip, the icon and the dimmed styling on each bind.
 */
using System;
namespace Infragistics
{
    public class CPPopupListDisabledWithTooltipItem : CPPopupListItem
    {
        public String TooltipTitle
        {
            get;
            set;
        }
        public String TooltipSubTitle
        {
            get;
            set;
        }
        public PathIcon TooltipIcon
        {
            get;
            set;
        }
        public CPPopupListDisabledWithTooltipItem( string contextId, PathIcon itemIcon, string itemName, PathIcon tooltipIcon, String tooltipTitle, String tooltipSubTitle) : base(contextId, itemIcon, itemName, null, null)
        {
            TooltipIcon = tooltipIcon;
            TooltipTitle = tooltipTitle;
            TooltipSubTitle = tooltipSubTitle;
        }

        public override string CellIdentifier
        {
            get
            {
                // A constant identifier lets any cell of this type be recycled for any item of
                // this type.
                return "DisabledTooltipItem";
            }
        }

        public override CPPopupListViewCellBase CreateNewCell(string identifier)
        {
            return new CPPopupListDisabledWithTooltipCell(ContextId, identifier);
        }
    }

    public class CPPopupListDisabledWithTooltipCell : CPPopupListViewCell
    {
        CPIconButton _button;

        public CPPopupListDisabledWithTooltipCell(string contextId, string identifier) : base(contextId, identifier)
        {
            // Created once per cell and reused. Its content comes from the bound item in
            // ProcessItem.
            _button = new CPIconButton(ContextId, SizingGuide.ButtonStyleName, CPIconButtonStyle.Standard);
            _button.ShowMouseOverTooltipImmediately = true;
            // The button ignores the disabled opacity, so its icon stays at full strength while
            // the row around it is dimmed.
            _button.IgnoreDisabledOpacity = true;
            _button.DisableBackgroundHighlights = true;
            ContentContainer.AddSubview(_button);
        }

        protected override void ProcessItem(CPPopupListItemBase item)
        {
            base.ProcessItem(item);

            CPPopupListDisabledWithTooltipItem tipItem = ((CPPopupListDisabledWithTooltipItem)item);
            _button.SetTooltip(tipItem.TooltipTitle, tipItem.TooltipSubTitle);
            _button.SetIcon(tipItem.TooltipIcon);
            // The row and its icon rest at the theme's disabled opacity, without interaction
            // opacity changes, highlights or a pointer cursor, so the row reads as disabled while
            // staying able to show the tooltip.
            RestOpacity = CurrentTheme.DisabledOpacity;
            SupportsInteractionOpacity = false;
            SetCursor(CPCursors.Default);
            IconRestOpacity = CurrentTheme.DisabledOpacity;
            DisableBackgroundHighlights = true;
        }

        /// <summary>
        /// Empty on purpose, so the base click handling, and with it any item action, never runs
        /// for this row.
        /// </summary>
        protected override void HandleClick(double x, double y)
        {
        }

        public override bool HasRightContent
        {
            get
            {
                return true;
            }
        }

        public override int NumberOfItemsInRightContentArea
        {
            get
            {
                // Must agree with LayoutRightContentArea, which places only _button and ignores
                // the index.
                return 1;
            }
        }

        protected override void LayoutRightContentArea( int index, double x, CPItemLayoutGuide guide)
        {
            base.LayoutRightContentArea(index, x, guide);
            LayoutButton(_button, false, true, x, guide);
        }
    }
}
