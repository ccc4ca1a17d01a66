/*
 * Wraps a theme's JSON settings and exposes them as packed color ints, sizes and a display name.
 * Each value is read through the base class's key lookups, and a missing key falls back to a fixed
 * value, to the ThemeManager theme for this ContextId, or to a blend of other theme colors. The
 * chart and background color lists are parsed from hex strings on first read and cached. Reading
 * ChartColors also sets the dark-color flag, so HasMostlyDarkColors only reports correctly once
 * ChartColors has been read. GetBrushAtIndex cycles through the cached chart colors, lightening or
 * darkening the color a step each time the index wraps past the end of the list.
 */
using System;

using Object = System.Object;
using String = System.String;
using Array = System.Array;
using Exception = System.Exception;
using IntPtr = System.IntPtr;
using Int32 = System.Int32;
using Int64 = System.Int64;
using Single = System.Single;
using Double = System.Double;
using Boolean = System.Boolean;
using NotSupportedException = System.NotSupportedException;

using NativeUIUtility = Infragistics.Controls.Charts.Util.UIUtility;
namespace Infragistics
{
    public class DashboardTheme : BackingStoreObjectBase
    {
        /// <summary>
        /// Fractions used as the alpha when ForegroundColor is blended over WidgetBackgroundColor
        /// in the derived row and side bar colors below.
        /// </summary>
        public static double OPACITY_5 = 0.05;
        public static double OPACITY_10 = 0.1;
        public static double OPACITY_20 = 0.2;
        public static double OPACITY_40 = 0.4;
        public static double OPACITY_60 = 0.6;
        public static double OPACITY_80 = 0.8;
        public static double OPACITY_90 = 0.9;
        
        /// <summary>
        /// The JSON object and context id go straight to the base class, which supplies the
        /// ContainsKey and Resolve lookups and the ContextId used for the ThemeManager fallbacks.
        /// </summary>
        public DashboardTheme(String contextId, CPJSONObject json) :
            base(contextId, json)
        {
        }

        public String ThemeId
        {
            get
            {
                return ResolveStringForKey("Id");
            }
        }

        public String ThemeName
        {
            get
            {
                // Without a "Name" key, the ThemeId itself is passed through localization to give
                // a display name.
                if (ContainsKey("Name"))
                {
                    return ResolveStringForKey("Name");
                }
                else
                {
                    return NativeEMLocalizeUtil.Localize(ThemeId);
                }
            }
        }

        /// <summary>
        /// Both arrays stay null until their getters first run, and nothing here clears them. Later
        /// reads return the same parsed array without looking at the JSON again.
        /// </summary>
        private int[] _chartColors;
        private int[] _backgroundColors;
        /// <summary>
        /// Stays false until the ChartColors getter has parsed the list.
        /// </summary>
        private bool _hasMostlyDarkColors;        

        

        public int[] ChartColors 
        {
            get
            {
                if (_chartColors == null)
                {
                    // Each list entry is cast to String before hex conversion, so a non-string
                    // entry throws an InvalidCastException.
                    CPList list = ResolveListForKey("ChartColors");
                    int n = list.Count;
                    int numDarkColors = 0;

                    _chartColors = new int[n];

                    for (int i = 0; i < n; i++)
                    {
                        _chartColors[i] = ColorUtility.ConvertHexStringToColorInt((String)list[i]);

                        if (ColorUtility.IsDarkColor(_chartColors[i]))
                        {
                            numDarkColors++;
                        }
                    }

                    // Integer division makes this a strict majority. For example, 5 colors need 3
                    // dark ones, and 4 colors also need 3, so a 2 to 2 tie counts as not mostly
                    // dark. An empty list gives false.
                    _hasMostlyDarkColors = (numDarkColors > (n / 2));
                }


                return _chartColors;
            }
        }

        public int[] BackgroundColors
        {
            get
            {
                if (_backgroundColors == null)
                {
                    // Parsed the same way as ChartColors, but no dark-color count is taken.
                    CPList list = ResolveListForKey("BackgroundColors");
                    int n = list.Count;

                    _backgroundColors = new int[n];

                    for (int i = 0; i < n; i++)
                    {
                        _backgroundColors[i] = ColorUtility.ConvertHexStringToColorInt((String)list[i]);
                    }

                }

                return _backgroundColors;
            }
        }

        /// <summary>
        /// Returns only the cached flag and does not trigger parsing, so it reads false if
        /// ChartColors has not been accessed yet.
        /// </summary>
        public bool HasMostlyDarkColors
        {
            get
            {
                return _hasMostlyDarkColors;
            }
        }



        public int CFLowColor
        {
            get
            {
                // Unlike the cached lists, the three CF colors are parsed again from their hex
                // strings on every read and have no fallback branch.
                return ColorUtility.ConvertHexStringToColorInt(ResolveStringForKey("CFLowColor"));
            }
        }


