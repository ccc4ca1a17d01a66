/*
 * Defines an abstract base for an app theme. Subclasses supply the base colors and opacities
 * through abstract members, and this class derives color sets, interaction states, shadows, corner
 * radii, font sizes, font families and layout dimensions from them. Keyed colors and color sets go
 * through ResolveColor and ResolveColorSet, which store each result in a per-instance string-keyed
 * cache, so every later call with a key returns the first value computed for it. Sizes are scaled
 * through NativeUIUtility.Utility().Densify or DensifyFont on each read, except the item and
 * button layout guides, which are built once and kept until ResetCacheValues. Screen-size checks
 * read the width last passed to UpdateAppScreenSize, which starts at zero.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Media;

namespace Infragistics
{
    public abstract class CPTheme
    {
        /// <summary>
        /// Opacity based flexible theming
        /// </summary>

        private static CPThemeColor _clear;
        /// <summary>
        /// Returns one fully transparent color that every theme instance shares. It is created on
        /// the first call through the opacity-first constructor with opacity 0.0, and the same
        /// object is handed to every caller after that.
        /// </summary>
        public static CPThemeColor ClearColor()
        {
            if (_clear == null)
                _clear = new CPThemeColor(0.0, 0, 0, 0);
            return _clear;
        }

        public abstract string Name { get; }

        public abstract CPThemeColor AppBackgroundColor { get; }       // The foundational App color

        public abstract CPThemeColor MainBackgroundColor { get; }      // The background color of the content displayed the mainview defined by MainContainerView.

        public abstract CPThemeColor ItemBackgroundColor { get; }      // The primary level1, level2 color.
        public abstract CPThemeColor MainSecondaryBackgroundColor { get; }
        public abstract CPThemeColor ItemHeaderColor { get; }
        /// <summary>
        /// Subclass-supplied pressed color for level 1. Level1InteractiveColorSet uses its packed
        /// Color as the set's base and as Pressed, and Level1HoverColor takes its R, G and B.
        /// </summary>
        protected abstract CPThemeColor Level1PressedColor { get; }
        /// <summary>
        /// Opacity that Level1HoverColor applies to the RGB of Level1PressedColor. It is read only
        /// when the "l1hc" entry is first created, because that color is cached.
        /// </summary>
        protected abstract double Level1HoverOpacity { get; }
        /// <summary>
        /// Hover color placed into DefaultInteractionColorSet, the interactive set that the toolbar
        /// and levels 2 and 3 use when they have no override.
        /// </summary>
        protected abstract CPThemeColor ItemHoverColor { get; }
       
        /// <summary>
        /// Base text color. Hint and divider colors take its RGB at an opacity, the *OverMain sets
        /// blend it over MainBackgroundColor, and the fallback set for out-of-range user color
        /// indices uses it as foreground.
        /// </summary>
        public abstract CPThemeColor ForegroundColor { get; }
        public abstract CPThemeColor SubtleColor { get; }

        // DEPRECATED - DO NOT use
        public abstract CPThemeColorSet HighlightColor { get; }
        // DEPRECATED - DO NOT use
        public abstract double RestOpacity { get; }
        /// <summary>
        /// Opacity for disabled text. It feeds HintTextColor, as alpha on the foreground, and
        /// ForegroundColorOverMainAtDisabled, as a blend over the main background; that blend is
        /// also the scrollbar thumb color.
        /// </summary>
        public abstract double DisabledOpacity { get; }
        /// <summary>
        /// Opacity for dividers. DividerColor keeps it as alpha on the foreground RGB, while
        /// DividerColorOverMain bakes it into an opaque blend over the main background.
        /// </summary>
        public abstract double DividerOpacity { get; }

        public abstract double PressedOutlineOpacity { get; }
        /// <summary>
        /// Alpha of the black PopupShadeColor. It is read once, when the "popovershade" entry is
        /// first created.
        /// </summary>
        public abstract double PopoverShadeOpacity { get; }
        /// <summary>
        /// Alpha of the black ModalShadeColor, read once when the "modalshade" entry is first
        /// created.
        /// </summary>
        public abstract double ModalShadeOpacity { get; }
        /// <summary>
        /// Opacity used by every shadow helper except the level 1 shadow over a dark background,
        /// which uses ShadowOpacityOverDark. AddShadowToView turns it into a 0–255 alpha by
        /// truncation.
        /// </summary>
        protected abstract double ShadowOpacity { get; }
     
        public abstract bool SupportsColorIconsInPopups { get; }

        public abstract double RevealLargeTearDropOpacity { get; }

        /// <summary>
        /// Stores the context id that created views and layout guides receive, and gives this
        /// instance its own empty color cache. The zero assignments mark the blended-color fields
        /// as not yet computed, which is the state the *OverMain getters test for.
        /// </summary>
        public CPTheme(string contextId)
        {
            _contextId = contextId;
            _colorCache = new CPDictionary();
            _fcomRest = 0;
            _fcomDisabled = 0;
            _pressedItemBC = 0;
            _hoverItemBC = 0;
            _dcom = 0;
            _pressedItemMBC = 0;
        }

        /// <summary>
        /// Series based Coloring
        /// </summary>
        private int _fcomRest;
        private int _hoverItemBC;
        private int _pressedItemBC;
        /// <summary>
        /// Together with _fcomRest and _dcom, holds a packed color blended over the main
        /// background. Zero is the not-computed marker: a blend that came out as 0 would be
        /// computed again, but the keyed set cache still returns its first result.
        /// </summary>
        private int _fcomDisabled;
        private int _dcom;
        private int _pressedItemMBC;
        /// <summary>
        /// Series palette of twelve packed colors, built on the first read and stored in _colors.
        /// The same array instance is returned afterwards, so any element a caller writes stays
        /// changed for the life of the theme. Subclasses can override the property to supply
        /// another list.
        /// </summary>
        public virtual int[] Colors
        {
            get
            {
                if (_colors == null)
                    _colors = new int[]

                    { ColorUtility.CreateColor(255, 64, 109, 188),
                      ColorUtility.CreateColor(255, 151, 178, 236),
                      ColorUtility.CreateColor(255, 198, 213, 246),
                      ColorUtility.CreateColor(255, 83, 170, 183),
                      ColorUtility.CreateColor(255, 138, 202, 122),
                      ColorUtility.CreateColor(255, 207, 219, 88),
                      ColorUtility.CreateColor(255, 248, 220, 77),
                      ColorUtility.CreateColor(255, 246, 158, 65),
                      ColorUtility.CreateColor(255, 255, 168, 151),
                      ColorUtility.CreateColor(255, 222, 128, 128),
                      ColorUtility.CreateColor(255, 204, 122, 181),
                      ColorUtility.CreateColor(255, 198, 153, 229),
                    };
                return _colors;
            }
        }

        /// <summary>
        /// Opaque color cached under "edited". Its RGB matches the fifth entry of PaletteColors,
        /// but the two values are kept independently.
        /// </summary>
        public virtual CPThemeColor EditedColor
        {
            get
            {
                return ResolveColor("edited", 163, 126, 231);
            }
        }

        /// <summary>
        /// Null until Colors is first read, then holds the series palette.
        /// </summary>
        private int[] _colors;
        /// <summary>
        /// Filled once by UserColorSets. Nothing in this class clears it, including
        /// ResetCacheValues.
        /// </summary>
        private CPList _userColorSets;

        /// <summary>
        /// Twenty color sets built on the first read. Each pairs two colors from the call with the
        /// border at the same index of UserBorderColors, so entry i always uses border i. Because
        /// the borders come from the overridable FillBorderColors, a subclass can change them
        /// without rebuilding this list, and any slot it leaves unset stays 0.
        /// </summary>
        public virtual CPList UserColorSets
        {
            get
            {
                if (_userColorSets == null)
                {
                    _userColorSets = new CPList();
                    // Entries 0 through 9 pair a bright first color with a dark second one.
                    _userColorSets.Add(CPThemeColorSet.CreateWithForegroundAndBorder(ColorUtility.CreateColor(255, 110, 110), ColorUtility.CreateColor(66, 16, 16), UserBorderColors[0]));                             // Red
                    _userColorSets.Add(CPThemeColorSet.CreateWithForegroundAndBorder(ColorUtility.CreateColor(255, 147, 47), ColorUtility.CreateColor(84, 34, 4), UserBorderColors[1]));                               // Sunset Orange
                    _userColorSets.Add(CPThemeColorSet.CreateWithForegroundAndBorder(ColorUtility.CreateColor(224, 169, 104), ColorUtility.CreateColor(73, 54, 31), UserBorderColors[2]));                            // Dried Earth
                    _userColorSets.Add(CPThemeColorSet.CreateWithForegroundAndBorder(ColorUtility.CreateColor(255, 236, 69), ColorUtility.CreateColor(79, 54, 25), UserBorderColors[3]));                              // Sun Yellow
                    _userColorSets.Add(CPThemeColorSet.CreateWithForegroundAndBorder(ColorUtility.CreateColor(141, 232, 70), ColorUtility.CreateColor(26, 54, 20), UserBorderColors[4]));                            // Jungle Green
                    _userColorSets.Add(CPThemeColorSet.CreateWithForegroundAndBorder(ColorUtility.CreateColor(83, 240, 156), ColorUtility.CreateColor(26, 91, 73), UserBorderColors[5]));                             // Wintergreen Dream
                    _userColorSets.Add(CPThemeColorSet.CreateWithForegroundAndBorder(ColorUtility.CreateColor(151, 205, 255), ColorUtility.CreateColor(39, 55, 89), UserBorderColors[6]));                             // Morning Blue
                    _userColorSets.Add(CPThemeColorSet.CreateWithForegroundAndBorder(ColorUtility.CreateColor(197, 167, 255), ColorUtility.CreateColor(30, 13, 60), UserBorderColors[7]));                             // PurpleMountains Majesty
                    _userColorSets.Add(CPThemeColorSet.CreateWithForegroundAndBorder(ColorUtility.CreateColor(255, 158, 216), ColorUtility.CreateColor(136, 22, 125), UserBorderColors[8]));                              // Fuchsia Pink
                    _userColorSets.Add(CPThemeColorSet.CreateWithForegroundAndBorder(ColorUtility.CreateColor(191, 191, 191), ColorUtility.CreateColor(77, 77, 77), UserBorderColors[9]));                                // Gray
                    // From this entry on, the pairs invert: a darker first color with a light
                    // second one. The matching borders at indices 10 through 19 are darker than
                    // those at 0 through 9.
                    _userColorSets.Add(CPThemeColorSet.CreateWithForegroundAndBorder(ColorUtility.CreateColor(186, 51, 51), ColorUtility.CreateColor(255, 236, 236), UserBorderColors[10]));                              // Ferrari Red
                    _userColorSets.Add(CPThemeColorSet.CreateWithForegroundAndBorder(ColorUtility.CreateColor(160, 79, 53), ColorUtility.CreateColor(255, 235, 224), UserBorderColors[11]));                               
                    _userColorSets.Add(CPThemeColorSet.CreateWithForegroundAndBorder(ColorUtility.CreateColor(125, 92, 41), ColorUtility.CreateColor(255, 228, 195), UserBorderColors[12]));                               
                    _userColorSets.Add(CPThemeColorSet.CreateWithForegroundAndBorder(ColorUtility.CreateColor(141, 113, 11), ColorUtility.CreateColor(255, 251, 235), UserBorderColors[13]));                             
                    _userColorSets.Add(CPThemeColorSet.CreateWithForegroundAndBorder(ColorUtility.CreateColor(72,125,34), ColorUtility.CreateColor(242, 255, 234), UserBorderColors[14]));                              
                    _userColorSets.Add(CPThemeColorSet.CreateWithForegroundAndBorder(ColorUtility.CreateColor(43,123,80), ColorUtility.CreateColor(231, 255, 242), UserBorderColors[15]));                              
                    _userColorSets.Add(CPThemeColorSet.CreateWithForegroundAndBorder(ColorUtility.CreateColor(72,111,147), ColorUtility.CreateColor(235, 245, 255), UserBorderColors[16]));                               
                    _userColorSets.Add(CPThemeColorSet.CreateWithForegroundAndBorder(ColorUtility.CreateColor(118,91,170), ColorUtility.CreateColor(242, 235, 255), UserBorderColors[17]));                              
                    _userColorSets.Add(CPThemeColorSet.CreateWithForegroundAndBorder(ColorUtility.CreateColor(163,79,129), ColorUtility.CreateColor(255, 232, 246), UserBorderColors[18]));                              
                    _userColorSets.Add(CPThemeColorSet.CreateWithForegroundAndBorder(ColorUtility.CreateColor(117,117,117), ColorUtility.CreateColor(210, 210, 210), UserBorderColors[19]));                            
                }
                return _userColorSets;
            }
        }

        /// <summary>
        /// Twenty packed border colors, allocated and filled on the first read of UserBorderColors.
        /// </summary>
        private int[] _borderColors;
        /// <summary>
        /// Writes indices 0 through 19 of the array that UserBorderColors allocates with length 20.
        /// An override that writes past index 19 throws IndexOutOfRangeException, and any index it
        /// skips keeps the default 0.
        /// </summary>
        protected virtual void FillBorderColors(int[] colors)
        {
            colors[0] = ColorUtility.CreateColor(155, 10, 10);
            colors[1] = ColorUtility.CreateColor(164, 56, 19);
            colors[2] = ColorUtility.CreateColor(138, 83, 24);
            colors[3] = ColorUtility.CreateColor(153, 134, 18);
            colors[4] = ColorUtility.CreateColor(44, 135, 23);
            colors[5] = ColorUtility.CreateColor(18, 138, 54);
            colors[6] = ColorUtility.CreateColor(60, 114, 164);
            colors[7] = ColorUtility.CreateColor(111, 81, 169);
            colors[8] = ColorUtility.CreateColor(164, 67, 125);
            colors[9] = ColorUtility.CreateColor(104, 104, 104);
            colors[10] = ColorUtility.CreateColor(126,0,0);
            colors[11] = ColorUtility.CreateColor(120,39,13);
            colors[12] = ColorUtility.CreateColor(85,52,1);
            colors[13] = ColorUtility.CreateColor(102,74,0);
            colors[14] = ColorUtility.CreateColor(32,85,0);
            colors[15] = ColorUtility.CreateColor(1,81,38);
            colors[16] = ColorUtility.CreateColor(34,73,109);
            colors[17] = ColorUtility.CreateColor(77,50,129);
            colors[18] = ColorUtility.CreateColor(133,49,99);
            colors[19] = ColorUtility.CreateColor(87,87,87);
        }

        /// <summary>
        /// Allocates the 20-slot array before calling the virtual FillBorderColors. An override
        /// therefore receives an array of zeros and runs only once per theme instance.
        /// </summary>
        protected int[] UserBorderColors
        {
            get
            {
                if (_borderColors == null)
                {
                    _borderColors = new int[20];
                    FillBorderColors(_borderColors);
                }
                    
                return _borderColors;
            }
        }

        /// <summary>
        /// Maps a stored user color index to its set. Indices from 0 to UserColorSets.Count - 1
        /// return that entry. Anything else, such as -1, or 20 with the default twenty sets, gets a
        /// transparent set that uses the theme foreground.
        /// </summary>
        public CPThemeColorSet ResolveUserColorSetForIndex(int index)
        {
            if (index >= 0 && index < UserColorSets.Count)
                return (CPThemeColorSet)UserColorSets[index];

            // The fallback is built once. ForegroundColor is read only at that moment, so the
            // fallback keeps that foreground for the life of the theme.
            if (_clearColorSet == null)
            {
                _clearColorSet = CPThemeColorSet.CreateWithForeground(ColorUtility.TransparentColor, ForegroundColor.Color);
            }
            return _clearColorSet;
        }

        /// <summary>
        /// Fallback set for out-of-range user color indices, created on first need.
        /// </summary>
        private CPThemeColorSet _clearColorSet;
        
        private int[] _paletteColors;

        /// <summary>
        /// Ten packed colors built on the first read and reused. RichTextFontColors returns this
        /// same array unless overridden, so a change to one array's elements shows in both.
        /// </summary>
        public virtual int[] PaletteColors
        {
            get
            {
                if (_paletteColors == null)
                    _paletteColors = new int[]  {
                        ColorUtility.CreateColor(255, 173, 177, 184),
                        ColorUtility.CreateColor(255, 110, 186, 247),
                        ColorUtility.CreateColor(255, 181, 217, 140),
                        ColorUtility.CreateColor(255, 255, 139, 102),
                        ColorUtility.CreateColor(255, 163, 126, 231),
                        ColorUtility.CreateColor(255, 237, 122, 120),
                        ColorUtility.CreateColor(255, 240, 190, 117),
                        ColorUtility.CreateColor(255, 242, 115, 158),
                        ColorUtility.CreateColor(255, 190, 169, 167),
                        ColorUtility.CreateColor(255, 145, 212, 188)
                    };
                return _paletteColors;
            }
        }

        /// <summary>
        /// Defaults to the same array object as PaletteColors, not a copy.
        /// </summary>
        public virtual int[] RichTextFontColors
        {
            get
            {
                return PaletteColors;
            }
        }

        public virtual double RichTextHighlightOpacity
        {
            get
            {
                return 0.4;
            }
        }

        /// <summary>
        /// Built once by Level1InteractiveColorSet. A later change in the subclass colors it came
        /// from is not reflected.
        /// </summary>
        private CPThemeColorSet _l1InterationColorSet;
        /// <summary>
        /// Built once by DefaultInteractionColorSet and shared by every level that lacks an
        /// override.
        /// </summary>
        private CPThemeColorSet _defaultInterationColorSet;
        /// <summary>
        /// Built once by AccentInverseColor from the AccentColor of that moment.
        /// </summary>
        private CPThemeColorSet _accentInverseColor;

        public virtual double AnimationDuration
        {
            get
            {
                return 0.15;
            }
        }

        public virtual double VisualizeAnimationDuration
        {
            get
            {
                return 0.35;
            }
        }

        /// <summary>
        /// Returns the subclass's MainSecondaryBackgroundColor object itself, so disabled text
        /// boxes follow that color.
        /// </summary>
        public CPThemeColor DisabledTextBoxBackgroundColor
        {
            get
            {
                return MainSecondaryBackgroundColor;
            }
        }


        public CPThemeColorSet SideBarMarketingColor { get; set; }

        public CPThemeColorSet TabBarMarketingColor { get; set; }

        // DEPRECATED - will no longer be supported
        public CPThemeColorSet ToolbarOverrideColor { get; set; }
        /// <summary>
        /// When null, Level2ColorSet falls back to AllLevelFallbackColorSet and
        /// Level2InteractiveColorSet falls back to DefaultInteractionColorSet. When set, both
        /// derive from it, and the interactive set is cached under "l2csi" on its first read.
        /// </summary>
        public CPThemeColorSet Level2OverrideColor { get; set; }
        /// <summary>
        /// Resolved like Level2OverrideColor, with the interactive set cached under "l3csi".
        /// </summary>
        public CPThemeColorSet Level3OverrideColor { get; set; }

        public CPThemeColorSet AppThemeColor { get; set; }

        public CPThemeColorSet AppBrandingThemeColor { get; set; }


        /// <summary>
        /// Toolbar
        /// </summary>
        public CPThemeColorSet ToolbarColorSet
        {
            // Resolves ToolbarOverrideColor the same way Level2ColorSet resolves its override.
            // Null gives the shared fallback, and a non-null value gives either the override or
            // the subclass's AlternativeToOverrideColor.
            get
            {
                return ResolveLevelColorSet(ToolbarOverrideColor);
            }
        }

        public virtual CPThemeColorSet ToolbarInteractiveColorSet
        {
            // Cached under "tbcsi" the first time an override is present. A later change to
            // ToolbarOverrideColor does not rebuild it, while setting the override back to null
            // returns DefaultInteractionColorSet.
            get
            {
                return ResolveLevelInterativeColorSet(ToolbarOverrideColor, "tbcsi");
            }
        }

        /// <summary>
        /// Level1
        /// </summary>
        public CPThemeColorSet Level1ColorSet
        {
            get
            {
                // Only the R, G and B of AppBackgroundColor are passed, so the set is opaque
                // whatever the app background's alpha. It is cached as "abcSet", and the first
                // result persists.
                return ResolveColorSet("abcSet", AppBackgroundColor.R, AppBackgroundColor.G, AppBackgroundColor.B);
            }
        }

        public CPThemeColorSet Level1InteractiveColorSet
        {
            get
            {
                // Both the base color and Pressed are Level1PressedColor, and Hover is
                // Level1HoverColor. The set is built once and kept.
                if (_l1InterationColorSet == null)
                {
                    _l1InterationColorSet = new CPThemeColorSet(Level1PressedColor.Color);
                    _l1InterationColorSet.Pressed = Level1PressedColor;
                    _l1InterationColorSet.Hover = Level1HoverColor;
                }
                return _l1InterationColorSet;
            }
        }

        protected CPThemeColor Level1HoverColor
        {
            get
            {
                // RGB of Level1PressedColor at Level1HoverOpacity, cached under "l1hc". For a
                // pressed color of (20, 40, 60) and an opacity of 0.5, the result is (20, 40, 60)
                // at half opacity, whatever the pressed color's own alpha.
                return ResolveColor("l1hc", Level1HoverOpacity, Level1PressedColor);
            }
        }

        /// <summary>
        /// Level2
        /// </summary>
        public CPThemeColorSet Level2ColorSet
        {
            get
            {
                return ResolveLevelColorSet(Level2OverrideColor);
            }
        }

        public virtual CPThemeColorSet Level2InteractiveColorSet
        {
            get
            {
                return ResolveLevelInterativeColorSet(Level2OverrideColor, "l2csi");
            }
        }

        /// <summary>
        /// Level3
        /// </summary>
        public CPThemeColorSet Level3ColorSet
        {
            get
            {
                return ResolveLevelColorSet(Level3OverrideColor);
            }
        }

        public virtual CPThemeColorSet Level3InteractiveColorSet
        {
            get
            {
                return ResolveLevelInterativeColorSet(Level3OverrideColor, "l3csi");
            }
        }
        /// <summary>
        /// Shared by the toolbar, level 2 and level 3. A non-null override is the switch: it
        /// selects the subclass's AlternativeToOverrideColor when that is non-null, and the
        /// override itself otherwise. A null override always yields AllLevelFallbackColorSet, even
        /// when an alternative exists, so an alternative only takes effect for levels that have
        /// some override set.
        /// </summary>
        private CPThemeColorSet ResolveLevelColorSet(CPThemeColorSet overrideColor)
        {
            if (overrideColor != null)
            {
                CPThemeColorSet colorSet = AlternativeToOverrideColor;
                if (colorSet != null)
                    return colorSet;

                return overrideColor;
            }
            return AllLevelFallbackColorSet;
        }

        /// <summary>
        /// Subclass hook. A non-null value replaces every non-null level override (toolbar, level 2
        /// and level 3) with this one set. The base returns null, so overrides are used as given.
        /// </summary>
        protected virtual CPThemeColorSet AlternativeToOverrideColor
        {
            get
            {
                return null;
            }
        }
        /// <summary>
        /// With an override, this takes the foreground of the resolved level set (the alternative's
        /// foreground when one exists) at opacity 0.19 and caches it under the caller's key.
        /// Without an override, it returns the shared DefaultInteractionColorSet. Each caller must
        /// pass its own key, or two levels would share whichever set was cached first.
        /// </summary>
        private CPThemeColorSet ResolveLevelInterativeColorSet(CPThemeColorSet overrideColor, string key)
        {
            if (overrideColor != null)
            {
                // ResolveLevelColorSet is evaluated on every call, but once the key is cached the
                // foreground read here is ignored. UseColorAsForeground is then set again on the
                // cached object.
                var interactiveColorSet = ResolveColorSet(key, 0.19, ResolveLevelColorSet(overrideColor).Foreground.Color);
                interactiveColorSet.UseColorAsForeground = true;
                return interactiveColorSet;
            }
            return DefaultInteractionColorSet;
        }
        public CPThemeColorSet DefaultInteractionColorSet
        {
            get
            {
                // The base color and Pressed come from AppBackgroundColor, and Hover comes from
                // ItemHoverColor. The set is built on first read and kept.
                if (_defaultInterationColorSet == null)
                {
                    _defaultInterationColorSet = new CPThemeColorSet(AppBackgroundColor.Color);
                    _defaultInterationColorSet.Pressed = AppBackgroundColor;
                    _defaultInterationColorSet.Hover = ItemHoverColor;
                }
                return _defaultInterationColorSet;
            }
        }

        public CPThemeColorSet AllLevelFallbackColorSet
        {
            get
            {
                // ItemBackgroundColor's packed color at opacity 1.0, cached as "fbcs". If
                // ItemBackgroundColor is null, the CPThemeColor overload returns null without
                // caching, and the next read tries again.
                return ResolveColorSet("fbcs", 1.0, ItemBackgroundColor);
            }
        }

        public bool SupportsAppTabBarShadow
        {
            get
            {
                // True only when level 2 resolves to a color different from the fallback. With no
                // Level2OverrideColor, the fallback set itself is returned and the test is false.
                // An override, or an alternative, whose color equals the item background also
                // gives false.
                return Level2ColorSet.Color != AllLevelFallbackColorSet.Color;
            }
        }

      
        public bool SupportsMainViewLeftOffset
        {
            get
            {
                // The reverse test for level 3. It is true when level 3 has no override, or when
                // its override or alternative has the same packed color as the fallback.
                return Level3ColorSet.Color == AllLevelFallbackColorSet.Color;
            }
        }

        public CPThemeColorSet ForegroundColorOverMainAtRest
        {
            get
            {
                // Blends ForegroundColor over MainBackgroundColor at RestOpacity into one opaque
                // packed color, only once. It then wraps that color as a full-opacity set cached
                // under "fcomr", which stays fixed even if the inputs change later.
                if (_fcomRest == 0)
                    _fcomRest = ColorUtility.CalcluateColorOverColorWithAlpha(ForegroundColor.Color, MainBackgroundColor.Color, RestOpacity);
                return ResolveColorSet("fcomr", 1.0, _fcomRest);
            }
        }

        public CPThemeColorSet ForegroundColorOverMainAtDisabled
        {
            get
            {
                // Same steps as the rest blend but with DisabledOpacity, cached under "fcomd".
                if (_fcomDisabled == 0)
                    _fcomDisabled = ColorUtility.CalcluateColorOverColorWithAlpha(ForegroundColor.Color, MainBackgroundColor.Color, DisabledOpacity);
                return ResolveColorSet("fcomd", 1.0, _fcomDisabled);
            }
        }

        public CPThemeColor HintTextColor
        {
            get
            {
                // Unlike ForegroundColorOverMainAtDisabled, this keeps ForegroundColor's RGB and
                // applies DisabledOpacity as alpha, so the result depends on whatever is drawn
                // underneath.
                return ResolveColor("hintText", DisabledOpacity, ForegroundColor);
            }
        }

        /// <summary>
        /// Translucent foreground at DividerOpacity under the key "divider". An override bypasses
        /// this cache entry entirely.
        /// </summary>
        public virtual CPThemeColor DividerColor
        {
            get
            {
                return ResolveColor("divider", DividerOpacity, ForegroundColor);
            }
        }

        public CPThemeColorSet DividerColorOverMain
        {
            get
            {
                // Opaque counterpart of DividerColor, computed once from the foreground and the
                // main background and cached under "dcom".
                if (_dcom == 0)
                    _dcom = ColorUtility.CalcluateColorOverColorWithAlpha(ForegroundColor.Color, MainBackgroundColor.Color, DividerOpacity);
                return ResolveColorSet("dcom", 1.0, _dcom);
            }
        }

        public CPThemeColorSet SuccessColor
        {
            get
            {
                // Fixed-RGB sets like this one are built through ColorUtility.CreateColor(r, g, b)
                // and cached by key on the first read. Later reads return that same object.
                return ResolveColorSet("success", 102, 187, 106);
            }
        }

        public CPThemeColorSet WarningColor
        {
            get
            {
                // AMBER
                return ResolveColorSet("warning", 254, 182, 0);
            }
        }

        public CPThemeColorSet PurpleColor
        {
            get
            {
                return ResolveColorSet("purple", 119,  92, 167);
            }
        }
        public CPThemeColorSet OrangeColor
        {
            get
            {
                return ResolveColorSet("orange", 247, 140, 30);
            }
        }

        public CPThemeColorSet GoldColor
        {
            get
            {
                return ResolveColorSet("gold", 246, 158, 65);
            }
        }

        public CPThemeColorSet SilverColor
        {
            get
            {
                return ResolveColorSet("silver", 167, 195, 224);
            }
        }

        public CPThemeColorSet BronzeColor
        {
            get
            {
                return ResolveColorSet("bronze", 197, 110, 77);
            }
        }

        public CPThemeColorSet AISummaryBackgroundColor
        {
            get
            {
                return ResolveColorSet("aiSummaryBackground", 237, 207, 255);
            }
        }

        /// <summary>
        /// These three AI summary sets are cached under their own keys. The icon RGB equals border
        /// color index 7, and the text RGB equals the second color of user set 7.
        /// </summary>
        public CPThemeColorSet AISummaryIconColor
        {
            get
            {
                return ResolveColorSet("aiSummaryIcon", 111, 81, 169);
            }
        }

        public CPThemeColorSet AISummaryTextColor
        {
            get
            {
                return ResolveColorSet("aiSummaryText", 30, 13, 60);
            }
        }
        public CPThemeColorSet ErrorColor
        {
            get
            {
                // RED
                return ResolveColorSet("error", 239, 84, 81);
            }
        }

        public CPThemeColor ErrorColorTextOnly
        {
            get
            {
                 // Returns the ErrorColor set itself as a CPThemeColor. Error text and
                 // OverdueForegroundColor therefore share one cached object with the error
                 // background.
                 return ErrorColor;
            }
        }

        public virtual CPThemeColorSet DateTypeColor
        {
            get
            {
                // Same RGB as TextTypeColor but cached under a separate key, so each is a distinct
                // object and each virtual can be overridden alone.
                return ResolveColorSet("date", 254, 76, 255);
            }
        }

        public virtual CPThemeColorSet NumericTypeColor
        {
            get
            {
                // ORANGE
                return ResolveColorSet("numeric", 255, 157, 0);
            }
        }

        public virtual CPThemeColorSet TextTypeColor
        {
            get
            {
                return ResolveColorSet("text", 254, 76, 255);
            }
        }

        /// <summary>
        /// AccentColor is the source for CheckedColor, AccentColorTextOnly, AccentInverseColor and
        /// the light-background branch of ResolveAccentColorTextOnlyForBackground. Overriding it
        /// changes all of them.
        /// </summary>
        public virtual CPThemeColorSet AccentColor
        {
            get
            {
                // BLUE
                return ResolveColorSet("accent", 110, 137, 247);
            }
        }

        public CPThemeColorSet AccentInverseColor
        {
            get
            {
                // Swaps roles: the new set's base is AccentColor's foreground color, and its
                // Foreground is the accent set itself. It is built on the first read and not
                // rebuilt.
                if (_accentInverseColor == null)
                {
                    _accentInverseColor = new CPThemeColorSet(AccentColor.Foreground.Color);
                    _accentInverseColor.Foreground = AccentColor;
                }
                return _accentInverseColor;
            }
        }
        public virtual CPThemeColorSet AccentTextColorOverDark
        {
            get
            {
                // HARD CODING THIS TO A SPECIFIC COLOR FOR NOW
                return ResolveColorSet("atcod", 162, 182, 255);
            }
        }
       
        /// <summary>
        /// Chooses accent text by background brightness. ColorUtility.IsDarkColor on the
        /// background's packed color selects AccentTextColorOverDark, and any other background gets
        /// AccentColor. A null background throws NullReferenceException on the Color access.
        /// </summary>
        public CPThemeColor ResolveAccentColorTextOnlyForBackground(CPThemeColor background)
        {
            if (ColorUtility.IsDarkColor(background.Color))
                return AccentTextColorOverDark;

            return AccentColor;
        }
        /// <summary>
        /// Defaults to AccentColor. UncheckedColor follows any override of this property.
        /// </summary>
        public virtual CPThemeColor AccentColorTextOnly
        {
            get
            {
                return AccentColor;
            }
        }

        /// <summary>
        /// Determines if something is just checked? This is new and for web compatibility with todos Checked and check label is the accent color
        /// </summary>
        public CPThemeColor CheckedColor
        {
            get
            {
                return AccentColor;
            }
        }

        /// <summary>
        /// Determines if something is just unchecked? This is new and for web compatibility with todos unchecked checkbox icon is the accent color w/text only.
        /// </summary>
        public CPThemeColor UncheckedColor
        {
            get
            {
                return AccentColorTextOnly;
            }
        }


        public CPThemeColorSet OverdueBackgroundColor
        {
            get
            {
                // CHANGED THIS FROM THE RESERVE COLOR FOR THE TIME BEING
                return ErrorColor;
            }
        }

        public CPThemeColor OverdueForegroundColor
        {
            get
            {
                return ErrorColorTextOnly;
            }
        }

        public CPThemeColor MemberBackgroundColor
        {
            get
            {
                // Opaque color cached under "memgbc".
                return ResolveColor("memgbc", 1.0, 144, 164, 174);
            }
        }

        public CPThemeColor PopupShadeColor
        {
            get
            {
                // Black at PopoverShadeOpacity. The opacity is read only when the "popovershade"
                // entry is first created.
                return ResolveColor("popovershade", PopoverShadeOpacity, 0, 0, 0);
            }
        }

        public CPThemeColor ModalShadeColor
        {
            get
            {
                return ResolveColor("modalshade", ModalShadeOpacity, 0, 0, 0);
            }
        }

        public CPThemeColor SmallScreenModalShadeColor
        {
            get
            {
                // Uses the fixed SmallScreenModalOpacity of 0.8. That property is not virtual, so
                // subclasses cannot change this shade's alpha.
                return ResolveColor("smallmodalshade", SmallScreenModalOpacity, 0, 0, 0);
            }
        }

        public CPThemeColorSet TooltipColor
        {
            get
            {
                // Passes the cached ForegroundColorOverMainAtRest set where a CPThemeColor is
                // expected. Its packed color becomes a separate full-opacity set under "tooltip",
                // not the same object as the source.
                return ResolveColorSet("tooltip", 1.0, ForegroundColorOverMainAtRest);
            }
        }

        public CPThemeColorSet NotificationColor
        {
            get
            {
                // PINK
                return ResolveColorSet("notification", 219, 87, 151);
            }
        }

        public CPThemeColorSet ScrollBarThumbColor
        {
            get
            {
                // Returns the same object as ForegroundColorOverMainAtDisabled.
                return ForegroundColorOverMainAtDisabled;
            }
        }

        public CPThemeColorSet InfoBackgroundColor
        {
            get
            {
                return ResolveColorSet("infoBackground", 255, 245, 205);
            }
        }

        /// <summary>
        /// Opaque shorthand that forwards with opacity 1.0.
        /// </summary>
        protected CPThemeColor ResolveColor(string key, int r, int g, int b)
        {
            return ResolveColor(key, 1.0, r, g, b);
        }

     
        /// <summary>
        /// Caches a color built from an already packed value. As with every Resolve method, a key
        /// hit returns the stored object unchanged, so a second call with the same key but a
        /// different value still returns the first color.
        /// </summary>
        protected CPThemeColor ResolveColor(string key, int c)
        {
            if (NativeDictionaryUtility.ContainsKey(_colorCache, key))
                return (CPThemeColor)_colorCache[key];

            CPThemeColor color = new CPThemeColor(c);
            _colorCache[key] = color;
            return color;
        }

        /// <summary>
        /// Takes only R, G and B from baseColor and applies the given opacity, so the base color's
        /// own alpha is discarded. A null baseColor throws before the cache is checked.
        /// </summary>
        protected CPThemeColor ResolveColor(string key, double opacity, CPThemeColor baseColor)
        {
            return ResolveColor(key, opacity, baseColor.R, baseColor.G, baseColor.B);
        }

        /// <summary>
        /// Core of the opacity overloads. The cache is shared with the color-set methods, and a hit
        /// is cast to CPThemeColor, so each key must belong to one kind of value only.
        /// </summary>
        protected CPThemeColor ResolveColor(string key, double opacity, int r, int g, int b)
        {
            if (NativeDictionaryUtility.ContainsKey(_colorCache, key))
                return (CPThemeColor)_colorCache[key];

            CPThemeColor color = new CPThemeColor(opacity, r, g, b);
            _colorCache[key] = color;
            return color;
        }

        /// <summary>
        /// Resolves the CPThemeColorSet for this key given the color values.
        /// Will cache the result for quick access in the future.
        /// </summary>
        protected CPThemeColorSet ResolveColorSet(string key,int r, int g, int b)
        {
           
            // The key is checked first; on a hit, the r, g and b arguments are ignored entirely.
            if (NativeDictionaryUtility.ContainsKey(_colorCache, key))
                return (CPThemeColorSet)_colorCache[key];

            // The three-channel CreateColor builds the packed base color, and the set is
            // constructed from that one value.
            var val = ColorUtility.CreateColor(r, g, b);

            CPThemeColorSet colorSet = new CPThemeColorSet(val);
            _colorCache[key] = colorSet;
            return colorSet;
        }

        /// <summary>
        /// Builds a set from a packed color and an opacity. In this class, callers pass 1.0 for
        /// colors that are already blended and 0.19 for level interaction colors.
        /// </summary>
        protected CPThemeColorSet ResolveColorSet(string key, double opacity, int baseColor)
        {
            if (NativeDictionaryUtility.ContainsKey(_colorCache, key))
                return (CPThemeColorSet)_colorCache[key];

            CPThemeColorSet colorSet = new CPThemeColorSet(opacity, baseColor);
            _colorCache[key] = colorSet;
            return colorSet;
        }

        /// <summary>
        /// Resolves a set of foreground, background, and bordercolor values based on the supplied opacity and source color
        /// </summary>
        protected CPThemeColorSet ResolveColorSet(string key, double opacity, CPThemeColor baseColor)
        {
            // A null base returns null and leaves the cache untouched, so a later call with a
            // non-null base still creates the entry.
            if (baseColor != null)
                return ResolveColorSet(key, opacity, baseColor.Color);

            return null;
        }

        /// <summary>
        /// Per-instance store for every keyed color and color set, with both kinds under string
        /// keys. Entries are never removed, and ResetCacheValues does not clear it.
        /// </summary>
        private CPDictionary _colorCache;


        /// <summary>
        /// Theme Properties
        /// </summary>
        public virtual double HoverOpacity
        {
            get { return 1.0; }
        }

        public virtual double PressedOpacity
        {
            // Follows HoverOpacity unless overridden separately; both default to 1.0.
            get { return HoverOpacity; }
        }
        public double SmallScreenModalOpacity
        {
            get { return 0.8; }
        }
        public double DraggingOpacity
        {
            get { return 0.6; }
        }

        /// <summary>
        /// Gate for every radius in this class. When it is false, the int radii return 0 and
        /// ApplyCornerRadiusToButton leaves the button unchanged.
        /// </summary>
        public virtual bool SupportsCornerRadius
        {
            get
            {
                return true;
            }
        }

        public virtual int TooltipCornerRadius
        {
            get
            {
                // Checks the flag again, although SmallCornerRadius already returns 0 when it is
                // false; both paths give 0.
                if (SupportsCornerRadius)
                {
                    return SmallCornerRadius;
                }
                return 0;
            }
        }

        public virtual int SmallCornerRadius
        {
            get
            {
                if (SupportsCornerRadius)
                {
                    // Densify scales the base value, and the cast drops the fraction: a factor of
                    // 1.25 turns 2 into 2.5, which is returned as 2. The other radii round the
                    // same way.
                    return (int)NativeUIUtility.Utility().Densify(2);
                }
                return 0;
            }
        }

        public virtual int AdornerCornerRadius
        {
            get
            {
                if (SupportsCornerRadius)
                {
                    return (int)NativeUIUtility.Utility().Densify(4);
                }
                return 0;
            }
        }

        public virtual int ItemCornerRadius
        {
            get
            {
                if (SupportsCornerRadius)
                {
                    return (int)NativeUIUtility.Utility().Densify(6);
                }
                return 0;
            }
        }

        /// <summary>
        /// Sets the radius to half the given height, which gives fully rounded ends: a button 44
        /// high gets 22. The height is used as passed, without Densify.
        /// </summary>
        public virtual void ApplyCornerRadiusToButton(CPView button, double height)
        {
            if (SupportsCornerRadius)
            {
                button.SetCornerRadius(height / 2.0);
            }
        }

        public int ContainerCornerRadius
        {
            get
            {
                if (SupportsCornerRadius)
                {
                    return (int)NativeUIUtility.Utility().Densify(20);
                }
                return 0;
            }
        }

        public int ModalCornerRadius
        {
            get
            {
                if (SupportsCornerRadius)
                {
                    return (int)NativeUIUtility.Utility().Densify(8);
                }
                return 0;
            }
        }

        public double NotificationSize
        {
            get
            {
                return NativeUIUtility.Utility().Densify(7);
            }
        }

        public double IconInset
        {
            get
            {
                return NativeUIUtility.Utility().Densify(4);
            }
        }

        public CPCircleView CreateNotificationIcon()
        {
            var icon = new CPCircleView(_contextId);
            // Creates a new circle view on every call, tied to this theme's context id and filled
            // with NotificationColor's native color.
            icon.SetBackgroundColor(NotificationColor.Native);

            return icon;
        }

        public string ContextId
        {
            get
            {
                return _contextId;
            }
        }

        /// <summary>
        /// Every FontSize* property and ResolveStepUpFontSize go through this method, so an
        /// override changes all of them together.
        /// </summary>
        public virtual int EnsureFontSize(int fontSize)
        {
            return NativeUIUtility.Utility().DensifyFont(fontSize);
        }


        /// <summary>
        /// Set by the constructor; this null initializer runs first.
        /// </summary>
        private string _contextId = null;
        /// <summary>
        /// A value of 0.0 means ThemeManager.ZoomLevel has not been read yet.
        /// </summary>
        private double _zoomLevel = 0.0;
        public double AppScaling
        {
            get
            {
                // Reads ThemeManager.ZoomLevel once and keeps it. If that call returns 0.0, it is
                // asked again on every read.
                if (_zoomLevel == 0.0)
                    _zoomLevel = ThemeManager.ZoomLevel();

                return _zoomLevel;
            }
        }

        public int FontSizeH1
        {
            get
            {
                // Font sizes are not cached; each read calls DensifyFont, so a change in its
                // scaling shows up at once.
                return EnsureFontSize(32);
            }
        }

        public int FontSizeH2
        {
            get
            {
                return EnsureFontSize(24);
            }
        }

        public int FontSizeH2_5
        {
            get
            {
                return EnsureFontSize(20);
            }
        }

        public int FontSizeH3
        {
            get
            {
                return EnsureFontSize(18);
            }
        }

        public int FontSizeH4
        {
            get
            {
                return EnsureFontSize(16);
            }
        }

        public int FontSizeBody
        {
            get
            {
                return EnsureFontSize(14);
            }
        }

        public int FontSizeSecondary
        {
            get
            {
                return EnsureFontSize(12);
            }
        }

        public int FontSizeSubSecondary
        {
            get
            {
                return EnsureFontSize(10);
            }
        }

        public int FontSizeTiny
        {
            get
            {
                return EnsureFontSize(8);
            }
        }


        #region CSS based fontHelpers

        /// <summary>
        /// Compares against the current densified sizes, so the argument must come from a FontSize*
        /// property, not a raw point value. The mapping is H1 to H2, H2 to H3, H3 to H4, body to
        /// secondary, secondary to sub-secondary, and sub-secondary to tiny. If densifying makes
        /// two sizes equal, the earlier branch wins.
        /// </summary>
        public int ResolveStepDownFontSize(int fontSize)
        {
            if (fontSize == FontSizeH1)
            {
                return FontSizeH2;
            }
            else if (fontSize == FontSizeH2)
            {
                return FontSizeH3;
            }
            else if (fontSize == FontSizeH3)
            {
                return FontSizeH4;
            }
            else if (fontSize == FontSizeBody)
            {
                return FontSizeSecondary;
            }
            else if (fontSize == FontSizeSecondary)
            {
                return FontSizeSubSecondary;
            }
            else if (fontSize == FontSizeSubSecondary)
            {
                return FontSizeTiny;
            }

            // H2_5, H4, tiny and any size not listed come back unchanged.
            return fontSize;
        }

        /// <summary>
        /// Mirror of the step-down map. H1 goes to a densified 36, which has no property of its
        /// own. H4 is not a step target: body steps up to H3 and H3 to H2.
        /// </summary>
        public int ResolveStepUpFontSize(int fontSize)
        {
            if (fontSize == FontSizeH1)
            {
                return EnsureFontSize(36);
            }
            else if (fontSize == FontSizeH2)
            {
                return FontSizeH1;
            }
            else if (fontSize == FontSizeH3)
            {
                return FontSizeH2;
            }
            else if (fontSize == FontSizeBody)
            {
                return FontSizeH3;
            }
            else if (fontSize == FontSizeSecondary)
            {
                return FontSizeBody;
            }
            else if (fontSize == FontSizeSubSecondary)
            {
                return FontSizeSecondary;
            }

            return fontSize;
        }
        #endregion

        /// <summary>
        /// Font names are virtual so a subclass can switch families. The Drawing* and FontFamily
        /// properties below resolve whatever name is returned at the moment they are read.
        /// </summary>
        public virtual string RegularFontName
        {
            get
            {
                return "Roboto-Regular";
            }
        }

        public virtual string BoldFontName
        {
            get
            {
                return "Roboto-Bold";
            }
        }

        public virtual string MediumFontName
        {
            get
            {
                return "Roboto-Medium";
            }
        }

        public virtual string ItalicFontName
        {
            get
            {
                return "Roboto-Italic";
            }
        }

        public virtual string BoldItalicFontName
        {
            get
            {
                return "Roboto-BoldItalic";
            }
        }

        public virtual string MediumItalicFontName
        {
            get
            {
                return "Roboto-MediumItalic";
            }
        }

        public virtual string MonoFontName
        {
            get
            {
                return "Roboto-Mono-Regular";
            }
        }

        public virtual string MonoBoldFontName
        {
            get
            {
                return "Roboto-Mono-Bold";
            }
        }

        public virtual string MonoItalicFontName
        {
            get
            {
                return "Roboto-Mono-Italic";
            }
        }

        public virtual string MonoBoldItalicFontName
        {
            get
            {
                return "Roboto-Mono-BoldItalic";
            }
        }

        public string DrawingRegularFont
        {
            get
            {
                // Resolves the name to a native drawing font string on every read; nothing is
                // cached here.
                return NativeUIUtility.Utility().ResolveNativeDrawingFont(RegularFontName);
            }
        }

        public string DrawingBoldFont
        {
            get
            {
                return NativeUIUtility.Utility().ResolveNativeDrawingFont(BoldFontName);
            }
        }

        public string DrawingMediumFont
        {
            get
            {
                return NativeUIUtility.Utility().ResolveNativeDrawingFont(MediumFontName);
            }
        }

        public string DrawingMonoFont
        {
            get
            {
                return NativeUIUtility.Utility().ResolveNativeDrawingFont(MonoFontName);
            }
        }

        public string DrawingMonoBoldFont
        {
            get
            {
                return NativeUIUtility.Utility().ResolveNativeDrawingFont(MonoBoldFontName);
            }
        }

        public string DrawingMonoItalicFont
        {
            get
            {
                return NativeUIUtility.Utility().ResolveNativeDrawingFont(MonoItalicFontName);
            }
        }

        public string DrawingMonoBoldItalicFont
        {
            get
            {
                return NativeUIUtility.Utility().ResolveNativeDrawingFont(MonoBoldItalicFontName);
            }
        }

        public FontFamily RegularFont
        {
            get
            {
                // Returns a System.Windows.Media.FontFamily from ResolveNativeFont, looked up on
                // every read.
                return NativeUIUtility.Utility().ResolveNativeFont(RegularFontName);
            }
        }

        public FontFamily BoldFont
        {
            get
            {
                return NativeUIUtility.Utility().ResolveNativeFont(BoldFontName);
            }
        }

        public FontFamily MediumFont
        {
            get
            {
                return NativeUIUtility.Utility().ResolveNativeFont(MediumFontName);
            }
        }

        public FontFamily ItalicFont
        {
            get
            {
                return NativeUIUtility.Utility().ResolveNativeFont(ItalicFontName);
            }
        }

        public FontFamily BoldItalicFont
        {
            get
            {
                return NativeUIUtility.Utility().ResolveNativeFont(BoldItalicFontName);
            }
        }

        public FontFamily MediumItalicFont
        {
            get
            {
                return NativeUIUtility.Utility().ResolveNativeFont(MediumItalicFontName);
            }
        }

     
        public FontFamily MonoFont
        {
            get
            {
                return NativeUIUtility.Utility().ResolveNativeFont(MonoFontName);
            }
        }

        public FontFamily MonoBoldFont
        {
            get
            {
                return NativeUIUtility.Utility().ResolveNativeFont(MonoBoldFontName);
            }
        }

        public FontFamily MonoItalicFont
        {
            get
            {
                return NativeUIUtility.Utility().ResolveNativeFont(MonoItalicFontName);
            }
        }

        public FontFamily MonoBoldItalicFont
        {
            get
            {
                return NativeUIUtility.Utility().ResolveNativeFont(MonoBoldItalicFontName);
            }
        }

        /// <summary>
        /// Dialog sizes are virtual and densified on every read; the base values are
        /// device-independent before scaling.
        /// </summary>
        public virtual double VerySmallDialogWidth
        {
            get
            {
                return NativeUIUtility.Utility().Densify(300);
            }
        }

        public virtual double SmallDialogWidth
        {
            get
            {
                return NativeUIUtility.Utility().Densify(400);
            }
        }

        public virtual double MessageBoxWidth
        {
            get
            {
                return NativeUIUtility.Utility().Densify(440);
            }
        }

        public virtual double SmallDialogMinimumHeight
        {
            get
            {
                return NativeUIUtility.Utility().Densify(430);
            }
        }

        public virtual double MediumDialogHeight
        {
            get
            {
                return NativeUIUtility.Utility().Densify(579);
            }
        }

        public virtual double NarrowDialogWidth
        {
            get
            {
                return NativeUIUtility.Utility().Densify(500);
            }
        }

        public virtual double NarrowDialogHeight
        {
            get
            {
                return NativeUIUtility.Utility().Densify(750);
            }
        }

        public virtual double SmallMediumDialogWidth
        {
            get
            {
                return NativeUIUtility.Utility().Densify(650);
            }
        }

        public virtual double MediumDialogWidth
        {
            get
            {
                return NativeUIUtility.Utility().Densify(765);
            }
        }

        public virtual double MediumLargeDialogWidth
        {
            get
            {
                return NativeUIUtility.Utility().Densify(824);
            }
        }

        public virtual double LargeDialogWidth
        {
            get
            {
                return NativeUIUtility.Utility().Densify(980);
            }
        }

   

        public virtual double ExtraLargeDialogWidth
        {
            get
            {
                return NativeUIUtility.Utility().Densify(1200);
            }
        }

        /// <summary>
        /// Paddings are densified on every read. Several later members return them directly, such
        /// as DisplayAreaPadding (15), ToolbarButtonSpacing (10) and IndentSpacing (5), so
        /// overriding one of these changes those members too.
        /// </summary>
        public virtual double Padding40
        {
            get
            {
                return NativeUIUtility.Utility().Densify(40);
            }
        }

        public virtual double Padding30
        {
            get
            {
                return NativeUIUtility.Utility().Densify(30);
            }
        }

        public virtual double Padding25
        {
            get
            {
                return NativeUIUtility.Utility().Densify(25);
            }
        }

        public virtual double Padding20
        {
            get
            {
                return NativeUIUtility.Utility().Densify(20);
            }
        }

        public virtual double Padding16
        {
            get
            {
                return NativeUIUtility.Utility().Densify(16);
            }
        }

        public virtual double Padding15
        {
            get
            {
                return NativeUIUtility.Utility().Densify(15);
            }
        }

        public virtual double Padding10
        {
            get
            {
                return NativeUIUtility.Utility().Densify(10);
            }
        }

      

        public virtual double Padding5
        {
            get
            {
                return NativeUIUtility.Utility().Densify(5);
            }
        }

        public virtual double Padding3
        {
            get
            {
                return NativeUIUtility.Utility().Densify(3);
            }
        }

        public virtual double ScrollbarPadding
        {
            get
            {
                return NativeUIUtility.Utility().Densify(10);
            }
        }

        /// <summary>
        /// Maps a width to padding. Order matters: large and medium-large are tested first, because
        /// IsMediumArea is also true for medium-large widths. At a factor of 1, 900 gives 40, 700
        /// gives 40, 500 gives 20 and 300 gives 0.
        /// </summary>
        public double ResolvePadding(double w)
        {
            if (IsLargeArea(w) || IsMediumLargeArea(w))
            {
                return Padding40;
            }
            else if (IsMediumArea(w))
            {
                return Padding20;
            }
            return 0;
        }

        public double ResolveDisplayAreaPadding(double w)
        {
            // Ignores w and returns DisplayAreaPadding, the same value for every width.
            return DisplayAreaPadding;
        }

        

        public double DisplayAreaPadding
        {
            get
            {
                return Padding15;
            }
        }
        public double SideBarRowSpacing
        {
            get
            {
                // Uses BorderWidth1, an int that is at least 1.
                return BorderWidth1;
            }
        }
        
        public double OuterIslandPadding
        {
            get
            {
                return Padding15;
            }
        }

        public double InnerIslandPadding
        {
            get
            {
                return Padding5;
            }
        }

        public int IslandCornerRadius
        {
            get
            {
                // The modal radius, so it is 0 when corner radii are turned off.
                return ModalCornerRadius;
            }
        }

        public double Level1NavRightPadding
        {
            get
            {
                return Padding10;
            }
        }

        public double ResolvePaddingWithMinimum(double w)
        {
            // Raises the width-based padding to at least Padding10. At a factor of 1, a small
            // width (0 from ResolvePadding) gives 10, while a medium width keeps 20.
            return Math.Max(ResolvePadding(w), Padding10);
        }

        /// <summary>
        /// Large and medium-large widths use LargeHitSize (58 at a factor of 1) as padding; all
        /// others, small included, use Padding20.
        /// </summary>
        public double ResolvePaddingForModal(double w)
        {
            if (IsLargeArea(w) || IsMediumLargeArea(w))
            {
                return LargeHitSize;
            }
            return Padding20;
        }

        /// <summary>
        /// Same as ResolvePaddingForModal, except that small widths get 0 instead of Padding20.
        /// </summary>
        public double ResolvePaddingForModalGridContent(double w)
        {
            if (IsLargeArea(w) || IsMediumLargeArea(w))
            {
                return LargeHitSize;
            }
            else if (IsMediumArea(w))
            {
                return Padding20;
            }
            return 0;
        }

        public double IndentSpacing
        {
            get
            {
                // With 5, we can represent ~6 levels of outline indentation before it's too much
                return Padding5;
            }
        }

        public double ExtraLargeHitSize
        {
            get
            {
                return NativeUIUtility.Utility().Densify(80);
            }
        }

        public double LargerHitSize
        {
            get
            {
                return NativeUIUtility.Utility().Densify(64);
            }
        }

        public double LargeHitSize
        {
            get
            {
                return NativeUIUtility.Utility().Densify(58);
            }
        }

        public double MediumHitSize
        {
            get
            {
                return NativeUIUtility.Utility().Densify(50);
            }
        }

        public double Level1NavHitSize
        {
            get
            {
                return NativeUIUtility.Utility().Densify(40);
            }
        }

        public double Level3NavHitSize
        {
            get
            {
                // Same value as Level1NavHitSize, re-densified on each read.
                return Level1NavHitSize;
            }
        }

        /// <summary>
        /// This is the default hit size for most items in the app unless otherwise specified. This has
        /// been made uniform across tasks, projects, etc. so nothing is visually different.
        /// </summary>
        public double SmallHitSize
        {
            get
            {
                return NativeUIUtility.Utility().Densify(44);
            }
        }

        public double VerySmallHitSize
        {
            get
            {
                return NativeUIUtility.Utility().Densify(36);
            }
        }

        /// <summary>
        /// On a large screen, as last set by UpdateAppScreenSize, the toolbar is one row whatever
        /// was asked. Otherwise the height is rows times SmallHitSize: at a factor of 1, 3 rows
        /// give 44 on a large screen and 132 elsewhere.
        /// </summary>
        public double ToolbarHeightForRows(int rowCount)
        {
            if (!IsSmallScreen && IsLargeScreen)
            {
                rowCount = 1;
            }
          
            return rowCount * SmallHitSize;
        }

        public double ToolbarButtonSpacing
        {
            get
            {
                return Padding10;
            }
        }

        public double HeaderHeight
        {
            get
            {
                return NativeUIUtility.Utility().Densify(70);
            }
        }

        public double TabBarItemWidth
        {
            get
            {
                return NativeUIUtility.Utility().Densify(75);
            }
        }

        public double TabBarItemLabelThreshold
        {
            get
            {
                return NativeUIUtility.Utility().Densify(70);
            }
        }

        public double ButtonAreaSpacing
        {
            get
            {
                return Padding15;
            }
        }

        public double ButtonAreaCondensedSpacing
        {
            get
            {
                return Padding10;
            }
        }

        public double FixedButtonWidth
        {
            get
            {
                return NativeUIUtility.Utility().Densify(120);
            }
        }

        public double LargeCardHeight
        {
            get
            {
                return NativeUIUtility.Utility().Densify(84);
            }
        }

        /// <summary>
        /// One line gives the guide's AreaHeight, and two lines add one guide Size. Three or more
        /// use Size times lines times 1.3, truncated: a Size of 36 with 3 lines gives 140.4,
        /// returned as 140. Zero or negative line counts also reach that formula and give 0 or
        /// less.
        /// </summary>
        public double ButtonAreaHeightForNumberOfLines(int lines, string buttonGuide)
        {
            var guide = ResolveButtonGuide(buttonGuide);

            if (lines == 1)
            {
                return guide.AreaHeight;
            }
            else if (lines == 2)
            {
                return guide.AreaHeight + guide.Size;
            }
            return (int)(guide.Size * lines * 1.3);
        }


        public double MaxTooltipWidth
        {
            get
            {
                return NativeUIUtility.Utility().Densify(300);
            }
        }

        public double MaxTooltipHeight
        {
            get
            {
                return NativeUIUtility.Utility().Densify(200);
            }
        }

        public double TabBarSize
        {
            get
            {
                return LargeHitSize;
            }
        }


        public double SideBarSize
        {
            get
            {
                return NativeUIUtility.Utility().Densify(230);
            }
        }

        public double  Level1Width
        {
            get
            {
                return NativeUIUtility.Utility().Densify(280);
            }
        }

        /// <summary>
        /// Boundary for IsLargeArea: a width at or above this densified 765 counts as large. It
        /// shares the base value of MediumDialogWidth.
        /// </summary>
        public double WideScreenThreshold
        {
            get
            {
                return NativeUIUtility.Utility().Densify(765);
            }
        }

        public double NavigationOffsetDistance
        {
            get
            {
                return NativeUIUtility.Utility().Densify(50);
            }
        }

        public double NavBarHeight
        {
            get
            {
                return SmallHitSize;
            }
        }

        public double CardWidth
        {
            get
            {
                return NativeUIUtility.Utility().Densify(250);
            }
        }

        public double PinnedSideAreaSize
        {
            get
            {
                return NativeUIUtility.Utility().Densify(320);
            }
        }

        /// <summary>
        /// Density audit Methods
        /// </summary>

        private double _screenSize = 0;

        /// <summary>
        /// Stores the width read by IsLargeScreen, isMeidumScreen, IsSmallScreen, ScreenWidth,
        /// SupportsLevel1Inline and ToolbarHeightForRows. Until the first call the width is 0, so
        /// with a positive densify factor the screen counts as small and neither inline level is
        /// supported.
        /// </summary>
        public void UpdateAppScreenSize(double size)
        {
            _screenSize = size;
        }

        public bool IsLargeScreen
        {
            get
            {
                return IsLargeArea(_screenSize);
            }
        }

        public bool isMeidumScreen
        {
            get
            {
                return IsMediumArea(_screenSize);
            }
        }

        public bool IsSmallScreen
        {
            get
            {
                return IsSmallArea(_screenSize);
            }
        }

        public double ScreenWidth
        {
            get
            {
                return _screenSize;
            }
        }
        /// <summary>
        /// Small is any width that is neither medium nor large, that is, below the densified 450.
        /// </summary>
        public bool IsSmallArea(double w)
        {
            return !IsMediumArea(w) && !IsLargeArea(w);
        }



        /// <summary>
        /// Covers the range from 450 up to, but not including, WideScreenThreshold after
        /// densifying, so it includes medium-large widths. Callers that treat medium-large
        /// differently must test it first.
        /// </summary>
        public bool IsMediumArea(double w)
        {
            if (!IsLargeArea(w) && w >= NativeUIUtility.Utility().Densify(450))
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Covers 600 up to WideScreenThreshold after densifying, a subrange of medium.
        /// </summary>
        public bool IsMediumLargeArea(double w)
        {
            if (!IsLargeArea(w) && w >= NativeUIUtility.Utility().Densify(600))
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Inclusive: a width equal to WideScreenThreshold is large.
        /// </summary>
        public bool IsLargeArea(double w)
        {
            return w >= WideScreenThreshold;
        }

        // Native is still working on these apis
        public bool SupportsLevel1Inline
        {
            get
            {
                // Needs a screen of at least a densified 1180. That is stricter than
                // IsLargeScreen, which is all SupportsLevel3Inline requires.
                return _screenSize >= NativeUIUtility.Utility().Densify(1180);
            }
        }

        public bool SupportsLevel3Inline
        {
            get
            {
                return IsLargeScreen;
            }
        }

        public CPItemLayoutGuide PopupListSizingGuide
        {
            get
            {
                // Returns the medium item guide, building all item guides first if this is the
                // first request.
                return ResolveItemGuide(ItemGuideStyleMedium);
            }
        }

        public int BorderWidth1
        {
            get
            {
                // Clamps the densified value to at least 1 before truncating, so a thin border
                // never disappears: 0.75 gives 1 and 1.5 gives 1.
                var width = NativeUIUtility.Utility().Densify(1);
                if (width < 1)
                    width = 1;
                return (int)width;
            }
        }

        public int BorderWidth2
        {
            get
            {
                // A densified 2.5 gives 2, and a value such as 0.8 is raised to 1 before the cast.
                var width = NativeUIUtility.Utility().Densify(2);
                if (width < 1)
                    width = 1;
                return (int)width;
            }
        }
        /// <summary>
        /// Drops both layout guide dictionaries, so the next ResolveItemGuide or ResolveButtonGuide
        /// rebuilds them from the current densified sizes and fonts. The color cache, the palettes
        /// and the other lazily built sets are kept.
        /// </summary>
        public void ResetCacheValues()
        {
            _itemGuides = null;
            _buttonGuides = null;
        }
        /// <summary>
        /// Item layout guides by style name, all built together on the first lookup.
        /// </summary>
        private CPDictionary _itemGuides;

        private CPDictionary _buttonGuides;

        /// <summary>
        /// The small and medium item names equal the button names "small" and "medium". They do not
        /// collide, because items and buttons are stored in separate dictionaries.
        /// </summary>
        public static string ItemGuideStyleSmall = "small";
        public static string ItemGuideStyleMedium = "medium";
        public static string ItemGuideStyleLarge = "large";
        public static string ItemGuideStyleExtraLarge = "extralarge";

        /// <summary>
        /// Builds all four item guides on the first call and returns the one named by style. Each
        /// guide names a button guide style: extra large pairs with extra large buttons, large with
        /// medium, and medium and small with small. Each also takes a size from this theme:
        /// LargeCardHeight, MediumHitSize, SmallHitSize and VerySmallHitSize respectively. The
        /// medium and small entries pass three trailing sizes instead of four.
        /// </summary>
        public CPItemLayoutGuide ResolveItemGuide(string style)
        {
            if (_itemGuides == null)
            {
                _itemGuides = new CPDictionary();

                _itemGuides[ItemGuideStyleExtraLarge] = new CPItemLayoutGuide(_contextId, ItemGuideStyleExtraLarge, ButtonGuideStyleExtraLarge, LargeCardHeight, FontSizeBody,
                    Padding15, Padding10, NativeUIUtility.Utility().Densify(7), Padding3);
                _itemGuides[ItemGuideStyleLarge] = new CPItemLayoutGuide(_contextId, ItemGuideStyleLarge, ButtonGuideStyleMedium, MediumHitSize, FontSizeBody,
                    Padding15, Padding10, NativeUIUtility.Utility().Densify(7), Padding3);
                _itemGuides[ItemGuideStyleMedium] = new CPItemLayoutGuide(_contextId, ItemGuideStyleMedium, ButtonGuideStyleSmall, SmallHitSize, FontSizeBody,
                    Padding10, NativeUIUtility.Utility().Densify(8), NativeUIUtility.Utility().Densify(4));
                _itemGuides[ItemGuideStyleSmall] = new  CPItemLayoutGuide(_contextId, ItemGuideStyleSmall,ButtonGuideStyleSmall, VerySmallHitSize, FontSizeBody, Padding10,
                    NativeUIUtility.Utility().Densify(6), NativeUIUtility.Utility().Densify(4));
            }
            return (CPItemLayoutGuide)_itemGuides[style];
        }

        public static string ButtonGuideStyleExtraTinyMouseOnly = "extratinymouseonly";
        public static string ButtonGuideStyleTinyMouseOnly = "tinymouseonly";
        public static string ButtonGuideStyleTinyReadOnly = "tinyreadonly";
        public static string ButtonGuideStyleSmall = "small";
        public static string ButtonGuideStyleMedium = "medium";
        public static string ButtonGuideStyleMediumLarge = "mediumLarge";
        public static string ButtonGuideStyleLarge = "large";
        public static string ButtonGuideStyleExtraLarge = "extralarge";

        /// <summary>
        /// Builds the eight button guides on the first call, passing the theme itself to each, then
        /// returns the one for style. The values stay fixed until ResetCacheValues.
        /// </summary>
        public CPButtonLayoutGuide ResolveButtonGuide(string style)
        {
            if (_buttonGuides == null)
            {
                _buttonGuides = new CPDictionary();

                _buttonGuides[ButtonGuideStyleExtraLarge] = new CPButtonLayoutGuide(this, ButtonGuideStyleExtraLarge, LargeCardHeight, LargerHitSize, Padding30, FontSizeH3, Padding25, Padding20);
                _buttonGuides[ButtonGuideStyleLarge] = new CPButtonLayoutGuide(this, ButtonGuideStyleLarge, SmallHitSize, LargeIconSize, Padding30, FontSizeH3, Padding25, Padding20);
                _buttonGuides[ButtonGuideStyleMediumLarge] = new CPButtonLayoutGuide(this, ButtonGuideStyleMediumLarge, LargeHitSize, MediumIconSize, Padding20, FontSizeBody, Padding25, IndicatorIconSize);
                _buttonGuides[ButtonGuideStyleMedium] = new CPButtonLayoutGuide(this, ButtonGuideStyleMedium, SmallHitSize, MediumIconSize, Padding20, FontSizeBody, Padding25, IndicatorIconSize);
                // The small guide's height is a literal densified 36, equal to VerySmallHitSize at
                // any factor but not read from it.
                _buttonGuides[ButtonGuideStyleSmall] = new CPButtonLayoutGuide(this, ButtonGuideStyleSmall, NativeUIUtility.Utility().Densify(36), SmallIconSize, IndicatorIconSize, FontSizeSecondary, Padding20, IndicatorIconSize);
                _buttonGuides[ButtonGuideStyleTinyMouseOnly] = new CPButtonLayoutGuide(this, ButtonGuideStyleTinyMouseOnly, Padding20, TinyIconSize, Padding20, FontSizeSecondary, Padding20, IndicatorIconSize);
                _buttonGuides[ButtonGuideStyleTinyReadOnly] = new CPButtonLayoutGuide(this, ButtonGuideStyleTinyReadOnly, NativeUIUtility.Utility().Densify(24), TinyIconSize, Padding20, FontSizeSecondary, Padding20, IndicatorIconSize);
                _buttonGuides[ButtonGuideStyleExtraTinyMouseOnly] = new CPButtonLayoutGuide(this, ButtonGuideStyleExtraTinyMouseOnly, Padding16, Padding16, IndicatorIconSize, FontSizeSecondary, Padding16, ExtraTinyIconSize);
            }
            return (CPButtonLayoutGuide)_buttonGuides[style];
        }

        public double MinTagSize
        {
            get
            {
                return NativeUIUtility.Utility().Densify(60);
            }
        }

        public double LargeIconSize
        {
            get
            {
                return NativeUIUtility.Utility().Densify(38);
            }
        }

        public double MediumIconSize
        {
            get
            {
                return NativeUIUtility.Utility().Densify(28);
            }
        }

        public double SmallIconSize
        {
            get
            {
                return NativeUIUtility.Utility().Densify(24);
            }
        }

        public double TinyIconSize
        {
            get
            {
                return NativeUIUtility.Utility().Densify(20);
            }
        }

        public double IndicatorIconSize
        {
            get
            {
                return NativeUIUtility.Utility().Densify(16);
            }
        }

        public double BadgeSize
        {
            get
            {
                return NativeUIUtility.Utility().Densify(14);
            }
        }

        public double AdornerSize
        {
            get
            {
                return NativeUIUtility.Utility().Densify(18);
            }
        }

        public double AdornerOffset
        {
            get
            {
                return NativeUIUtility.Utility().Densify(3);
            }
        }

        public double AdornerIconSize
        {
            get
            {
                return NativeUIUtility.Utility().Densify(16);
            }
        }

        public double ExtraTinyIconSize
        {
            get
            {
                return NativeUIUtility.Utility().Densify(12);
            }
        }

        /// <summary>
        /// Uses the main background to pick the shadow. ApplyAppToolBarShadow and ApplyCardShadow
        /// both delegate here.
        /// </summary>
        public  void ApplyLevel1Shadow(CPView view)
        {
            ApplyLevel1ShadowForBackgroundColor(view, MainBackgroundColor);
        }

        /// <summary>
        /// Offset 1 and blur 3 in either case. Only the opacity depends on the background:
        /// ShadowOpacityOverDark when ColorUtility.IsDarkColor reports dark, and ShadowOpacity
        /// otherwise.
        /// </summary>
        public void ApplyLevel1ShadowForBackgroundColor(CPView view, CPThemeColor color)
        {
            if (ColorUtility.IsDarkColor(color.Color))
            {
                AddShadowToView(view, 1, 3, ShadowOpacityOverDark);
                return;
            }
            AddShadowToView(view, 1, 3);
        }

        /// <summary>
        /// Level 2, container and popover shadows share offset 2 and blur 6, while level 3 and
        /// modal dialog shadows share offset 4 and blur 12.
        /// </summary>
        public void ApplyLevel2Shadow(CPView view)
        {
            AddShadowToView(view, 2, 6);
        }

        public void ApplyLevel3Shadow(CPView view)
        {
            AddShadowToView(view, 4, 12);
        }

        /// <summary>
        /// The default 0.2 becomes alpha 51 in AddShadowToView.
        /// </summary>
        protected virtual double ShadowOpacityOverDark
        {
            get
            {
                return 0.2;
            }
        }

        public  void ApplyAppToolBarShadow(CPView view)
        {
            ApplyLevel1Shadow(view);
        }

        private  void AddShadowToView(CPView view, int y, int blur)
        {
            AddShadowToView(view, y, blur, ShadowOpacity);
        }

        /// <summary>
        /// Builds black with the opacity converted to a 0–255 alpha by truncation: 0.2 gives 51 and
        /// 0.15 gives 38. Only the vertical offset and the blur are passed to AddShadow.
        /// </summary>
        private  void AddShadowToView(CPView view, int y, int blur, double opacity)
        {
            view.AddShadow(ColorUtility.CreateColor((int)(255 * opacity), 0, 0, 0), y, blur);
        }

        public  void ApplyContainerShadow(CPView view)
        {
            AddShadowToView(view, 2, 6);
        }

        public void ApplyProgressShadowToView(CPView view)
        {
            AddShadowToView(view, 2, 4);
        }

        public  void ApplyPopoverShadow(CPView view)
        {
            AddShadowToView(view, 2, 6);
        }


        public  void ApplyModalDialogShadowToView(CPView view)
        {
            AddShadowToView(view, 4, 12);
        }

        public void ApplyButtonAreaShadow(CPView view)
        {
            ApplyButtonAreaShadow(view, 1.0);
        }

        /// <summary>
        /// Zero vertical offset, with blur 10 times scale truncated: a scale of 1.0 gives 10, 1.25
        /// gives 12 and 0.5 gives 5.
        /// </summary>
        public void ApplyButtonAreaShadow(CPView view, double scale)
        {
            AddShadowToView(view, 0, (int)(10 * scale));
        }

        public  void ApplyCardShadow(CPView view)
        {
            ApplyLevel1Shadow(view);
        }

        public string NavButtonStyleGuideSize
        {
            get
            {
                return ButtonGuideStyleMedium;
            }
        }

        /// <summary>
        /// Creates a new standard-style button on every call, sized by NavButtonStyleGuideSize (the
        /// medium button guide). It sets the text and icon and attaches the action as the click
        /// handler.
        /// </summary>
        public CPIconLabelButton CreateNavBarButton(string title, PathIcon icon, PointExecutionBlock action)
        {
            CPIconLabelButton button = new CPIconLabelButton(ContextId, NavButtonStyleGuideSize, CPIconButtonStyle.Standard);
            button.SetText(title);
            button.SetIcon(icon);

            button.AddClickHandler(action);
            return button;
        }

        /// <summary>
        /// Uses the same medium guide but the accent style, with no icon.
        /// </summary>
        public CPIconLabelButton CreateConfirmButton(string title, PointExecutionBlock action)
        {
            CPIconLabelButton button = new CPIconLabelButton(ContextId, ButtonGuideStyleMedium, CPIconButtonStyle.Accent);
            button.SetText(title);
            button.AddClickHandler(action);
            return button;
        }

        /// <summary>
        /// An opacity of exactly 1 returns baseColor itself, not a copy. Otherwise the alpha is
        /// opacity times 255, truncated (0.5 gives 127), applied to the base color. The result is
        /// cached under a key built from the opacity text and the color's hex string, so equal
        /// inputs return the same object.
        /// </summary>
        public CPThemeColor CreateThemeColor(CPThemeColor baseColor, double opacity)
        {
            if (opacity == 1)
                return baseColor;

            int color = ColorUtility.ApplyAlphaToColor((int)(opacity * 255), baseColor.Color);
            // Because the opacity is part of the key, the same base color at two opacities gets
            // two separate entries. opacity.ToString() uses the current culture's formatting.
            var key = "CustomColor" + opacity.ToString() + NativeColorUtility.ConvertColorIntToRGBHexString(color);

            return ResolveColor(key, color);
        }

        /// <summary>
        /// Holds one brush per size class, each created on first request and then shared with every
        /// later caller.
        /// </summary>
        private CPLinearGradientBrush _revealGradient;
        private CPLinearGradientBrush _smallRevealGradient;
        /// <summary>
        /// Picks a brush by the width's size class. All small widths share one brush and all medium
        /// or large widths share the other, so the width matters only through IsSmallArea.
        /// </summary>
        public CPLinearGradientBrush RevealGradientBrush(double w)
        {
            if (IsSmallArea(w))
            {
                if (_smallRevealGradient == null)
                    _smallRevealGradient = CreateRevealGradient(true);

                return _smallRevealGradient;
            } else
            {
                if (_revealGradient == null)
                    _revealGradient = CreateRevealGradient(false);

                return _revealGradient;
            }
        }

        /// <summary>
        /// Builds a horizontal gradient from (0,0) to (100,0) between two fixed colors. The stops
        /// are 0 and then 60 for the small brush or 40 for the other.
        /// </summary>
        CPLinearGradientBrush CreateRevealGradient(bool isSmall)
        {
            var gradientLayer = new CPLinearGradientBrush();
            gradientLayer.Start = new NativePoint(0,0);
            gradientLayer.End = new NativePoint(100, 0);

            var colors = new CPList();
            colors = new CPList();
            colors.Add(ColorUtility.CreateColor(255, 251, 179, 101));
            colors.Add(ColorUtility.CreateColor(255, 236, 65, 122));

            gradientLayer.Colors = colors;

            var stops = new CPList();
            stops.Add(0.0f);

            if (isSmall)
            {
                stops.Add(60.0f);
            }
            else
            {
                stops.Add(40.0f);
            }
            gradientLayer.Stops = stops;

            return gradientLayer;
        }

        public virtual CPThemeColor RevealBrandingPrimaryColor
        {
            get
            {
                // For now this color will be hard-coded.

                return ResolveColor("revealbpc", ColorUtility.CreateColor(255, 237, 74, 153));
            }
        }

        /// <summary>
        /// Creates a color from the Theme' foreground color with the given alpha value.
        /// </summary>
        /// <param name="alpha">Transparent value to apply.</param>
        /// <returns>A new ThemeColor with the given opacity.</returns>
        public CPThemeColor GetForegroundColorWithAlpha(double alpha) 
        {
            // Not cached: each call creates a new color from ForegroundColor's packed value and
            // the given alpha.
            return new CPThemeColor(alpha, ForegroundColor.Color);
        }

        /// <summary>
        /// AutoScroll and AutoExpand attributes
        /// </summary>
        public double AutoScrollTimerDuration
        {
            get
            {
                return 0.01;
            }
        }

        public double AutoExpandTimerDuration
        {
            get
            {
                return 0.5;
            }
        }

        public double AutoScrollHitThreshold
        {
            get
            {
                return LargeHitSize;
            }
        }

        public int AutScrollStepSize
        {
            get
            {
                // Densified 20, truncated to an int.
                return (int)NativeUIUtility.Utility().Densify(20);
            }
        }


        /// <summary>
        /// Styles the modal navigation bar with the toolbar set and its interactive set, so modal
        /// bars follow ToolbarOverrideColor or the fallbacks in the same way the toolbar does.
        /// </summary>
        public virtual void StyleNavigationBarForModal(CPNavigationViewController nav)
        {
            nav.StyleNavigationBar(ToolbarColorSet, ToolbarInteractiveColorSet);
        }
    }
}
