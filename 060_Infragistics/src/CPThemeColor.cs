/*
 * Holds a color as one packed int together with its separate red, green and blue channels and an
 * alpha stored as a fraction from 0 to 1, with every constructor keeping the two forms in step
 * through ColorUtility. CPThemeColorSet extends such a color, used as a base, with derived colors:
 * a foreground, a selected foreground, an optional border and separator, and hover and pressed
 * overlays. Setup and the two flag setters rebuild those derived colors. The blended hover and
 * pressed results are computed on first read from the overlays and then cached.
 */
using System.Windows.Media;

namespace Infragistics
{
    public class CPThemeColor
    {
        /// <summary>
        /// Packed value as built by ColorUtility.CreateColor; Native and Clone both work from it
        /// rather than from the separate channels.
        /// </summary>
        int _color;
        int _r;
        int _g;
        int _b;
        /// <summary>
        /// Alpha as a fraction, not a byte: 255 in the packed value becomes 1.0 and 0 becomes 0.0.
        /// </summary>
        double _a;

        public CPThemeColor(int color)
        {
            _color = color;
            // The alpha byte is scaled down to a fraction, so a byte of 128 gives about 0.502.
            _a = (double)ColorUtility.getAlpha(color) / 255.0;
            _r = ColorUtility.getRed(color);
            _g = ColorUtility.getGreen(color);
            _b = ColorUtility.getBlue(color);
        }

        /// <summary>
        /// The given alpha replaces whatever alpha the packed color carries, and only its RGB
        /// channels are kept.
        /// </summary>
        public CPThemeColor(double alpha, int color)
        {
            _a = alpha;
            _r = ColorUtility.getRed(color);
            _g = ColorUtility.getGreen(color);
            _b = ColorUtility.getBlue(color);
            // The cast truncates, so 0.15 * 255 = 38.25 packs as 38, while A still reports exactly
            // 0.15; the two alpha forms can differ slightly.
            _color = ColorUtility.CreateColor((int)(alpha * 255), _r, _g, _b);
        }

        public CPThemeColor(double a, int r, int g, int b)
        {
            _a = a;
            _r = r;
            _g = g;
            _b = b;
            // Alpha is not clamped here, so values outside 0..1 pass straight into CreateColor.
            _color = ColorUtility.CreateColor((int)(255 * a), _r, _g, _b);
        }

        // ALPHA

        public double A
        { get { return _a; } }

        // BY CHANNEL

        public int R
        { get { return _r; } }

        public int G
        { get { return _g; } }

        public int B
        { get { return _b; } }

        public Color Native
        { get { return ColorUtility.ConvertToNative(_color); } }

        public int Color
        { get { return _color; } }

        /// <summary>
        /// The copy is rebuilt from the packed int, so its A comes from the truncated byte: a color
        /// made with 0.15 clones with A = 38/255, about 0.149.
        /// </summary>
        public CPThemeColor Clone()
        {
            return new CPThemeColor(_color);
        }
    }

    /// <summary>
    /// The base color is the background the set describes, and the other members are colors meant
    /// to be drawn on or over it.
    /// </summary>
    public class CPThemeColorSet : CPThemeColor
    {
        CPThemeColor _fg;
        /// <summary>
        /// _fg and _sfg start as the same object. UseColorAsInteractiveForeground and the
        /// Foreground setter replace only _fg, which lets the two diverge.
        /// </summary>
        CPThemeColor _sfg;

        CPThemeColor _hover;
        CPThemeColor _pressed;
        /// <summary>
        /// Stays null unless CreateWithForegroundAndBorder set it.
        /// </summary>
        CPThemeColor _border;

        bool _caf;
        bool _caif;

        double _hoverOpacity;
        double _pressedOpacity;

        CPThemeColor _sepColor;

        /// <summary>
        /// Lazily filled caches. Nothing in this class clears them, so they keep the blend from
        /// their first read even if Hover or Pressed are reassigned later.
        /// </summary>
        CPThemeColor _actualHover;
        CPThemeColor _actualPressed;

        public CPThemeColorSet(int color) : base(color)
        {
            Setup();
        }

        public CPThemeColorSet(double alpha, int color) : base(alpha, color)
        {
            Setup();
        }

        public static CPThemeColorSet CreateWithForeground(int main, int fg)
        {
            // The constructor has already run Setup, so the default foreground and overlays exist
            // before the explicit foreground replaces both foreground fields.
            var res = new CPThemeColorSet(main);
            res._sfg = res._fg = new CPThemeColor(fg);
            return res;
        }

