/*
 * Two theme classes, light and dark, take caller-supplied colors, font names and a corner-radius
 * flag and override the base theme's members with them. A color or font value left null falls back
 * to the base theme's value on every read. The corner-radius flag is used as given, with no
 * fallback. ApplyThemeSettings picks one of the two by its dark-based flag.
 */
using System.Windows;
using System.Windows.Controls;
using Infragistics;

namespace Reveal.Sdk
{
    /// <summary>
    /// Light-based variant. Its only state is the constructor's values, which nothing in the class
    /// changes afterwards.
    /// </summary>
    public class CPLightThemeSdk : CPThemeLight
    {
        CPThemeColorSet _accentColor;
        CPThemeColor _mainBackgroundColor;
        CPThemeColor _itemBackgroundColor;
        CPThemeColor _foregroundColor;
        CPThemeColor _mainSecondaryBackgroundColor;
        string _regularFontName;
        string _mediumFontName;
        string _boldFontName;
        /// <summary>
        /// A plain bool with no null state, so SupportsCornerRadius returns exactly the value
        /// passed in.
        /// </summary>
        bool _supportCornerRadius;

        /// <summary>
        /// contextId goes to the base constructor; all other arguments are stored as given, nulls
        /// included.
        /// </summary>
        public CPLightThemeSdk(string contextId, bool supportCornerRadius, CPThemeColorSet accentColor, CPThemeColor mainBackgroundColor, CPThemeColor mainSecondaryBackgroundColor, CPThemeColor itemBackgroundColor, CPThemeColor foregroundColor, string regularFontName, string mediumFontName, string boldFontName) : base(contextId)
        {
            _accentColor = accentColor;
            _mainBackgroundColor = mainBackgroundColor;
            _mainSecondaryBackgroundColor = mainSecondaryBackgroundColor;
            _itemBackgroundColor = itemBackgroundColor;
            _foregroundColor = foregroundColor;
            _regularFontName = regularFontName;
            _mediumFontName = mediumFontName;
            _boldFontName = boldFontName;
            _supportCornerRadius = supportCornerRadius;
        }

        public override bool SupportsCornerRadius => _supportCornerRadius;

        /// <summary>
        /// The null check runs on each read, so base.AccentColor is consulted every time when no
        /// accent was supplied. Example: a null accentColor gives the light theme's default accent,
        /// while a non-null set is returned unchanged.
        /// </summary>
        public override CPThemeColorSet AccentColor => _accentColor == null ? base.AccentColor : _accentColor;

        public override CPThemeColor MainBackgroundColor => _mainBackgroundColor == null ? base.MainBackgroundColor : _mainBackgroundColor;

        public override CPThemeColor MainSecondaryBackgroundColor => _mainSecondaryBackgroundColor == null ? base.MainSecondaryBackgroundColor : _mainSecondaryBackgroundColor;

        public override CPThemeColor ItemBackgroundColor => _itemBackgroundColor == null ? base.ItemBackgroundColor : _itemBackgroundColor;
       
        public override CPThemeColor ForegroundColor => _foregroundColor == null ? base.ForegroundColor : _foregroundColor;

        /// <summary>
        /// Font names fall back one by one, so supplying only a bold font keeps the base regular
        /// and medium fonts.
        /// </summary>
        public override string RegularFontName => _regularFontName == null ? base.RegularFontName : _regularFontName;

        public override string MediumFontName => _mediumFontName == null ? base.MediumFontName : _mediumFontName;

        public override string BoldFontName => _boldFontName == null ? base.BoldFontName : _boldFontName;
    }

    /// <summary>
    /// Dark-based twin of CPLightThemeSdk with the same fields and fallback rules. Only the base
    /// class differs, so null values resolve to the dark theme's defaults.
    /// </summary>
    public class CPDarkThemeSdk : CPThemeDark
    {
        CPThemeColorSet _accentColor;
        CPThemeColor _mainBackgroundColor;
        CPThemeColor _itemBackgroundColor;
        CPThemeColor _foregroundColor;
        CPThemeColor _mainSecondaryBackgroundColor;
        string _regularFontName;
        string _mediumFontName;
        string _boldFontName;
        bool _supportCornerRadius;

        /// <summary>
        /// Stores the arguments as given, nulls included; contextId goes to CPThemeDark.
        /// </summary>
        public CPDarkThemeSdk(string contextId, bool supportCornerRadius, CPThemeColorSet accentColor, CPThemeColor mainBackgroundColor, CPThemeColor mainSecondaryBackgroundColor, CPThemeColor itemBackgroundColor, CPThemeColor foregroundColor, string regularFontName, string mediumFontName, string boldFontName) : base(contextId)
        {
            _accentColor = accentColor;
            _mainBackgroundColor = mainBackgroundColor;
            _mainSecondaryBackgroundColor = mainSecondaryBackgroundColor;
            _itemBackgroundColor = itemBackgroundColor;
            _foregroundColor = foregroundColor;
            _regularFontName = regularFontName;
            _mediumFontName = mediumFontName;
            _boldFontName = boldFontName;
            _supportCornerRadius = supportCornerRadius;
        }

        public override bool SupportsCornerRadius => _supportCornerRadius;

        /// <summary>
        /// A null accent falls back to the dark base theme's accent on each read.
        /// </summary>
        public override CPThemeColorSet AccentColor => _accentColor == null ? base.AccentColor : _accentColor;

        public override CPThemeColor MainBackgroundColor => _mainBackgroundColor == null ? base.MainBackgroundColor : _mainBackgroundColor;

        public override CPThemeColor MainSecondaryBackgroundColor => _mainSecondaryBackgroundColor == null ? base.MainSecondaryBackgroundColor : _mainSecondaryBackgroundColor;

        public override CPThemeColor ItemBackgroundColor => _itemBackgroundColor == null ? base.ItemBackgroundColor : _itemBackgroundColor;

        public override CPThemeColor ForegroundColor => _foregroundColor == null ? base.ForegroundColor : _foregroundColor;

        /// <summary>
        /// A null font name resolves to the dark base theme's font of the same weight.
        /// </summary>
        public override string RegularFontName => _regularFontName == null ? base.RegularFontName : _regularFontName;

        public override string MediumFontName => _mediumFontName == null ? base.MediumFontName : _mediumFontName;

        public override string BoldFontName => _boldFontName == null ? base.BoldFontName : _boldFontName;
    }
}
