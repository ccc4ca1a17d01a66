/*
 * A scrollbar that is always shown and sized to its own current height. The bar thickness and both
 * thumb sizes equal CurrentHeight and the thumb padding is zero, so the thumb fills the bar across
 * its thickness. Thumb corners follow the theme's item corner radius. Thumb and bar are drawn in
 * the same theme colour, the foreground-over-main disabled colour.
 */
using System.Windows.Media;
namespace Infragistics
{
    public class CPBucketViewScrollbar : CPScrollBarView
    {
        public CPBucketViewScrollbar(string contextId) : base(contextId, false)
        {
            // Set in the constructor so the bar stays shown from creation on.
            this.AlwaysVisible = true;
        }

        protected override double ScrollbarThickness
        {
            get
            {
                // Reading CurrentHeight on each access keeps the thickness in step with later
                // resizes rather than fixing it once.
                return CurrentHeight;
            }
        }

        protected override double ThumbPadding
        {
            get
            {
                return 0;
            }
        }

        protected override double ThumbSmallSize
        {
            get
            {
                return CurrentHeight;
            }
        }

        protected override double ThumbLargeSize
        {
            get
            {
                return CurrentHeight;
            }
        }

        protected override double ThumbLargeCornerRadius
        {
            get
            {
                return CurrentTheme.ItemCornerRadius;
            }
        }

        protected override double ThumbSmallCornerRadius
        {
            get
            {
                return CurrentTheme.ItemCornerRadius;
            }
        }

        protected override Color ThumbColor
        {
            get
            {
                // Same colour as BarColor below, so the thumb has no colour contrast against the
                // track.
                return this.CurrentTheme.ForegroundColorOverMainAtDisabled.Native;
            }
        }

        protected override Color BarColor
        {
            get
            {
                return this.CurrentTheme.ForegroundColorOverMainAtDisabled.Native;
            }
        }
    }
}
