using Infragistics;
using Infragistics.Reveal.Engine;
using System.Collections.Generic;
using System.Windows.Media;

namespace Reveal.Sdk
{
    /// <summary>
    /// Theme values start from a built-in dashboard theme and a light or dark font theme; a clone
    /// shares no lists with its source.
    /// </summary>
    public class RevealTheme
    {
        private static DashboardTheme _mountainTheme;
        private static DashboardTheme _oceanTheme;

        /// <summary>
        /// Both built-in base themes are loaded once per process from the single SDK context.
        /// </summary>
        static RevealTheme()
        {
            var contextId = SdkUtility.SingleSdkContextId;
            _mountainTheme = DashboardThemeManager.Manager(contextId).GetTheme(DashboardThemeManager.BuiltInThemeId1); // load MountainTheme
            _oceanTheme = DashboardThemeManager.Manager(contextId).GetTheme(DashboardThemeManager.BuiltInThemeId2);
        }

        private string _contextId;

        public string ContextId
        {
            get { return _contextId; }
        }

        internal bool IsDarkBased
        {
            get;
            private set;
        }

        internal bool IsOceanBased
        {
            get;
            private set;
        }


        /// <summary>
        /// Colors come from the Ocean or Mountain base; fonts and background and accent colors come
        /// from the light or dark theme, so the two choices are independent.
        /// </summary>
        private void SetUpInitialTheme(bool isDark = false, bool isOcean = false)
        {
            DashboardTheme baseTheme = isOcean ? _oceanTheme : _mountainTheme;
            ChartColors = CopyColors(baseTheme.ChartColors);
            BackgroundColors = CopyColors(baseTheme.BackgroundColors);
            
            ConditionalFormatting = new RVConditionalFormatting();  
            ConditionalFormatting.NONEColor = Infragistics.ColorUtility.ConvertToNative((int)baseTheme.CFNoneColor);
            ConditionalFormatting.LOWColor = Infragistics.ColorUtility.ConvertToNative((int)baseTheme.CFLowColor);
            ConditionalFormatting.MIDColor = Infragistics.ColorUtility.ConvertToNative((int)baseTheme.CFMidColor);
            ConditionalFormatting.HIColor = Infragistics.ColorUtility.ConvertToNative((int)baseTheme.CFHiColor);
            HighlightColor = Infragistics.ColorUtility.ConvertToNative(baseTheme.HighlightColor);

            VisualizationMargin = baseTheme.WidgetMargin;
            // ContextId must already be set, which every constructor does before calling this
            // method.
            CPTheme baseTheme2 = isDark ? ThemeManager.ResolveThemeFromName(ContextId,ThemeManager.DarkTheme) : ThemeManager.ResolveThemeFromName(ContextId,ThemeManager.LightTheme);
            RegularFont = baseTheme2.RegularFont;
            MediumFont = baseTheme2.MediumFont;
            BoldFont = baseTheme2.BoldFont;
            FontColor = baseTheme2.ForegroundColor.Native;
            AccentColor = ((CPThemeColor)baseTheme2.AccentColor).Native;

            DashboardBackgroundColor = baseTheme2.MainBackgroundColor.Native;
            VisualizationBackgroundColor = baseTheme2.ItemBackgroundColor.Native;

            // These flags record which bases were used, because they cannot be worked out from the
            // colors once those are edited.
            IsDarkBased = isDark;
            IsOceanBased = isOcean;
        }


        /// <summary>
        /// A null array gives an empty list instead of null.
        /// </summary>
        private static List<Color> CopyColors(int[] intColors)
        {
            var colors = new List<Color>();

            if (intColors != null)
            {
                for(int i = 0; i < intColors.Length; i++)
                {
                    colors.Add(Infragistics.ColorUtility.ConvertToNative(intColors[i]));
                }
            }

            return colors;
        }

        /// <summary>
        /// Gets the list of colors used for charts.
        /// </summary>
        public List<Color> ChartColors { get; private set; } = new List<Color>();

        /// <summary>
        /// Gets the list of colors for the kpi, box, and html colored dashboard backgrounds.
        /// </summary>
        public List<Color> BackgroundColors { get; private set; } = new List<Color>();

