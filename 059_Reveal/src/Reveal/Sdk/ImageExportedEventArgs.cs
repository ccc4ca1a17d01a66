/*
 * Carries an exported bitmap plus a flag that a handler may change.
 */
using System;
using System.Windows.Media.Imaging;

namespace Reveal.Sdk
{
    public class ImageExportedEventArgs : EventArgs
    {
        internal ImageExportedEventArgs(BitmapSource image)
        {
            this.Image = image;
            // Starts true, so handlers that leave it alone keep that value.
            CloseExportDialog = true;
        }

        public BitmapSource Image { get; }
        public bool CloseExportDialog { get; set; }
    }
}
