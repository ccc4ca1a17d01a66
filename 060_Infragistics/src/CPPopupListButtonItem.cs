/*
 * A popup-list item that hosts a caller-supplied interactive view, with an optional title, and the
 * cell that shows that view. The item measures its own width from the title, the view and a margin
 * based on the row height. CreateNewCell passes the same view instance to each new cell, and the
 * cell detaches it from any earlier parent before adding it. On every ProcessItem the cell is
 * enabled or disabled from the item's IsDisabled flag. With a title, the cell lays the view out on
 * the right; without one, the view spans the row, hugs its content at the left, or is centered.
 */
using System;
namespace Infragistics
{
    // ScreenTag: dropdownGlobals
    public class CPPopupListButtonItem : CPPopupListItemBase
    {
        /// <summary>
        /// Created lazily on first read and cached, so a given item keeps returning the same cell
        /// identifier.
        /// </summary>
        string _uid;
        CPInteractionView _button;
        string _title;
        /// <summary>
        /// Read by CPPopupListButtonCell.ProcessItem to enable or disable the whole cell each time
        /// it is bound.
        /// </summary>
        public bool IsDisabled;

        /// <summary>
        /// This overload leaves _title null. It disables the hosted view itself but keeps its full
        /// opacity and a clickable cursor, so the view looks active while its own input is off. The
        /// titled overload leaves the view's state untouched.
        /// </summary>
        public CPPopupListButtonItem( string contextId, CPInteractionView button, object itemTag, CancellableObjectBlock actionItem) : base(contextId, itemTag, actionItem)
        {
            _button = button;
            _button.Disable();
            _button.IgnoreDisabledOpacity = true;
            _button.SetCursor(CPCursors.Clickable);
        }

        public CPPopupListButtonItem(string contextId, String title, CPInteractionView button, object itemTag, CancellableObjectBlock actionItem) : base(contextId, itemTag, actionItem)
        {
            _button = button;
            _title = title;
        }

        public override string CellIdentifier
        {
            get
            {
                if (_uid == null)
                {
                    _uid = NativeStringUtility.GenerateUID();
                }
                return _uid;
            }
        }

        /// <summary>
        /// Used in layout only when there is no title, and it wins over
        /// SizeButtonToContentAndCenter when both are set.
        /// </summary>
        public bool SizePillToContent
        {
            get;
            set;
        }

        public bool SizeButtonToContentAndCenter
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

        /// <summary>
        /// Zero or a negative value means the theme's popup-list height is used instead.
        /// </summary>
        public double OverridePopupItemHeight
        {
            get;
            set;
        }

        protected double ResolveHeight()
        {
            if (OverridePopupItemHeight > 0) {
                return OverridePopupItemHeight;
            }

            return CurrentTheme.PopupListSizingGuide.Height;
        }

        public override void CalculateSizeToFit(CPLabel measureLabel)
        {
            double titleWidth = 0;
            if (_title != null)
            {
                measureLabel.SetFont(ResolveFontSize(), ResolveFont());
                measureLabel.SetText(_title);
                measureLabel.CalculateSizeToFit();
                titleWidth = measureLabel.GetCalculatedWidth() + CurrentTheme.Padding20;
            }
            // The view is measured here and again in the cell's layout, because its size can
            // differ by the time the cell is laid out.
            _button.CalculateSizeToFit();
            double height =  ResolveHeight(); 
            this.CalculatedHeight = height;
            // The trailing margin is height / 1.5 truncated to an int. Example: title 80 +
            // Padding20 20 = 100, view width 40, height 32 gives 32 / 1.5 = 21.33, truncated to
            // 21, so the width is 161.
            this.CalculatedWidth = titleWidth + _button.GetCalculatedWidth() + (int)(height / 1.5);
            // Room for the radial indicator is added only when it is forced on and the list has no
            // selection mode.
            if (AlwaysShowRadialSelectionIndicator && SelectionMode == CPPopupListSelectionMode.None)
            {
                var guide = CurrentTheme.PopupListSizingGuide;
                this.CalculatedWidth += guide.ButtonGuide.Size;
            }
        }

        public override CPPopupListViewCellBase CreateNewCell(string identifier)
        {
            // The cell receives the item's own view object rather than a new one, which is why the
            // cell constructor reparents it.
            return new CPPopupListButtonCell(ContextId, _title, _button, identifier);
        }
    }

    public class CPPopupListButtonCell : CPPopupListViewCellBase
    {
        CPInteractionView _button;
        bool _hasTitle;

        public CPPopupListButtonCell(string contextId, string title, CPInteractionView button, string identifier) : base(contextId, identifier)
        {
            // Fixed at construction. It decides between right-aligned and title-less layout for
            // the cell's whole life.
            _hasTitle = title != null;
            if (_hasTitle)
            {
                TextLabel.SetFont(CurrentTheme.PopupListSizingGuide.FontSize, CurrentTheme.RegularFont);
                TextLabel.SetText(title);
            }
            _button = button;
            // The shared view may still sit under a previously created cell, so it is removed
            // there first and then added here.
            if( _button.GetParent() != null)
            {
                _button.GetParent().RemoveSubview(_button);
            }
            ContentContainer.AddSubview(_button);
        }

        protected override void ProcessItem(CPPopupListItemBase item)
        {
            base.ProcessItem(item);
            // The cast assumes the bound item is a CPPopupListButtonItem; any other item type
            // throws InvalidCastException.
            if (((CPPopupListButtonItem)item).IsDisabled)
            {
                Disable();
            }
            else {
                Enable();
            }
        }

        public override bool HasTextArea
        {
            get
            {
                return true;
            }
        }

        protected override void LayoutCenterContentArea( double x, double w, double h, CPItemLayoutGuide guide)
        {
            _button.CalculateSizeToFit();
            double h2 = _button.GetCalculatedHeight();
            if (_hasTitle)
            { // align button to the right
                double w2 = _button.GetCalculatedWidth();
                // Right-aligned and vertically centered, and w then shrinks so the base layout
                // gives the title only the remaining width. Example: x 10, w 200, view 50 wide
                // puts the view at 160, and the base layout gets w 150.
                ContentContainer.MeasureView(_button, x + w - w2, h / 2 - h2 / 2, w2, h2);
                w -= w2;
            }
            else
            { // center button and size to content
                double offsetLeft = 0;
                // offsetLeft is zero, so by default the view spans the full center width.
                double w2 = w - offsetLeft;
                // Pill mode moves the view right by Padding10 and uses its natural width. Center
                // mode splits the spare width evenly; for example, w 200 and view 60 give x + 70.
                if (((CPPopupListButtonItem)PopupItem).SizePillToContent) {
                    x = x + CurrentTheme.Padding10;
                    w2 = _button.GetCalculatedWidth();
                }
                else if (((CPPopupListButtonItem)PopupItem).SizeButtonToContentAndCenter) {
                    w2 = _button.GetCalculatedWidth();
                    x = x + (w - w2) / 2;
                }
                ContentContainer.MeasureView(_button, x, h / 2 - h2 / 2, w2, h2);
            }
            // The base layout gets the adjusted x and w, so the title area does not overlap the
            // view.
            base.LayoutCenterContentArea(x, w, h, guide);
        }
    }
}
