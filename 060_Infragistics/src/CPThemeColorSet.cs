/*
 * Provides layout guides for list items and buttons, and the dark and light concrete themes. An
 * item guide stores the measurements it is given and looks up its button guide by style name from
 * whichever theme its context currently holds. A button guide copies spacing and fonts from a
 * theme when it is built, and passes fixed spacings through NativeUIUtility.Densify. The dark and
 * light themes override CPTheme members with colors resolved by key with RGB defaults, and with
 * fixed opacities. The dark theme fills a border color table, and the light theme lazily builds a
 * rich-text font palette.
 */
using System.Windows.Media;

namespace Infragistics
{
    /// <summary>
    /// Holds the values its constructor receives; the context id is used only to find the button
    /// guide.
    /// </summary>
    public class CPItemLayoutGuide
    {
        string _style;
        string _buttonStyle;
        double _h;
        double _ip;
        double _rep;
        double _leip;
        double _lep;
        int _fs;
        string _contextId;

        /// <summary>
        /// Parameters arrive in a different order from the fields, with rightEdgePadding last, so
        /// callers must match this signature exactly.
        /// </summary>
        public CPItemLayoutGuide(string contextId, string style, string buttonStyle, double height, int fontSize, double indentPadding, double leftEdgeIndentPadding, double leftEdgePadding, double rightEdgePadding)
        {
            _contextId = contextId;
            _style = style;
            _buttonStyle = buttonStyle;
            _h = height;
            _fs = fontSize;

            _ip = indentPadding;
            _rep = rightEdgePadding;
            _leip = leftEdgeIndentPadding;
            _lep = leftEdgePadding;
        }

        public string Name
        { get { return _style; } }

        public string ButtonStyleName
        { get { return _buttonStyle; } }

        /// <summary>
        /// Resolved again on every read, so after a theme switch the same style name yields the new
        /// theme's button guide.
        /// </summary>
        public CPButtonLayoutGuide ButtonGuide
        { get { return ThemeManager.Theme(_contextId).ResolveButtonGuide(_buttonStyle); } }

        public double Height
        { get { return _h; } }

        public double LeftEdgeIndentPadding
        { get { return _leip; } }

        public double LeftEdgePadding
        { get { return _lep; } }

        public double RightEdgePadding
        { get { return _rep; } }

        /// <summary>
        /// Left edge padding plus right edge padding; for example, 16 and 8 give 24.
        /// </summary>
        public double NoRightContentEdgePadding
        { get { return _lep + _rep; } }

        public int FontSize
        { get { return _fs; } }

        public double IndentPadding
        { get { return _ip; } }
    }

    /// <summary>
    /// A snapshot taken at construction: later changes to the theme's padding or fonts do not reach
    /// an existing guide.
    /// </summary>
    public class CPButtonLayoutGuide
    {
        string _style;
        double _h;
        double _is;
        double _inset;
        double _iws;
        double _lep;
        double _llep;
        double _ilp;
        double _iep;
        double _liep;
        double _dds;
        double _ais;
        double _padding10;

        int _fs;

        FontFamily _font;
        FontFamily _accentFont;

        /// <summary>
        /// Inset, the 16 and 10 paddings and both fonts come from the theme; icon spacing values
        /// are densified constants; the remaining sizes are taken from the arguments.
        /// </summary>
        public CPButtonLayoutGuide(CPTheme theme, string style, double height, double iconSize, double accentIconSize, int fontSize, double largeLabelEdgePadding, double dropDownSize)
        {
            _style = style;
            _h = height;
            _is = iconSize;
            _fs = fontSize;
            _inset = theme.IconInset;

            // Each fixed spacing is passed through Densify rather than used as a raw value, so the
            // result depends on that utility.
            _iws = NativeUIUtility.Utility().Densify(4);

            // Label horizontal insets

            _lep = theme.Padding16;

            // Icon + label layout

            _ilp = NativeUIUtility.Utility().Densify(5);
            _iep = NativeUIUtility.Utility().Densify(8);
            // Unlike the other icon and label spacings, this one comes from the caller and is not
            // densified.
            _llep = largeLabelEdgePadding;
            _liep = NativeUIUtility.Utility().Densify(15);

            // Kept only to compute AreaHeight.
            _padding10 = theme.Padding10;

            _font = theme.RegularFont;
            _accentFont = theme.BoldFont;
            _dds = dropDownSize;

            _ais = accentIconSize;
        }

        public string Name
        { get { return _style; } }

        public double Size
        { get { return _h; } }

        /// <summary>
        /// The button size plus Padding10 above and below; a height of 32 with a padding of 10
        /// gives 52.
        /// </summary>
        public double AreaHeight
        { get { return _h + (_padding10 * 2); } }

        public double Inset
        { get { return _inset; } }