        public RVConditionalFormatting ConditionalFormatting { get; private set; } = new RVConditionalFormatting();

        public bool UseRoundedCorners { get; set; } = true;
        /// <summary>
        /// Copy constructor: the color lists and the conditional formatting object are rebuilt so
        /// that editing the copy leaves the source unchanged.
        /// </summary>
        public RevealTheme(RevealTheme other)
        {
            _contextId = other._contextId;
            ChartColors     = new List<Color>(other.ChartColors);
            BackgroundColors= new List<Color>(other.BackgroundColors);
            // Only the four band colors are copied; other members of RVConditionalFormatting keep
            // their default values.
            ConditionalFormatting   = new RVConditionalFormatting { HIColor = other.ConditionalFormatting.HIColor, LOWColor = other.ConditionalFormatting.LOWColor, MIDColor = other.ConditionalFormatting.MIDColor, NONEColor = other.ConditionalFormatting.NONEColor} ;
            HighlightColor  = other.HighlightColor;
            VisualizationMargin = other.VisualizationMargin;
            RegularFont = other.RegularFont;
            MediumFont = other.MediumFont;
            BoldFont = other.BoldFont;
            FontColor = other.FontColor;
            AccentColor = other.AccentColor;
            DashboardBackgroundColor = other.DashboardBackgroundColor;
            VisualizationBackgroundColor = other.VisualizationBackgroundColor;
            UseRoundedCorners = other.UseRoundedCorners;

            IsDarkBased = other.IsDarkBased;
            IsOceanBased = other.IsOceanBased;
        }

        /// <summary>
        /// Public construction always uses the Mountain base; Ocean is reached only through the
        /// internal constructor.
        /// </summary>
        public RevealTheme(bool isDark = false)
        {
            _contextId = SdkUtility.SingleSdkContextId;
            SetUpInitialTheme(isDark, false);
        }

        internal RevealTheme(bool isDark, bool isOcean)
        {
            _contextId = SdkUtility.SingleSdkContextId;
            SetUpInitialTheme(isDark, isOcean);
        }

        /// <summary>
        /// Clones the current theme.
        /// </summary>
        /// <returns>Returns a new instance of RevealTheme based on the base.</returns>
        public RevealTheme Clone()
        {
            RevealTheme newTheme = new RevealTheme(this);

            return newTheme;
        }

        /// <summary>
        /// Determines the color for selected bars, circles, map locations, and other selected visualizations.
        /// </summary>
        public Color HighlightColor { get; set; }

        /// <summary>
        /// Gets or sets the font to use for main items.
        /// </summary>
        public FontFamily RegularFont { get; set; }

        /// <summary>
        /// Gets or sets the font to use for subheadings etc.
        /// </summary>
        public FontFamily MediumFont { get; set; }

        /// <summary>
        /// Gets or sets the font to use for headings etc.
        /// </summary>
        public FontFamily BoldFont { get; set; }

        /// <summary>
        /// Gets or sets the foreground color. This is the main font color as well as lines, reference lines, etc.
        /// </summary>
        public Color FontColor { get; set; }

        /// <summary>
        /// Gets or sets the background color of the overall dashboard 
        /// </summary>
        public Color DashboardBackgroundColor { get; set; }

        /// <summary>
        /// Gets or sets the background color of the visualizations.
        /// </summary>
        public Color VisualizationBackgroundColor { get; set; }

        /// <summary>
        /// Gets or sets the margins used around visualizations in pixels.
        /// </summary>
        public int VisualizationMargin { get; set; }

        /// <summary>
        /// Gets or sets the accent color.
        /// </summary>
        public Color AccentColor { get; set; }
    }

    public class MountainLightTheme : RevealTheme
    {
        public MountainLightTheme() : base(false, false)
        {
        }
    }

    public class MountainDarkTheme : RevealTheme
    {
        public MountainDarkTheme() : base(true, false)
        {
        }
    }

    public class OceanLightTheme : RevealTheme
    {
        public OceanLightTheme() : base(false, true)
        {
        }
    }

    public class OceanDarkTheme : RevealTheme
    {
        public OceanDarkTheme() : base(true, true)
        {
        }
    }

}
