/*
 * Shows a pill-shaped adorner with one of three icons for where a new row would go: first, between
 * rows, or last. SetRowLocation picks the icon by comparing the given code with the three static
 * codes and then renders it; SizeChanged rounds the corners to half the height and stretches the
 * icon over the view.
 */
using System.Windows;

namespace Infragistics
{
    public class CPRowLayoutNewRowAdornerView : CPView
    {
        PathIconView _icon;
        /// <summary>
        /// Location codes that callers pass to SetRowLocation.
        /// </summary>
        public static string RowLocationFirst = "f";
        public static string RowLocationMiddle = "m";
        public static string RowLocationLast = "l";

        public CPRowLayoutNewRowAdornerView(string contextId) : base(contextId)
        {
            SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);

            _icon = new PathIconView(ContextId);
            _icon.OutlineOnly = false;
            AddSubview(_icon);

            CurrentTheme.ApplyLevel3Shadow(this);
        }

        /// <summary>
        /// A code matching none of the three leaves the current icon in place, but it is still
        /// re-rendered.
        /// </summary>
        public void SetRowLocation(string location)
        {
            if(CPStringUtility.AreStringsEqual(location, RowLocationMiddle))
            {
                _icon.SetIcon(UIPathIcons.Icons().GetBetweenRowIcon());
            }
            else if(CPStringUtility.AreStringsEqual(location, RowLocationFirst))
            {
                _icon.SetIcon(UIPathIcons.Icons().GetNewRowUpIcon());
            }
            else if(CPStringUtility.AreStringsEqual(location, RowLocationLast))
            {
                _icon.SetIcon(UIPathIcons.Icons().GetNewRowDownIcon());
            }
            _icon.Render();
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            // A radius of half the height, for example 16 for a height of 32, fully rounds the
            // short ends.
            SetCornerRadius(h / 2);

            MeasureView(_icon, 0, 0, w, h);
        }
    }
}