        public int CFMidColor
        {
            get
            {
                return ColorUtility.ConvertHexStringToColorInt(ResolveStringForKey("CFMidColor"));
            }
        }

        public int CFHiColor
        {
            get
            {
                return ColorUtility.ConvertHexStringToColorInt(ResolveStringForKey("CFHiColor"));
            }
        }

        public int CFNoneColor
        {
            get
            {
                // If the key is missing, a color is built directly instead of being looked up.
                if (ContainsKey("CFNoneColor"))
                { 
                    return ColorUtility.ConvertHexStringToColorInt(ResolveStringForKey("CFNoneColor"));
                }
                else
                {
                    return ColorUtility.CreateColor(0, 255, 255, 255); // white
                }
            }
        }

        public int HighlightColor
        {
            get
            {
                if (ContainsKey("HighlightColor"))
                {
                    return ColorUtility.ConvertHexStringToColorInt(ResolveStringForKey("HighlightColor"));
                }
                else
                {
                    return ColorUtility.CreateColor(172, 255, 196, 0);
                }
            }
        }

        /// <summary>
        /// Recomputed on each call, so it follows whatever density factor Densify applies at that
        /// moment.
        /// </summary>
        public double CFIconSize()
        {
            return NativeUIUtility.Utility().Densify(11.0);
        }

        public int NeutralColor
        {
            get
            {
                if (ContainsKey("NeutralColor"))
                {
                    return ColorUtility.ConvertHexStringToColorInt(ResolveStringForKey("NeutralColor"));
                }
                else
                {
                    return ColorUtility.CreateColor(1, 0, 0, 0); // basically no color
                }
            }
        }

        public int DashboardBackgroundColor
        {
            get
            {
                if (ContainsKey("DashboardBackgroundColor"))
                {
                    return ColorUtility.ConvertHexStringToColorInt(ResolveStringForKey("DashboardBackgroundColor"));
                }
                else
                {
                    // The fallback is read from the context's ThemeManager theme on every access,
                    // so it tracks that theme rather than a stored value.
                    return ThemeManager.Theme(ContextId).MainBackgroundColor.Color;
                }
            }
        }

        public int WidgetBackgroundColor
        {
            get
            {
                if (ContainsKey("WidgetBackgroundColor"))
                {
                    return ColorUtility.ConvertHexStringToColorInt(ResolveStringForKey("WidgetBackgroundColor"));
                }
                else
                {
                    return ThemeManager.Theme(ContextId).ItemBackgroundColor.Color;
                }
            }
        }

        public int ForegroundColor
        {
            get
            {
                if (ContainsKey("ForegroundColor"))
                {
                    return ColorUtility.ConvertHexStringToColorInt(ResolveStringForKey("ForegroundColor"));
                }
                else
                {
                    return ThemeManager.Theme(ContextId).ForegroundColor.Color;
                }
            }
        }

        public int GridAltRowColor
        {
            get
            {
                if (ContainsKey("GridAltRowColor"))
                {
                    return ColorUtility.ConvertHexStringToColorInt(ResolveStringForKey("GridAltRowColor"));
                }
                else
                {
                    // With no explicit value, the color is ForegroundColor laid over
                    // WidgetBackgroundColor at 5 percent. Either of those may itself be a
                    // ThemeManager fallback. The side bar uses 40 percent and the single row
                    // background 10 percent in the same way.
                    return ColorUtility.CalcluateColorOverColorWithAlpha(ForegroundColor, WidgetBackgroundColor, OPACITY_5);
                }
            }
        }

        public int SingleRowSideBarColor
        {
            get
            {
                if (ContainsKey("SingleRowSideBarColor"))
                {
                    return ColorUtility.ConvertHexStringToColorInt(ResolveStringForKey("SingleRowSideBarColor"));
                }
                else
                {
                    return ColorUtility.CalcluateColorOverColorWithAlpha(ForegroundColor, WidgetBackgroundColor, OPACITY_40);
                }
            }
        }

        public int SingleRowBackgroundColor
        {
            get
            {
                if (ContainsKey("SingleRowBackgroundColor"))
                {
                    return ColorUtility.ConvertHexStringToColorInt(ResolveStringForKey("SingleRowBackgroundColor"));
                }
                else
                {
                    return ColorUtility.CalcluateColorOverColorWithAlpha(ForegroundColor, WidgetBackgroundColor, OPACITY_10);
                }
            }
        }

        public int ForecastColorAlt
        {
            get
            {
                // Both forecast colors come from HighlightColor through TransitionAlpha, with 0.35
                // for the alternate color and 0.15 for the main one. They change whenever
                // HighlightColor does.
                return ColorUtility.TransitionAlpha(HighlightColor, 0.35);
            }
        }

        public int ForecastColorMain
        {
            get
            {
                return ColorUtility.TransitionAlpha(HighlightColor, 0.15);
            }
        }


