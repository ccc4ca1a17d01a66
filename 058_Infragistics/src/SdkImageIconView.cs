/*
 * Displays an SdkImageIcon's image in a child Image that fills the view, while keeping the
 * path-icon view's interface.
 */
using System.Windows.Controls;
using System.Windows.Media;

namespace Infragistics
{
    public class SdkImageIconView : PathIconView
    {
        private Image _img;

        public SdkImageIconView(string contextId) : base(contextId)
        {
            this._img = new Image();
            this.AddSubview(this._img);
        }

        public override void Setup()
        {
            //Wouldn't normally call the superclass here - SetIcon is the only place the good stuff happens
        }

        public override void SizeChanged(double w, double h)
        {
            // Stretches the Image over the full view area on every size change.
            this.MeasureView(_img, 0f, 0f, w, h);
        }

        public void Render(bool async)
        {
        }

        public override void Draw(CanvasContext canvas, double w, double h, object info)
        {
        }

        /// <summary>
        /// The base still receives every icon. Only an SdkImageIcon changes the image, so any other
        /// icon leaves the previous source in place.
        /// </summary>
        public override void SetIcon(PathIcon icon)
        {
            base.SetIcon(icon);
            if(icon is SdkImageIcon)
            {
                ImageSource src = ((SdkImageIcon)icon)?.Source;
                this._img.Source = src;
            }
        }
    }
}
