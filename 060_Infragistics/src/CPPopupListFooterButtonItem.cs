/*
 * A footer-style popup-list item with a title, an optional icon and adorner, and an optional
 * background color, plus the cell that shows it as an icon-label link button. The item sizes
 * itself from the title width plus padding on both sides, and its height is slightly less than the
 * standard row height. The cell itself is disabled with full opacity, so its own click handling is
 * off. The inner button's click handler calls HandleClick(0, 0), which sends the press into the
 * cell's usual click path. SetItem fills the button and the background before calling
 * base.SetItem, so later size calculation sees the new content.
 */
using System;
namespace Infragistics
{
    // ScreenTag: dropdownGlobals
    public class CPPopupListFooterButtonItem : CPPopupListItemBase
    {
        string _title;
        PathIcon _icon;
        /// <summary>
        /// When this is null, the cell falls back to the theme's secondary background in SetItem.
        /// </summary>
        CPThemeColor _backgroundColor;

        public CPPopupListFooterButtonItem( string contextId, string title, object itemTag, CancellableObjectBlock actionItem) : base(contextId, itemTag, actionItem)
        {
            _title = title;

            // Both constructors set this, so footer items never show the selected-state view.
            this.NeverShowSelectedView = true;
        }
        public CPPopupListFooterButtonItem(string contextId, PathIcon icon, string title, CPThemeColor bgColor, object itemTag, CancellableObjectBlock actionItem) : base(contextId, itemTag, actionItem)
        {
            _title = title;
            _icon = icon;
            _backgroundColor = bgColor;
            this.NeverShowSelectedView = true;
        }

        public override string CellIdentifier
        {
            get
            {
                // All footer items share this identifier, so a cell can be rebound to a different
                // footer item. SetItem resets text, icon and background on every bind.
                return "FooterButtonCell";
            }
        }
        public PathIcon Icon
        {
            get
            {
                return _icon;
            }
        }
        public string Title
        {
            get
            {
                return _title;
            }
        }
        public CPThemeColor BackgroundColor
        {
            get
            {
                return _backgroundColor;
            }
        }
        public PathIcon AdornerIcon
        {
            get;
            set;
        }

        protected virtual float ResolveFontSize()
        {
            return CurrentTheme.PopupListSizingGuide.FontSize;
        }

        protected virtual System.Windows.Media.FontFamily ResolveFont()
        {
            return CurrentTheme.RegularFont;
        }

        public override void CalculateSizeToFit(CPLabel measureLabel)
        {
            double titleWidth = 0;
            if (_title != null)
            {
                measureLabel.SetFont(ResolveFontSize(), ResolveFont());
                measureLabel.SetText(_title);
                measureLabel.CalculateSizeToFit();
                // Padding goes on both sides. Example: title 60 with Padding20 20 gives 60 + 40 =
                // 100.
                titleWidth = measureLabel.GetCalculatedWidth() + CurrentTheme.Padding20 * 2;
            }
            // The height is the standard popup row height minus Padding5, whether or not there is
            // a title.
            this.CalculatedHeight = CurrentTheme.PopupListSizingGuide.Height - CurrentTheme.Padding5;
            // A null title leaves the width at 0.
            this.CalculatedWidth = titleWidth;
        }

        public override CPPopupListViewCellBase CreateNewCell(string identifier)
        {
            return new CPPopupListFooterButtonCell(ContextId, identifier);
        }
    }

    public class CPPopupListFooterButtonCell : CPPopupListViewCellBase
    {
        CPInteractionView _button;

        public CPPopupListFooterButtonCell(string contextId, string identifier) : base(contextId, identifier)
        {
            // Disabling the cell with IgnoreDisabledOpacity turns off the cell's own hit handling
            // without dimming it, so presses come only through the inner button.
            Disable();
            IgnoreDisabledOpacity = true;
            var _iconLabel = new CPIconLabelButton(contextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.StandardLink);
            _button = _iconLabel;
            ((CPIconLabelButton)_button).OverrideLabelEdgePadding = NativeUIUtility.Utility().Densify(12);
            // Clicks on the button are sent to HandleClick with (0, 0), because the button's own
            // coordinates are not used.
            _button.AddClickHandler((double x, double y) => ButtonClicked());

            ContentContainer.AddSubview(_button);
        }

        private void ButtonClicked()
        {
            HandleClick(0, 0);
        }

        public override void SetItem(CPPopupListItemBase item)
        {
            // With a null item the button keeps its previous content, but base.SetItem still runs.
            if (item != null)
            {
                var buttonItem = (CPPopupListFooterButtonItem)item;
                ((CPIconLabelButton)_button).SetText(buttonItem.Title);
                ((CPIconLabelButton)_button).SetCustomIcon(null, buttonItem.Icon, buttonItem.AdornerIcon, null);
                // Both branches set a color, so a recycled cell never keeps the previous item's
                // background.
                if (buttonItem.BackgroundColor != null)
                {
                    SetBackgroundColor(buttonItem.BackgroundColor.Native);
                }
                else
                {
                    SetBackgroundColor(CurrentTheme.MainSecondaryBackgroundColor.Native);
                }
                UIUtility.SetAccessibilityName(((CPIconLabelButton)_button), "popupListFooterButtonItem_", ((CPPopupListFooterButtonItem)item).Title);
            }
            // set this after  setting the text and icon to handle calculating width if content depends those values for calc.s
            base.SetItem(item);
        }

        public override bool HasTextArea
        {
            get
            {
                return true;
            }
        }

        protected override bool SupportsLeftEdgeIndentPadding {
            get {
                return false;
            }
        }

        protected override bool SupportsEdgePadding {
            get {
                return false;
            }
        }

        protected override void LayoutCenterContentArea(double x, double w, double h, CPItemLayoutGuide guide)
        {
            _button.CalculateSizeToFit();
            // The height is capped at the row height. Example: row 30 and button 36 gives 30 at y
            // 0; row 30 and button 20 gives 20 at y 5.
            double h2 = Math.Min(h, _button.GetCalculatedHeight());
            double w2 =  _button.GetCalculatedWidth();
            // The button starts at x and keeps its natural width, so it is left-aligned rather
            // than centered horizontally.
            ContentContainer.MeasureView(_button, x , h / 2 - h2 / 2, w2, h2);
            base.LayoutCenterContentArea(x, w, h, guide);
        }
    }
}
