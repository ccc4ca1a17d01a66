/*
 * Displays a dock icon inside a themed, shadowed view. The icon's rotation is fixed at
 * construction from a dock-type string. On every resize the view becomes pill-shaped and the icon
 * fills it.
 */
using System;
namespace Infragistics
{
    /// <summary>
    /// Used by CPRowLayoutView to display a visual hint as to where an item being dragged will be dropped
    /// </summary>
    public class CPRowLayoutItemAdornerView : CPView
    {
        public static String DockTypeLeft = "left";
        public static String DockTypeRight = "right";
        public static String DockTypeAbove = "above";
        public static String DockTypeBelow = "below";

        private PathIconView _icon;

        public CPRowLayoutItemAdornerView(String dockType, String contextId) : base(contextId)
        {
            CPTheme theme = CurrentTheme;
            SetBackgroundColor(theme.ItemBackgroundColor.Native);

            _icon = new PathIconView(ContextId);
            _icon.OutlineOnly = false;
            _icon.SetIcon(UIPathIcons.Icons().GetDockIcon());

            // Right rotates 90, below 180 and left 270 degrees; above, or any unmatched string,
            // leaves the icon unrotated.
            if (CPStringUtility.AreStringsEqual(dockType, DockTypeRight)){
                _icon.SetRotation(90f);
            } else if(CPStringUtility.AreStringsEqual(dockType, DockTypeBelow)){
                _icon.SetRotation(180f);
            } else if(CPStringUtility.AreStringsEqual(dockType, DockTypeLeft)){
                _icon.SetRotation(270f);
            }
            AddSubview(_icon);

            theme.ApplyLevel3Shadow(this);
        }

        public void RemoveAdorner()
        {
            // Hiding the adorner and clearing DisplayingForItem keeps it in the view hierarchy for
            // reuse, but it no longer reports an item.
            IsHidden = true;
            DisplayingForItem = null;
        }

        public String DisplayingForItem { get; set; }

        public double FrameX { get; set; }
        public double FrameY { get; set; }
        public double FrameW { get; set; }
        public double FrameH { get; set; }

        public bool ShouldAnimate { get; set; }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            // A radius of half the height rounds both ends fully; for example, h=40 gives radius
            // 20, recomputed on every resize.
            SetCornerRadius(h/2);
            MeasureView(_icon, 0, 0, w, h);
        }
    }
}
