/*
 * Holds a branding color, logo and company name with a theme fallback. Until BrandingColor is
 * assigned, reading it returns the context theme's primary branding color. Assigning a color
 * stores it and sets HasColor. HasColorOrLogo is also true when a logo is present.
 */
using System.Windows;
using System.Windows.Media.Imaging;
using Infragistics.Shared;

namespace Infragistics
{
    public class RVCustomBrandingInfo
    {
        private string _contextId;
        private bool _hasColor;
        private int _color;

        public RVCustomBrandingInfo(string contextId)
        {
            _contextId = contextId;
        }

        public string BrandingCompany { get; set; }
        public bool HasColor { get { return _hasColor; } }
        public bool HasColorOrLogo { get { return _hasColor || (BrandingLogo != null); } }
        public int BrandingColor
        {
            get
            {
                if (!_hasColor)
                {
                    return ThemeManager.Theme(_contextId).RevealBrandingPrimaryColor.Color;
                }

                return _color;
            }
            // Nothing here clears _hasColor, so once a color is set the theme fallback is no
            // longer used.
            set
            {
                _color = value;
                _hasColor = true;
            }
        }

        public BitmapSource BrandingLogo { get; set; }
        public string BrandingLogoName { get; set; }
    }
}
