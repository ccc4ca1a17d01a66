/*
 * An icon that carries an image source instead of path data, passing zeros and an empty list to
 * the path-icon base.
 */
using System.Windows.Controls;
using System.Windows.Media;

namespace Infragistics
{
    public class SdkImageIcon : PathIcon
    {
        private ImageSource _source;

        public SdkImageIcon(ImageSource src) : base(0, 0, new CPList())
        {
            _source = src;
        }

        public ImageSource Source => this._source;
    }
}
