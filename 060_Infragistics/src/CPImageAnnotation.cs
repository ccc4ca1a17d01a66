using System.Windows.Media.Imaging;

namespace Infragistics
{
    /// <summary>
    /// This class is the display controller for an image annotation.
    /// </summary>
    public class CPImageAnnotation : CPAnnotationBase
    {
        public CPImageAnnotation(string contextId) : base(contextId)
        {
            _descriptor = "Image Annotation";
        }

        private BitmapSource _image;
        private BitmapSource _imageData;

        public void SetImage(BitmapSource imageData)
        {
            // The raw image data is what gets drawn; the converted image is kept but not used by
            // Draw.
            _imageData = imageData;
            _image = NativeImageUtility.GetImageFromImageData(imageData);
        }

        /// <summary>
        /// This is the event handler that handles the draw events for the underlying native component.
        /// </summary>
        /// <param name="canvas">The native canvas to draw to.</param>
        /// <param name="w">The width of the visual.</param>
        /// <param name="h">The height of the visual.</param>
        /// <param name="info">Extra placeholder object info that can be passed along.</param>
        public override void Draw(CanvasContext canvas, double w, double h, object info)
        {
            if(!IgnoreDraw)
            {
                // With no image set, only the base drawing happens.
                if(_imageData != null)
                {
                    // The image is stretched to fill w by h, so its aspect ratio follows the
                    // annotation box.
                    Visual.DrawImage(canvas, _imageData, 0, 0, (float)w, (float)h);
                }
                base.Draw(canvas, w, h, info);
            }
        }    
    }
}