        public double IconWhiteSpace
        { get { return _iws; } }

        public double IconSize
        { get { return _is; } }

        public double AccentIconSize
        { get { return _ais; } }

        public int FontSize
        { get { return _fs; } }

        public double LabelEdgePadding
        { get { return _lep; } }

        public double LargeLabelEdgePadding
        { get { return _llep; } }

        public double IconLabelPadding
        { get { return _ilp; } }

        public double IconEdgePadding
        { get { return _iep; } }

        public double LargeIconEdgePadding
        { get { return _liep; } }

        public double DropDownSize
        { get { return _dds; } }

        public FontFamily Font
        { get { return _font; } }

        public FontFamily AccentFont
        { get { return _accentFont; } }
    }

    /// <summary>
    /// Each color is looked up by a short key together with default RGB channels through
    /// ResolveColor or ResolveColorSet.
    /// </summary>
    public class CPThemeDark : CPTheme
    {
        CPThemeColorSet _altCS;

        public override string Name
        { get { return ThemeManager.DarkTheme; } }

        // COLORS

        public override CPThemeColor AppBackgroundColor
        { get { return ResolveColor("abc", 40, 46, 63); } }

        public override CPThemeColor MainBackgroundColor
        { get { return ResolveColor("mb", 44, 50, 70); } }

        public override CPThemeColor ItemBackgroundColor
        { get { return ResolveColor("ibc", 55, 63, 86); } }

        public override CPThemeColor MainSecondaryBackgroundColor
        { get { return ResolveColor("msbc", 44, 50, 70); } }

        public override CPThemeColor ForegroundColor
        { get { return ResolveColor("fg", 255, 255, 255); } }

        public override CPThemeColor SubtleColor
        { get { return ResolveColor("subtle", 83, 87, 102); } }

        public override CPThemeColor ItemHeaderColor
        { get { return ResolveColor("itemhc", 36, 43, 61); } }

        protected override CPThemeColor Level1PressedColor
        { get { return ResolveColor("l1pc", 63, 71, 93); } }

        protected override double Level1HoverOpacity
        { get { return 0.45; } }

        public CPThemeDark(string contextId) : base(contextId) { }

        /// <summary>
        /// Built once and cached in _altCS, so its separator assignment happens only on the first
        /// read.
        /// </summary>
        protected override CPThemeColorSet AlternativeToOverrideColor
        {
            get
            {
                if (_altCS == null)
                {
                    _altCS = ResolveColorSet("altmbOC", 1, ResolveColor("tb", 29, 33, 48));
                    // Alpha 1 makes this an opaque separator, overriding the fallback to the set's
                    // foreground.
                    _altCS.SepColor = new CPThemeColor(1, 93, 97, 114);
                }
                return _altCS;
            }
        }

        // OPACITY

        public override double RestOpacity
        { get { return 0.8; } }

        public override double DisabledOpacity
        { get { return 0.35; } }

        public override double DividerOpacity
        { get { return 0.2; } }

        // COMPONENT

        protected override CPThemeColor ItemHoverColor
        { get { return ResolveColor("ihc", 0.1, 105, 136, 255); } }

        public override double PressedOutlineOpacity
        { get { return 0.6; } }

        /// <summary>
        /// Reuses the base theme's value for shadows over dark surfaces.
        /// </summary>
        protected override double ShadowOpacity
        { get { return ShadowOpacityOverDark; } }

        public override double PopoverShadeOpacity
        { get { return 0.4; } }

        public override double ModalShadeOpacity
        { get { return 0.4; } }

        public override double RevealLargeTearDropOpacity
        { get { return 0.1; } }

        public override CPThemeColor AccentColorTextOnly
        { get { return AccentTextColorOverDark; } }

        public override bool SupportsColorIconsInPopups
        { get { return false; } }

        public override CPThemeColorSet HighlightColor
        { get { return ResolveColorSet("highlight", 102, 109, 126); } }

        public override CPThemeColorSet DateTypeColor
        { get { return ResolveColorSet("date", 255, 77, 255); } }

        public override CPThemeColorSet NumericTypeColor
        { get { return ResolveColorSet("numeric", 255, 161, 93); } }

        public override CPThemeColorSet TextTypeColor
        { get { return ResolveColorSet("text", 251, 136, 252); } }