        public int ValueFontSizeL
        {
            get
            {
                if (ContainsKey("ValueFontSizeL"))
                {
                    return ResolveIntegerForKey("ValueFontSizeL");
                }
                else
                {
                    // These font size defaults and the shadow size default are returned as they
                    // are, without Densify, unlike the margin and corner radius.
                    return 142;
                }
            }
        }

        public int ValueFontSizeS
        {
            get
            {
                if (ContainsKey("ValueFontSizeS"))
                {
                    return ResolveIntegerForKey("ValueFontSizeS");
                }
                else
                {
                    return 24;
                }
            }
        }

        public int WidgetPadding
        {
            get
            {
                if (ContainsKey("WidgetPadding"))
                {
                    return ResolveIntegerForKey("WidgetPadding");
                }
                else
                {
                    // The cast to int drops any fractional part of the theme's Padding20.
                    return (int)ThemeManager.Theme(ContextId).Padding20;
                }
            }
        }

        public int WidgetShadowSize
        {
            get
            {
                if (ContainsKey("WidgetShadowSize"))
                {
                    return ResolveIntegerForKey("WidgetShadowSize");
                }
                else
                {
                    return 2;
                }
            }
        }

        public int WidgetMargin
        {
            get
            {
                if (ContainsKey("WidgetMargin"))
                {
                    // Both the JSON value and the default of 2 go through Densify and are then
                    // truncated to int. The corner radius below follows the same pattern with a
                    // default of 6.
                    return (int)NativeUIUtility.Utility().Densify(ResolveIntegerForKey("WidgetMargin"));
                }
                else
                {
                    return (int)NativeUIUtility.Utility().Densify(2);
                }
            }
        }

        public int WidgetCornerRadius
        {
            get
            {
                if (ContainsKey("WidgetCornerRadius"))
                {
                    return (int)NativeUIUtility.Utility().Densify(ResolveIntegerForKey("WidgetCornerRadius"));
                }
                else
                {
                    return (int)NativeUIUtility.Utility().Densify(6);
                }
            }
        }


        /// <summary>
        /// Converts a packed color int to a System.Windows.Media.Color for WPF drawing.
        /// </summary>
        public System.Windows.Media.Color ResolveNativeColor(int color)
        {
            return ColorUtility.ConvertToNative(color);
        }

        public int ResolveNativeSize(int size)
        {
            // Scales a size by the density factor and truncates the result to int.
            return (int)NativeUIUtility.Utility().Densify(size);
        }

        // centralize the color logic so that the side bar on the data grid and the highlight lookup can share the same logic
        public System.Windows.Media.Color GetBrushAtIndex(int index, int offset, double percentChange)
        {
            // Reading ChartColors parses and caches the list if needed, which also sets the
            // dark-color flag.
            int[] chartColors = ChartColors;
            int count = chartColors.Length;

            if (offset < 0)
            {
                // A negative offset is clamped to 0, but index is not clamped, so a negative index
                // makes the array access below throw.
                offset = 0;
            }

            // normalize the offset
            while (count > 0 && offset >= count)
            {
                // This repeated subtraction acts as offset modulo count. For example, with 6
                // colors an offset of 14 becomes 8 and then 2. The count > 0 guard stops the loop
                // from running forever on an empty list.
                offset -= count;
            }

            double opacity = 1;

            // if we don't have enough colors we need to start changing the opacity
            int equivalentIndex = offset + index;
            // Every full pass past the end of the list costs one step of percentChange. For
            // example, with 6 colors, offset 2, index 15 and percentChange 0.2, the equivalent
            // index goes 17 to 11 to 5, and opacity ends at 0.6.
            while (count > 0 && equivalentIndex >= count)
            {
                opacity -= percentChange;
                equivalentIndex -= count;
            }

            // If the list is empty, both loops are skipped and this access throws an
            // IndexOutOfRangeException.
            int mainColor = chartColors[equivalentIndex];

            // Indexes that land on the list without wrapping keep their chart color unchanged.
            if (opacity < 1)
            {
                // Need this piece of code here to take care of the instance in which the color in the list is the boundary color that will never get picked.                
                // For many themes the background / neutral color is found at the end of the chart's color list, and if there are many measures but no dimensions,
                // then the 1st measure ends up being assigned the background color
                if (opacity < 0.05f)
                {
                    opacity = 0.05f;
                }

                // Continuing the example above, an opacity of 0.6 passes 0.4 to
                // LightenOrDarkenColor. Because of the 0.05 floor, the change never exceeds 0.95.
                double percentageChangeFromMainColor = 1 - opacity;

                int thePickedColor = ColorUtility.LightenOrDarkenColor(mainColor, percentageChangeFromMainColor);

                mainColor = thePickedColor;
            }

            // The chosen packed color goes through ResolveNativeColor, so callers receive a WPF
            // color rather than an int.
            return ResolveNativeColor(mainColor);
        }
    }
}
