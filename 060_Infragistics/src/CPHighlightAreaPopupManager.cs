/*
 * Dims everything in a popup except one view by laying four opaque rectangles around that view's
 * current bounds. The constructor builds the rectangles once, and Show adds them to the popup
 * container. PrepareForAnimation and LayoutPopup both reposition them from the view's position
 * translated into popup coordinates, at opacity 0 and 1 respectively. The manager takes no input
 * and shows no separate background view. It hides itself after a fixed duration or on a click
 * outside.
 */
namespace Infragistics
{
    using Core;
    using System.Windows;

    /// <summary>
    /// A CPPopupManager that focuses attention on a specific view by dimmign 
    /// everything except it. Useful for on-boarding or linking to how to something.
    /// </summary>
    public class CPHighlightAreaPopupManager : 
        CPPopupManagerBase
    {
        #region Members

        /// <summary>
        /// Holds the four blackout views in a fixed order: above, right, below and left of the
        /// highlighted view, which LayoutBlackOutAreas indexes 0 to 3.
        /// </summary>
        CPList _blackoutAreas;
		CPViewBase _highlightView;

		#endregion

		#region Constructor

		public CPHighlightAreaPopupManager(CPViewBase highlightView)
            : base(highlightView.ContextId)
        {
            _highlightView = highlightView;
            _blackoutAreas = new CPList();
            // Four areas are built because the highlighted rectangle splits the surrounding space
            // into one strip on each side.
            for (int i = 0; i < 4; i++)
            {
                var area = new CPViewBase(this.ContextId);
                area.SetBackgroundColor(ColorUtility.ConvertToNative(this.BackgroundViewColor));
                _blackoutAreas.Add(area);
            }
        }

        #endregion

        public override bool AcceptsInput
        {
            get
            {
                return false;
            }
        }

        public override bool SupportsBackgroundView
        {
            get
            {
                return false;
            }
        }

        public override bool SupportsAnimating
        {
            get
            {
                return false;
            }
        }

        public override bool SupportsKeyboard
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
                return true;
            }
        }
        /// <summary>
        /// The specific duration to show a popup when <see cref="AutoHidesAfterDuration"/> is true.
        /// </summary>
        public override double AutoHideDuration
        {
            get
            {
                return 750;
            }
        }

        public override bool AutoHideWhenClickingOutsideView
        {
            get
            {
                return true;
            }
        }

        public override void Hide()
        {
        }

        public override void Show(CPPopupContainerView popup)
        {
            for (int i = 0; i < _blackoutAreas.Count; i++)
            {
                popup.AddSubview((CPViewBase)_blackoutAreas[i]);
            }
        }

        private void LayoutBlackOutAreas(CPPopupContainerView popup, double w, double h, double opacity)
        {
            // Worked example: a 1000x800 popup with the view at (200,100) sized 300x50 gives above
            // (200,0,300,100), right (500,0,500,800), below (200,150,300,650) and left
            // (0,0,200,800). The right and left strips span the full height, so the corners are
            // covered with no overlap and only the view's rectangle stays undimmed.
            Point p = _highlightView.TranslatePoint(new Point(0, 0), popup);
            double x = p.X;
            double y = p.Y;
            double w2 = _highlightView.CurrentWidth;
            double h2 = _highlightView.CurrentHeight;

            popup.MeasureView((CPViewBase)_blackoutAreas[0], x, 0, w2, y, opacity);
            popup.MeasureView((CPViewBase)_blackoutAreas[1], x + w2, 0, w - (x + w2), h, opacity);
            popup.MeasureView((CPViewBase)_blackoutAreas[2], x, y + h2, w2, h - (y + h2), opacity);
            popup.MeasureView((CPViewBase)_blackoutAreas[3], 0, 0, x, h, opacity);
        }

        public override void PrepareForAnimation(CPPopupContainerView popup, CPViewBase root, double w, double h)
        {
            base.PrepareForAnimation(popup, root, w, h);
            // Places the areas at opacity 0 before the popup appears; LayoutPopup then lays them
            // out again at full opacity.
            LayoutBlackOutAreas(popup, w, h, 0);
        }

        public override void LayoutPopup(CPPopupContainerView popup, CPViewBase root, double w, double h)
        {
            base.LayoutPopup(popup, root, w, h);
            LayoutBlackOutAreas(popup, w, h, 1);
        }
    }
}
