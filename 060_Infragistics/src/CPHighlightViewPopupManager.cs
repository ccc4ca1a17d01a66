/*
 * Spotlights one view by placing a snapshot of it, plus a transparent click catcher of the same
 * size, in the popup at that view's position. Show creates both views. Every PrepareForAnimation
 * or LayoutPopup call goes through UpdateCapture, which re-captures the image only when the view's
 * size changes and then moves both views over the live view. Clicking the snapshot runs the
 * optional callback and closes the popup. A click elsewhere auto-hides it, and there is no timed
 * hide.
 */
namespace Infragistics
{
    using Core;
    using System.Windows;

    /// <summary>
    /// A CPPopupManager implementation that highlights a particular view by capturing a screenshot of the
    /// particular view and restricting and clicking on anything but it.
    /// </summary>
    public class CPHighlightViewPopupManager : 
        CPPopupManagerBase
    {
        #region Members

        CPImageView _imageView;
        CPInteractionView _imageClickHandler;
		CPViewBase _captureView;
		ExecutionBlock _captureViewClicked;
        /// <summary>
        /// Holds the last captured size. Both values start at 0, so the first layout with a
        /// non-zero size takes a snapshot, while a view still sized 0x0 gets none.
        /// </summary>
        double _prevW;
        double _prevH;
        #endregion

        #region Constructor

        public CPHighlightViewPopupManager(CPViewBase captureView, ExecutionBlock captureViewClicked)
            : base(captureView.ContextId)
        {
            _captureView = captureView;
            _captureViewClicked = captureViewClicked;
        }

        #region Properties

        public override bool AcceptsInput
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Determines if a popup automatically hides after a fixed period of time.
        /// This is particularly useful for displaying tooltips.
        /// </summary>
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
                return true;
            }
        }

        #endregion

        #region Methods

        public override void Hide()
        {

        }

        public override void Show(CPPopupContainerView popup)
        {
            if (_captureView != null)
            {
                _imageView = new CPImageView(this.ContextId);
                popup.AddSubview(_imageView);
                // Added after the image view so it sits on top of the snapshot and receives clicks
                // on the highlighted area.
                _imageClickHandler = new CPInteractionView(this.ContextId);
                _imageClickHandler.AddClickHandler(delegate(double x, double y)
                {
                    if (_captureViewClicked != null)
                    {
                        _captureViewClicked();
                    }

                    // The optional callback runs first, and then the popup closes itself.
                    this.ClosePopup(true);
                });
                // Fully transparent, so the snapshot underneath stays visible.
                _imageClickHandler.SetBackgroundColor(ColorUtility.ConvertToNative(ColorUtility.CreateColor(0, 0, 0, 0)));
                popup.AddSubview(_imageClickHandler);
            }
        }

        public override void LayoutPopup(CPPopupContainerView popup, CPViewBase root, double w, double h)
        {
            base.LayoutPopup(popup, root, w, h);
            this.UpdateCapture(popup);
        }

        public override void PrepareForAnimation(CPPopupContainerView popup, CPViewBase root, double w, double h)
        {
            base.PrepareForAnimation(popup, root, w, h);
            this.UpdateCapture(popup);
        }

        private void UpdateCapture(CPPopupContainerView popup)
        {
            // A view with no parent is neither captured nor laid out, and the previous placement
            // stays. _imageView is only created in Show, so Show has to run before any call passes
            // this check.
            if (_captureView != null && _captureView.GetParent() != null)
            {
                double w = _captureView.CurrentWidth;
                double h = _captureView.CurrentHeight;
                // Only the size is compared. If the view's content changes at the same size, the
                // old snapshot is kept, and a move only relocates it.
                if (_prevW != w || _prevH != h)
                {
                    _prevW = w;
                    _prevH = h;

                    _imageView.SetImage(_captureView.CaptureImage());
                }

                Point p = _captureView.TranslatePoint(new Point(0, 0), popup);

                popup.MeasureView(_imageView, p.X, p.Y, w, h, 1);
                popup.MeasureView(_imageClickHandler, p.X, p.Y, w, h, 1);
            }
        }

        #endregion
        #endregion
    }
}
