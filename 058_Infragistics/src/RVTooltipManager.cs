/*
 * Tooltip popup that follows a pointer: it places itself next to the point, keeps inside the root
 * view, and stops following once the pointer nearly stops. MovePopup decides whether to move and
 * sets Pinned. While Pinned is set, Layout returns immediately, so the popup stays where it was
 * last laid out.
 */
using System;
using System.Windows;
using System.Windows.Controls;

namespace Infragistics
{
    internal class RVTooltipManager : CPTooltipListPopupManager
    {
        private const double X_DISTANCE_THRESHOLD = 50;
        private const double Y_DISTANCE_THRESHOLD = 50;
        private const double X_MINIMAL_MOVEMENT_THRESHOLD = 4;
        private const double Y_MINIMAL_MOVEMENT_THRESHOLD = 4;
        public bool HorizontalMovement { get; set; }

        public bool VerticalMovement { get; set; }

        /// <summary>
        /// The last point at which MovePopup actually moved the popup; the distance thresholds are
        /// measured from here.
        /// </summary>
        private double PreviousX { get; set; }

        private double PreviousY { get; set; }

        private bool Pinned { get; set; }

        public RVTooltipManager(CPViewBase relativeView, CPList items, CPPopupHeader header, double x, double y, PointExecutionBlock pointerMoveAction) : base(relativeView, null, null, items, CPPopupPosition.PopupPositionBottom, CPPopupPosition.PopupPositionBottom, false, header, x, y, x, y, null, pointerMoveAction)
        {
            PreviousX = x;
            PreviousY = y;
            Pinned = false;
        }

        protected override void Layout(CPPopupContainerView popup, CPViewBase root, double w, double h, bool hiddenLocation, bool isSecondaryPass)
        {
            if (Pinned)
            {
                return;
            }

            _backgroundView.BackgroundColor = this.GetBackgroundColor().Color;
                
            var root_p1 = _relView.TranslatePoint(_absolutePoint, root);

            // HorizontalMovement puts the popup to the left of the point, otherwise to its right
            // with a small offset. VerticalMovement chooses above or below in the same way.
            var x = HorizontalMovement ? (int)(root_p1.X - _cw) : (int)root_p1.X + NativeUIUtility.Utility().Densify(5);

            double y;
            var xMovementBreach = false;
            if (x + _cw > root.CurrentWidth)
            {
                xMovementBreach = true;
                x = root.CurrentWidth - _cw;
            }

            if (x < 0)
            {
                xMovementBreach = true;
                x = 0;
            }

            y = VerticalMovement ? (int)(root_p1.Y - _ch) : (int)root_p1.Y + NativeUIUtility.Utility().Densify(5);

            // When x had to be clamped, y shifts a further 15 units away from the point: up with
            // VerticalMovement, down otherwise.
            if (xMovementBreach)
            {
                y += (VerticalMovement ? -1 : 1) * NativeUIUtility.Utility().Densify(15);
            }

            var yMovementBreach = false;
            if (y + _ch > root.CurrentHeight)
            {
                y = root.CurrentHeight - _ch;
                yMovementBreach = true;
            }

            if (y < 0)
            {
                y = 0;
                yMovementBreach = true;
            }

            // When y had to be clamped, x is nudged 15 units in the popup's own direction, and the
            // nudge is undone if it would leave the root.
            if (yMovementBreach)
            {
                var relativeXMovement = (HorizontalMovement ? -1 : 1) * NativeUIUtility.Utility().Densify(15);
                x += relativeXMovement;

                if (x + _cw > root.CurrentWidth || x < 0)
                {
                    x -= relativeXMovement;
                }
            }

            MeasureContainer(popup, hiddenLocation, x, y, _cw, _ch);

            _backgroundView.IsHidden = false;
                
            if (!_ignoreMeasure)
            {
                popup.MeasureView(_backgroundView, x, y, 0, _ch);
            }

            (_backgroundView as DrawingViewBase).Render(false);
        }

        public void MovePopup(double x, double y)
        {
            var utility = NativeUIUtility.Utility();
            
            // The popup moves when the pointer jumps more than 50 units on either axis, or
            // whenever it is not pinned. Example: pinned at (100,100), a move to (120,110) is
            // ignored, while a move to (160,100) moves the popup and unpins it.
            if (Math.Abs(PreviousX - x) > utility.Densify(X_DISTANCE_THRESHOLD) || Math.Abs(PreviousY - y) > utility.Densify(Y_DISTANCE_THRESHOLD) || !Pinned)
            {
                Pinned = false;
                base.MovePopup(x, y, x, y, CPPopupPosition.PopupPositionBottom);
                // The popup pins only when both axes moved less than the minimal threshold.
                if (Math.Abs(PreviousX - x) < utility.Densify(X_MINIMAL_MOVEMENT_THRESHOLD) && Math.Abs(PreviousY - y) < utility.Densify(Y_MINIMAL_MOVEMENT_THRESHOLD))
                {
                    Pinned = true;
                }

                // The previous point changes only on an actual move, so small drifts while pinned
                // add up toward the 50-unit threshold.
                PreviousX = x;
                PreviousY = y;
            }
        }
    }
}