        public static CPThemeColorSet CreateWithForegroundAndBorder(int main, int fg, int bc)
        {
            var res = new CPThemeColorSet(main);
            res._sfg = res._fg = new CPThemeColor(fg);
            res._border = new CPThemeColor(bc);
            return res;
        }

        void Setup()
        {
            // Default overlay opacities: 15% for hover and 25% for pressed.
            Setup(0.15, 0.25);
        }

        void Setup(double hover, double pressed)
        {
            _hoverOpacity = hover;
            _pressedOpacity = pressed;

            // The foreground is chosen by ColorUtility from the base color, so it follows the
            // background.
            _sfg = _fg = new CPThemeColor(ColorUtility.ResolveForgroundColorForColor(Color));
            // Hover and pressed start as black at the given alpha, which darkens the base color
            // when blended.
            _hover = new CPThemeColor(hover, 0, 0, 0);
            _pressed = new CPThemeColor(pressed, 0, 0, 0);
        }

        public bool UseColorAsForeground
        {
            get { return _caf; }
            set
            {
                // Acts only on an actual change. Switching off calls Setup, which restores the
                // default opacities and the automatic foreground and overlays; this discards any
                // foreground set by a factory or setter and also any overlays set through the
                // other flag.
                if (_caf != value)
                {
                    _caf = value;
                    if (_caf)
                    {
                        // The base color at full opacity becomes the text color, and the overlays
                        // become the base color at the current hover and pressed opacities instead
                        // of black.
                        _sfg = _fg = new CPThemeColor(1.0, Color);
                        _hover = new CPThemeColor(HoverOpacity, Color);
                        _pressed = new CPThemeColor(PressedOpacity, Color);
                    }
                    else
                    {
                        Setup();
                    }
                }
            }
        }

        public bool UseColorAsInteractiveForeground
        {
            get { return _caif; }
            set
            {
                if (_caif != value)
                {
                    _caif = value;
                    if (_caif)
                    {
                        // Same as UseColorAsForeground, except SelectedForeground keeps its
                        // earlier value.
                        _fg = new CPThemeColor(1.0, Color);
                        _hover = new CPThemeColor(HoverOpacity, Color);
                        _pressed = new CPThemeColor(PressedOpacity, Color);
                    }
                    else
                    {
                        Setup();
                    }
                }
            }
        }

        public double HoverOpacity
        { get { return _hoverOpacity; } }

        public double PressedOpacity
        { get { return _pressedOpacity; } }

        public CPThemeColor Foreground
        {
            get { return _fg; }
            set { _fg = value; }
        }

        public CPThemeColor SepColor
        {
            // With no separator set, the separator matches Foreground.
            get { return _sepColor == null ? Foreground : _sepColor; }
            set { _sepColor = value; }
        }

        public CPThemeColor Border
        { get { return _border; } }

        public CPThemeColor SelectedForeground
        { get { return _sfg; } }

        public CPThemeColor Hover
        {
            get { return _hover; }
            set { _hover = value; }
        }

        public CPThemeColor Pressed
        {
            get { return _pressed; }
            set { _pressed = value; }
        }

        public CPThemeColor ActualHoverColor
        {
            get
            {
                if (_actualHover == null)
                {
                    // Blends the Hover color over the base color at HoverOpacity and keeps the
                    // result for later reads.
                    _actualHover = new CPThemeColor(ColorUtility.CalcluateColorOverColorWithAlpha(Hover.Color, Color, HoverOpacity));
                }
                return _actualHover;
            }
        }

        public CPThemeColor ActualPressedColor
        {
            get
            {
                if (_actualPressed == null)
                {
                    // Same blend as ActualHoverColor, using the pressed overlay and
                    // PressedOpacity.
                    _actualPressed = new CPThemeColor(ColorUtility.CalcluateColorOverColorWithAlpha(Pressed.Color, Color, PressedOpacity));
                }
                return _actualPressed;
            }
        }

        public CPThemeColorSet Copy()
        {
            // Only the base color and UseColorAsForeground carry over. The initializer runs after
            // the constructor's Setup, so a true flag rebuilds the foreground and overlays from
            // the base. Border, separator, the interactive flag and any custom foreground are not
            // copied.
            return new CPThemeColorSet(Color) { UseColorAsForeground = UseColorAsForeground };
        }

    }
}
