/*
 * Draws a dialog text box whose outline is built from two overlapping rounded border views, plus a
 * small bordered circle near the right edge. The left border has a caller-chosen corner radius and
 * the right border is rounded to half the box height. SetupView creates these views, the
 * constructor sets their radii and border widths, and SizeChanged positions them so a
 * background-coloured cover hides the middle where the borders overlap. Focus changes recolour all
 * three border pieces through EnsureTextViewStyles and ClearFocusStyling.
 */
using System;

using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

using System.Windows.Threading;

namespace Infragistics
{
    /*
     * CPLabelDialogTextBox
     * A dialog textarea with a built in label that has rounded side corners
     */
    public class CPLabelDialogTextBox : CPDialogTextBox
    {
        double _leftCornerRadius;
        double _rightCornerRadius;
        double _holeRadius;

        CPView _leftBorder;
        CPView _rightBorder;
        CPView _labelHole;

        CPViewBase _coverView;

        int _borderWidth;

        public CPLabelDialogTextBox(string contextId) : base(contextId)
        {
        }

        /// <summary>
        /// Reads _leftBorder, _rightBorder and _labelHole, so it depends on SetupView having
        /// created them during base construction. The single-argument constructor leaves the radii
        /// and border width at zero.
        /// </summary>
        public CPLabelDialogTextBox(string contextId, bool multiLine, double leftRadius, string sizingGuide, string identifier) : base(contextId, multiLine, sizingGuide, identifier)
        {
            _borderWidth = CurrentTheme.BorderWidth1;

            _leftCornerRadius = leftRadius;
            // Half the calculated height gives the right end a fully rounded cap; a 40-high box
            // gets a radius of 20.
            _rightCornerRadius = GetCalculatedHeight() / 2;

            _holeRadius = NativeUIUtility.Utility().Densify(5);

            UseBorder = true;

            //Reconfigure the borders for the left/right corners
            _leftBorder.SetCornerRadius(_leftCornerRadius);
            _rightBorder.SetCornerRadius(_rightCornerRadius);
            _labelHole.SetCornerRadius(_holeRadius);

            _labelHole.SetBorderWidth(_borderWidth);
            _labelHole.SetBorderColor(TextboxBorderColor.Native);
        }

        protected override void SetupView()
        {
            base.SetupView();

            // The add order sets the layering: the cover is added after both borders so it sits
            // over them, and the hole is added last so it stays above the cover.
            _leftBorder = new CPView(ContextId);
            ContentContainer.AddSubview(_leftBorder);

            _rightBorder = new CPView(ContextId);
            ContentContainer.AddSubview(_rightBorder);

            _coverView = new CPViewBase(ContextId);
            _coverView.SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
            ContentContainer.AddSubview(_coverView);

            _labelHole = new CPView(ContextId);
            ContentContainer.AddSubview(_labelHole);
        }

        protected override void EnsureTextViewStyles(bool hasFocus)
        {
            var borderColor = EvaluateViewStyle(hasFocus);

            _leftBorder.SetBorderWidth(_borderWidth);
            _rightBorder.SetBorderWidth(_borderWidth);

            _leftBorder.SetBorderColor(borderColor.Native);
            _rightBorder.SetBorderColor(borderColor.Native);

            _labelHole.SetBorderColor(borderColor.Native);

            // Re-runs SizeChanged so the pieces are laid out again after the restyle.
            TriggerSizeChanged();
        }

        protected override void UpdateBgColor(Color color)
        {
            // The hole is left out, so it keeps its own background over the cover.
            _coverView.SetBackgroundColor(color);
            _leftBorder.SetBackgroundColor(color);
            _rightBorder.SetBackgroundColor(color);
        }

        protected override CPThemeColor TextboxBorderColor
        {
            get { return CurrentTheme.DividerColorOverMain; }
        }

        protected override void ClearFocusStyling()
        {
            base.ClearFocusStyling();

            _leftBorder.SetBorderColor(TextboxBorderColor.Native);
            _rightBorder.SetBorderColor(TextboxBorderColor.Native);

            _labelHole.SetBorderColor(TextboxBorderColor.Native);
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            
            double offsetFromLeft = _leftCornerRadius;
            double maxWidth = w - _rightCornerRadius - _leftCornerRadius;

            // Each border spans half the width plus the larger radius, so the two overlap in the
            // middle. With w 200, left radius 4 and right radius 20 this is 120, putting the left
            // border at 0 to 120 and the right border at 80 to 200.
            double throwTime = (w / 2) + Math.Max(_leftCornerRadius, _rightCornerRadius);

            double holeWidthHeight = _holeRadius * 2;

            ContentContainer.MeasureView(_leftBorder, 0, 0, throwTime, h);
            ContentContainer.MeasureView(_rightBorder, w - throwTime, 0, throwTime, h);

            // The cover runs between the two corner radii and is inset by the border width at top
            // and bottom. It hides the overlapping inner ends of both borders while their top and
            // bottom lines still show.
            ContentContainer.MeasureView(_coverView, offsetFromLeft, _borderWidth, maxWidth, h - (_borderWidth * 2));
            // The hole is a circle twice its radius across, set Padding10 in from the right edge
            // and centred vertically.
            ContentContainer.MeasureView(_labelHole, w - CurrentTheme.Padding10 - holeWidthHeight, (h - holeWidthHeight) / 2, holeWidthHeight, holeWidthHeight);
        }
    }
}
