/*
 * Two small containers that each centre one filled PathIconView: CPIconAdornerView, a rounded
 * square whose icon size comes from the theme, and CPIconBadgeView, a circle whose icon takes 85%
 * of its smaller side. CPIconView reads their ResolveSize and ResolveOffset values to size and
 * place them. SetIcon renders the new icon right after setting it.
 */
using System;
using System.Windows;

namespace Infragistics
{
    public class CPIconAdornerView : CPView
    {
        private PathIconView _iconView;

        public CPIconAdornerView(string contextId)
            : base(contextId)
        {
            SetCornerRadius(CurrentTheme.AdornerCornerRadius);

            _iconView = new PathIconView(ContextId);
            _iconView.OutlineOnly = false;
            AddSubview(_iconView);
        }

        public void SetIcon(PathIcon icon)
        {
            _iconView.SetIcon(icon);
            _iconView.Render(false);
        }

        /// <summary>
        /// Values that CPIconView compares with Position when placing the adorner; 0 is the
        /// default.
        /// </summary>
        public static int AdornerPositionBottomRight = 0;
        public static int AdornerPositionCenter = 1;

        public int Position { get; set; }

        public double OverrideSize { get; set; }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            ResolveSize();

            double iconS = CurrentTheme.AdornerIconSize;
            MeasureView(_iconView, w / 2 - iconS / 2, h / 2 - iconS / 2, iconS, iconS, 1.0);
        }

        /// <summary>
        /// A positive OverrideSize wins; zero or a negative value falls back to the theme's adorner
        /// size.
        /// </summary>
        public double ResolveSize()
        {
            if (OverrideSize > 0)
            {
                return OverrideSize;
            }
            return CurrentTheme.AdornerSize;
        }

        public double ResolveOffset()
        {
            return CurrentTheme.AdornerOffset;
        }
    }

    /*/
     * a circle view with an inset icon view
    /*/
    public class CPIconBadgeView : CPCircleView
    {
        private PathIconView _iconView;

        public CPIconBadgeView(string contextId)
            : base(contextId)
        {
            _iconView = new PathIconView(ContextId);
            _iconView.OutlineOnly = false;
            AddSubview(_iconView);
        }

        public void SetIcon(PathIcon icon)
        {
            _iconView.SetIcon(icon);
            _iconView.Render(false);
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            // Example: a 16 by 16 badge gets a 13.6 icon centred with 1.2 on each side.
            double iconS = System.Math.Min(w, h) * 0.85;
            MeasureView(_iconView, w / 2 - iconS / 2, h / 2 - iconS / 2, iconS, iconS, 1.0);
        }

        public double ResolveSize()
        {
            return CurrentTheme.BadgeSize;
        }
    }

}