        /// <summary>
        /// Writes indexes 0 through 19, so the array passed in must hold at least 20 entries; a
        /// shorter one throws IndexOutOfRangeException.
        /// </summary>
        protected override void FillBorderColors(int[] colors)
        {
            colors[0] = ColorUtility.CreateColor(255, 150, 150);
            colors[1] = ColorUtility.CreateColor(255, 187, 87);
            colors[2] = ColorUtility.CreateColor(255, 209, 144);
            colors[3] = ColorUtility.CreateColor(255, 255, 109);
            colors[4] = ColorUtility.CreateColor(181, 255, 110);
            colors[5] = ColorUtility.CreateColor(123, 255, 196);
            colors[6] = ColorUtility.CreateColor(191, 245, 255);
            colors[7] = ColorUtility.CreateColor(237, 207, 255);
            colors[8] = ColorUtility.CreateColor(255, 198, 255);
            colors[9] = ColorUtility.CreateColor(231, 231, 231);
            colors[10] = ColorUtility.CreateColor(248, 164, 164);
            colors[11] = ColorUtility.CreateColor(239, 173, 147);
            colors[12] = ColorUtility.CreateColor(210, 177, 126);
            colors[13] = ColorUtility.CreateColor(247, 236, 162);
            colors[14] = ColorUtility.CreateColor(140, 231, 119);
            colors[15] = ColorUtility.CreateColor(134, 214, 171);
            colors[16] = ColorUtility.CreateColor(161, 200, 236);
            colors[17] = ColorUtility.CreateColor(208, 181, 245);
            colors[18] = ColorUtility.CreateColor(234, 178, 228);
            colors[19] = ColorUtility.CreateColor(209, 209, 209);
        }
    }

    public class CPThemeLight : CPTheme
    {
        /// <summary>
        /// Lazily built font palette; null until RichTextFontColors is first read.
        /// </summary>
        int[] _fontColors2;

        public override string Name
        { get { return ThemeManager.LightTheme; } }

        // COLORS

        public override CPThemeColor AppBackgroundColor
        { get { return ResolveColor("abc", 233, 235, 242); } }

        public override CPThemeColor MainBackgroundColor
        { get { return ResolveColor("mb", 246, 247, 250); } }

        public override CPThemeColor ItemBackgroundColor
        { get { return ResolveColor("ibc", 255, 255, 255); } }

        public override CPThemeColor MainSecondaryBackgroundColor
        { get { return ResolveColor("msbc", 246, 247, 250); } }

        public override CPThemeColor ForegroundColor
        { get { return ResolveColor("fg", 0, 0, 0); } }

        public override CPThemeColor SubtleColor
        { get { return ResolveColor("subtle", 212, 214, 219); } }

        public override CPThemeColor ItemHeaderColor
        { get { return ResolveColor("ihc", 250, 251, 252); } }

        protected override CPThemeColor Level1PressedColor
        { get { return ResolveColor("l1pc", 201, 205, 224); } }

        protected override double Level1HoverOpacity
        { get { return 0.45; } }

        // OPACITY

        public override double RestOpacity
        { get { return 0.8; } }

        public override double DisabledOpacity
        { get { return 0.4; } }

        public override double DividerOpacity
        { get { return 0.1; } }

        // COMPONENT

        protected override CPThemeColor ItemHoverColor
        { get { return ResolveColor("ihoverc", 0.2, 178, 191, 220); } }

        public override double PressedOutlineOpacity
        { get { return 0.5; } }

        protected override double ShadowOpacity
        { get { return 0.1; } }

        public override double PopoverShadeOpacity
        { get { return 0.2; } }

        public override double ModalShadeOpacity
        { get { return 0.2; } }

        public override double RevealLargeTearDropOpacity
        { get { return 1; } }

        public override bool SupportsColorIconsInPopups
        { get { return true; } }

        /// <summary>
        /// Shares the base theme's info background set instead of resolving a separate highlight
        /// key.
        /// </summary>
        public override CPThemeColorSet HighlightColor
        { get { return InfoBackgroundColor; } }

        public override CPThemeColor EditedColor
        { get { return ResolveColor("edited", 101, 41, 214); } }

        public CPThemeLight(string contextId) : base(contextId) { }

        public override int[] RichTextFontColors
        {
            get
            {
                if (_fontColors2 == null)
                {
                    // Built once. EditedColor is read only at this point, so a later change to it
                    // does not alter the cached array. The palette has ten entries.
                    _fontColors2 = new[] {
                            ColorUtility.CreateColor(255, 119, 125, 136), // gray
                            ColorUtility.CreateColor(255, 13, 140, 242),  // blue
                            ColorUtility.CreateColor(255, 131, 191, 64),  // green
                            ColorUtility.CreateColor(255, 255, 60, 0),   // accent
                            EditedColor.Color,
                            ColorUtility.CreateColor(255, 224, 34, 31),   // red
                            ColorUtility.CreateColor(255, 230, 148, 25),  // orange
                            ColorUtility.CreateColor(255, 233, 22, 91),   // pink
                            ColorUtility.CreateColor(255, 147, 112, 108), // brown
                            ColorUtility.CreateColor(255, 71, 184, 143),
                        };
                }
                return _fontColors2;
            }
        }
    }
}
