/*
 * Maximizes an existing view by lifting it out of its own parent into the popup container. It then
 * animates the view between its original on-screen frame and a full-width frame below the screen's
 * top inset. When showing, PrepareForAnimation records the view's frame in root coordinates, moves
 * the view into the popup and places it at that frame, and LayoutPopup then applies the maximized
 * frame. Hide puts the view back in its parent for a moment to capture where it will land (_rp,
 * _vw, _vh), then returns it to the popup at its maximized frame so the next PrepareForAnimation
 * can move it there. CleanUp returns the view to its parent for good.
 */
using System.Windows;

namespace Infragistics
{
    public class CPMaximizePopupManager : CPPopupManagerBase
    {
        /// <summary>
        /// The view's own parent, recorded by RemoveFromParent; AddBackToParent relies on it having
        /// been set first.
        /// </summary>
        CPViewBase _view;
        CPViewBase _parent;
        CPViewBase _root;
        CPPopupContainerView _popup;

        /// <summary>
        /// Target frame for hiding, in root coordinates, captured by Hide and consumed by
        /// PrepareForAnimation when IsShowing is false.
        /// </summary>
        Point _rp;
        double _vw;
        double _vh;

        public CPMaximizePopupManager(CPViewBase viewToMaximize)
        {
            _view = viewToMaximize;
        }

        public override bool AcceptsInput
        {
            get
            {
                return true;
            }
        }

        public override bool AutoHidesAfterDuration
        {
            get
            {
                return false;
            }
        }

        public override bool AutoHideWhenClickingOutsideView
        {
            get
            {
                return false;
            }
        }

        public override int BackgroundViewColor
        {
            get
            {
                return ColorUtility.CreateColor(0, 0, 0, 0);
            }
        }

        public override void Hide()
        {
            // The maximized frame is read before the view is moved, because AddBackToParent
            // re-runs the parent's SizeChanged, which can change these values.
            double fvx = _view.CurrentX;
            double fvy = _view.CurrentY;
            double fvw = _view.CurrentWidth;
            double fvh = _view.CurrentHeight;

            AddBackToParent();

            _rp = _view.TranslatePoint(new System.Windows.Point(0, 0), _root);
            _vw = _view.CurrentWidth;
            _vh = _view.CurrentHeight;

            RemoveFromParent(_popup);

            // Puts the view back at its maximized frame inside the popup, so the out-animation
            // starts from where it was.
            _popup.MeasureView(_view, fvx, fvy, fvw, fvh);
        }

        /// <summary>
        /// Nothing is added here; the view moves into the popup in PrepareForAnimation.
        /// </summary>
        public override void Show(CPPopupContainerView popup)
        {
        }

        public override void LayoutPopup(CPPopupContainerView popup, CPViewBase root, double w, double h)
        {
            base.LayoutPopup(popup, root, w, h);
            double x = 0;
            // Maximized frame is full width and starts below the screen top inset; e.g. h = 800
            // with an inset of 20 gives y = 20 and a height of 780.
            double y = NativeUIUtility.Utility().ScreenTopInset;
            LayingOutView(popup, _view, x, y, w, h - y);
        }

        public override void PrepareForAnimation(CPPopupContainerView popup, CPViewBase root, double w, double h)
        {
            _root = root;
            _popup = popup;
            base.PrepareForAnimation(popup, root, w, h);

            if (IsShowing == true)
            {
                Point tp = _view.TranslatePoint(new Point(0, 0), root);
                double vw = _view.CurrentWidth;
                double vh = _view.CurrentHeight;
                RemoveFromParent(popup);

                // Placing the view at its old frame inside the popup lets the following
                // LayoutPopup animate it to the maximized frame.
                ShowingView(popup, _view, tp.X, tp.Y, vw, vh);
            }
            else
            {
                HidingView(popup, _view, _rp.X, _rp.Y, _vw, _vh);
            }
        }

        /// <summary>
        /// The three virtual hooks default to a plain MeasureView, so subclasses can change how the
        /// view is placed in each phase.
        /// </summary>
        protected virtual void LayingOutView(CPViewBase parent, CPViewBase view, double x, double y, double w, double h)
        {
            parent.MeasureView(view, x, y, w, h);
        }

        protected virtual void ShowingView(CPViewBase parent, CPViewBase view, double x, double y, double w, double h)
        {
            parent.MeasureView(view, x, y, w, h);
        }

        protected virtual void HidingView(CPViewBase parent, CPViewBase view, double x, double y, double w, double h)
        {
            parent.MeasureView(view, x, y, w, h);
        }

        void RemoveFromParent(CPPopupContainerView popup)
        {
            _parent = (CPViewBase)_view.GetParent();
            _parent.RemoveSubview(_view);

            popup.AddSubview(_view);
        }

        void AddBackToParent()
        {
            CPViewBase view = _view;
            ((CPViewBase)view.GetParent()).RemoveSubview(_view);
            _parent.AddSubview(_view);

            // Re-running the parent's SizeChanged with its current size lays the returned view out
            // again within it.
            _parent.SizeChanged(_parent.CurrentWidth, _parent.CurrentHeight);
        }

        public override void CleanUp()
        {
            base.CleanUp();
            AddBackToParent();
        }
    }
}
