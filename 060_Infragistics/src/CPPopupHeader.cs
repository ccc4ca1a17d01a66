/*
 * Builds popup header and footer views on the grid-view icon cell. The base header shows a
 * left-aligned bold title, stays disabled without dimming, and may draw a thin divider along its
 * bottom edge when resized. One subclass hands all measurement and layout to a wrapped cell.
 * Another stacks a wrapping title and message inside padding and caps the width, and its reported
 * sizes stay zero until CalculateSizeToFit has run.
 */
using System;
using System.Windows;

namespace Infragistics
{
    public class CPPopupHeader : CPGridViewItemIconCell
    {
        private CPViewBase _sep;
        /// <summary>
        /// Makes the base CalculateSizeToFit measure the label once per instance; later calls
        /// return without measuring again.
        /// </summary>
        private bool _alreadyCalculated = false;
        public CPPopupHeader(string contextId, string text)
            : this(contextId, text, CPTheme.ItemGuideStyleMedium)
        {
        }

        public CPPopupHeader(string contextId, string text, string itemGuideStyle)
            : base(contextId, itemGuideStyle, "popup")
        {
            SetTitle(text);
            // Disabling keeps the header from acting as a selectable item, and
            // IgnoreDisabledOpacity is set so it is not drawn faded.
            Disable();

            IgnoreDisabledOpacity = true;
            Font = CurrentTheme.BoldFont;

            SetCornerRadius(0);
            SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);

            // ShowSeparator is virtual and read here, so a subclass override runs before the
            // subclass constructor body and cannot rely on that subclass's fields.
            if (ShowSeparator)
            {
                _sep = new CPViewBase(this.ContextId);
                _sep.SetBackgroundColor(CurrentTheme.DividerColor.Native);

                ContentContainer.AddSubview(_sep);
            }
        }

        public void SetTitle(String title)
        {
            // A null title leaves the label untouched, which lets subclasses pass null and set the
            // text themselves.
            if (title != null)
            {
                TextLabel.SetText(title);
                TextLabel.SetTextAlignment(TextAlignment.Left);
            }
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            if (ShowSeparator)
            {
                double py = CurrentTheme.BorderWidth1;
                // The divider spans the full width at the bottom edge: with h = 44 and a border
                // width of 1 it sits at y = 43 with height 1.
                ContentContainer.MeasureView(_sep, 0, h-py, w, py, 1);
            }
        }

        public override void CalculateSizeToFit()
        {
            if(_alreadyCalculated == false)
            {
                _alreadyCalculated = true;
                TextLabel.CalculateSize(-1);
            }
        }

        public override double GetCalculatedHeight()
        {
            return SizingGuide.Height;
        }

        public override double GetCalculatedWidth()
        {
            // Width is label width plus the header height, truncated to a whole number: 120.6 + 44
            // gives 164.
            return (int) (TextLabel.GetCalculatedWidth() + this.GetCalculatedHeight());
        }

        protected override Boolean HandlesUIInteraction()
        {
            return false;
        }

        protected virtual Boolean ShowSeparator
        {
            get
            {
                return true;
            }
        }
    }

     //-------------------------

    public class CPPopupHeaderCell : CPPopupHeader
    {
        CPGridViewCellBase _cell;

        public CPPopupHeaderCell(String contextId, CPGridViewCellBase cell)
            : base(contextId, null)
        {
            _cell = cell;
            // The cell is added directly to this view, not to ContentContainer.
            this.AddSubview(_cell);
        }

        public override void CalculateSizeToFit()
        {
            _cell.CalculateSizeToFit();
        }

        public override double GetCalculatedHeight()
        {
            return _cell.GetCalculatedHeight();
        }

        public override double GetCalculatedWidth()
        {
            return _cell.GetCalculatedWidth();
        }

        public override void SizeChanged(double w, double h)
        {
            // Replaces the base layout entirely, with no call to base, so the wrapped cell fills
            // the whole bounds.
            MeasureView(_cell, 0, 0, w, h);
        }
    }

    //-------------------------

    public class CPComplexPopupHeader : CPPopupHeader
    {
        private Boolean _hasWarning;

        private double _headerCalcWidth;
        private double _headerCalcHeight;
        private double _outerPadding;
        private double _spacing;

        public CPComplexPopupHeader(String contextId, String title, String message, String warning)
            : base(contextId, null)
        {
            this.Font = CurrentTheme.BoldFont;

            this.TextLabel.SetText(title);
            this.TextLabel.SetTextAlignment(TextAlignment.Left);
            this.TextLabel.SetTextWrapping(true);
            this.TextLabel.SetTextClipping(false);

            // Turns literal backslash-n sequences in the message into real line breaks.
            message = NativeStringUtility.Replace(message, "\\n", "\n");

            this.SubTextLabel.SetText(message);
            SubTextLabel.SetTextWrapping(true);
            SubTextLabel.SetTextClipping(false);

            _hasWarning = (warning != null);

            _outerPadding = CurrentTheme.Padding20;
            _spacing = CurrentTheme.Padding5;
        }

        public override void CalculateSizeToFit()
        {
            // Measures both labels with -1 first, so the widths read below are available.
            TextLabel.CalculateSize(-1);
            SubTextLabel.CalculateSize(-1);

            // Example: with padding 20 and spacing 5, the height starts at 45. A 150 title and a
            // 400 message give 400 + 40 = 440. That is then capped at the densified 320, and the
            // label heights are added at the capped width minus 40.
            _headerCalcHeight = (_outerPadding * 2) + _spacing;
            _headerCalcWidth = TextLabel.GetCalculatedWidth();
            _headerCalcWidth = Math.Max(_headerCalcWidth, SubTextLabel.GetCalculatedWidth());

            _headerCalcWidth += (_outerPadding * 2);
            _headerCalcWidth = Math.Min(_headerCalcWidth, NativeUIUtility.Utility().Densify(320));

            double w = _headerCalcWidth - (_outerPadding * 2);
            _headerCalcHeight += TextLabel.CalculateSize(w);
            _headerCalcHeight += SubTextLabel.CalculateSize(w);
        }

        public override double GetCalculatedHeight()
        {
            return _headerCalcHeight;
        }

        public override double GetCalculatedWidth()
        {
            return _headerCalcWidth;
        }

        protected override bool HandlesUIInteraction()
        {
            return false;
        }

        protected override void LayoutContent(double w, double h)
        {
            // Title and message are stacked inside the outer padding, with the spacing between
            // them, using the heights from CalculateSizeToFit.
            double cx = _outerPadding;
            double cy = _outerPadding;
            double cw = w - (_outerPadding * 2);

            double ch = TextLabel.GetCalculatedHeight();
            MeasureView(TextLabel, cx, cy, cw, ch, ResolveOpacity(RestOpacity, true));
            cy += ch + _spacing;

            ch = SubTextLabel.GetCalculatedHeight();
            MeasureView(SubTextLabel, cx, cy, cw, ch, ResolveOpacity(RestOpacity, true));
        }
    }
    //-------------------------

    public class CPPopupFooter : CPPopupSeciton
    {
        public CPPopupFooter(String contextId) : base(contextId)
        {
        }

        /// <summary>
        /// The footer always reports the theme's medium hit size as its height.
        /// </summary>
        public override double GetCalculatedHeight()
        {
            return CurrentTheme.MediumHitSize;
        }   
    }
}
