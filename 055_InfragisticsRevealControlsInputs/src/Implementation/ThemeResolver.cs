/*
 * Supplies styling values for a control by BaseControlTheme, either by choosing between two
 * literal values or by reading a keyed entry from a table of Theme objects. The static two-value
 * Resolve methods return the denaliLight argument only for Denali_Light, and the materialLight
 * argument for every other theme. The static overloads that take a resolver forward to its
 * instance Get methods, which call GetValue and cast the stored object. GetValue uses the default
 * theme's table when the requested theme has no entry.
 */
using Infragistics.Reveal.Controls.Theming.Implementation;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Media;

namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
    /// <summary>
    /// A helper class to provide theme functionality for controls.
    /// </summary>
    internal class ThemeResolver
    {
        #region Members

        /// <summary>
        /// Used when _themes has no entry for the requested theme; it must itself be a key of
        /// _themes, or those lookups throw KeyNotFoundException.
        /// </summary>
        private BaseControlTheme _defaultTheme;
        /// <summary>
        /// Stays null after the parameterless constructor, so the lookup methods need an instance
        /// built with the two-argument constructor.
        /// </summary>
        private Dictionary<BaseControlTheme, Theme> _themes;

        #endregion Members

        #region Methods

        /// <summary>
        /// Example: for Denali_Light this returns denaliLight; for any other BaseControlTheme value
        /// it returns materialLight. The five methods below follow the same rule.
        /// </summary>
        internal static Brush ResolveBrush(BaseControlTheme theme, Brush materialLight, Brush denaliLight)
        {
            return theme == BaseControlTheme.Denali_Light ?
                        denaliLight :
                        materialLight;
        }
        internal static int ResolveInt(BaseControlTheme theme, int materialLight, int denaliLight)
        {
            return theme == BaseControlTheme.Denali_Light ?
                        denaliLight :
                        materialLight;
        }
        internal static double ResolveDouble(BaseControlTheme theme, double materialLight, double denaliLight)
        {
            return theme == BaseControlTheme.Denali_Light ?
                        denaliLight :
                        materialLight;
        }
        /// <summary>
        /// CornerRadius and Thickness are structs, so the chosen argument comes back as a copy.
        /// </summary>
        internal static CornerRadius ResolveCornerRadius(BaseControlTheme theme, CornerRadius materialLight, CornerRadius denaliLight)
        {
            return theme == BaseControlTheme.Denali_Light ?
                        denaliLight :
                        materialLight;
        }
        internal static Thickness ResolveThickness(BaseControlTheme theme, Thickness materialLight, Thickness denaliLight)
        {
            return theme == BaseControlTheme.Denali_Light ?
                        denaliLight :
                        materialLight;
        }
        internal static ElevationMode ResolveElevationMode(BaseControlTheme theme, ElevationMode materialLight, ElevationMode denaliLight)
        {
            return theme == BaseControlTheme.Denali_Light ?
                        denaliLight :
                        materialLight;
        }
        /// <summary>
        /// Builds a Theme without sub-themes, so its SubThemes is null and any subTheme lookup
        /// against it throws NullReferenceException.
        /// </summary>
        internal static Theme GenerateTheme(Dictionary<string, object> values)
        {
            return new Theme(values);
        }

        /// <summary>
        /// These static overloads take the resolver explicitly and forward to its instance methods,
        /// with the same fallback and casting rules.
        /// </summary>
        internal static Brush ResolveBrush(BaseControlTheme theme, ThemeResolver resolver, string key)
        {
            return resolver.GetBrushValue(theme, key);
        }

        internal static Brush ResolveBrush(BaseControlTheme theme, ThemeResolver resolver, object subTheme, string key)
        {
            return resolver.GetBrushValue(theme, subTheme, key);
        }

        internal static int ResolveInt(BaseControlTheme theme, ThemeResolver resolver, string key)
        {
            return resolver.GetIntValue(theme, key);
        }

        internal static int ResolveInt(BaseControlTheme theme, ThemeResolver resolver, object subTheme, string key)
        {
            return resolver.GetIntValue(theme, subTheme, key);
        }

        internal static double ResolveDouble(BaseControlTheme theme, ThemeResolver resolver, string key)
        {
            return resolver.GetDoubleValue(theme, key);
        }

        internal static double ResolveDouble(BaseControlTheme theme, ThemeResolver resolver, object subTheme, string key)
        {
            return resolver.GetDoubleValue(theme, subTheme, key);
        }

        internal static string ResolveString(BaseControlTheme theme, ThemeResolver resolver, string key)
        {
            return resolver.GetStringValue(theme, key);
        }

        internal static string ResolveString(BaseControlTheme theme, ThemeResolver resolver, object subTheme, string key)
        {
            return resolver.GetStringValue(theme, subTheme, key);
        }

        internal static ElevationMode ResolveElevationMode(BaseControlTheme theme, ThemeResolver resolver, string key)
        {
            return resolver.GetElevationMode(theme, key);
        }

        internal static ElevationMode ResolveElevationMode(BaseControlTheme theme, ThemeResolver resolver, object subTheme, string key)
        {
            return resolver.GetElevationMode(theme, subTheme, key);
        }

        internal static CornerRadius ResolveCornerRadius(BaseControlTheme theme, ThemeResolver resolver, string key)
        {
            return resolver.GetCornerRadius(theme, key);
        }

        internal static CornerRadius ResolveCornerRadius(BaseControlTheme theme, ThemeResolver resolver, object subTheme, string key)
        {
            return resolver.GetCornerRadius(theme, subTheme, key);
        }
        internal static Thickness ResolveThickness(BaseControlTheme theme, ThemeResolver resolver, string key)
        {
            return resolver.GetThickness(theme, key);
        }

        internal static Thickness ResolveThickness(BaseControlTheme theme, ThemeResolver resolver, object subTheme, string key)
        {
            return resolver.GetThickness(theme, subTheme, key);
        }

        #endregion Methods

        #region Constructors

        public ThemeResolver() { }

        /// <summary>
        /// Stores the dictionary reference rather than a copy, so later changes to that table are
        /// seen by this resolver.
        /// </summary>
        public ThemeResolver(Dictionary<BaseControlTheme, Theme> themes, BaseControlTheme defaultTheme)
        {
            _themes = themes;
            _defaultTheme = defaultTheme;
        }

        #endregion Constructors

        #region Public Methods

        /// <summary>
        /// The fallback works per theme, not per key. If the requested theme exists but lacks the
        /// key, the indexer throws instead of trying the default theme. Example: with only the
        /// default theme D in the table, GetValue(Denali_Light, k) returns D[k].
        /// </summary>
        public object GetValue(BaseControlTheme theme, string key)
        {
            return _themes.ContainsKey(theme) ?
                    _themes[theme][key] :
                    _themes[_defaultTheme][key];
        }

        /// <summary>
        /// Again only the theme falls back. The chosen theme's SubThemes must be non-null and must
        /// contain subTheme, or the lookup throws.
        /// </summary>
        public object GetValue(BaseControlTheme theme, object subTheme, string key)
        {
            return _themes.ContainsKey(theme) ?
                    _themes[theme].SubThemes[subTheme][key] :
                    _themes[_defaultTheme].SubThemes[subTheme][key];
        }

        /// <summary>
        /// A reference cast, so a stored null comes back as null, while a stored value of another
        /// type throws InvalidCastException.
        /// </summary>
        public Brush GetBrushValue(BaseControlTheme theme, string key)
        {
            return ((Brush)GetValue(theme, key));
        }

        public Brush GetBrushValue(BaseControlTheme theme, object subTheme, string key)
        {
            return ((Brush)GetValue(theme, subTheme, key));
        }

        /// <summary>
        /// Unboxes, so the stored object must be a boxed int; a null or a boxed double throws
        /// instead of converting.
        /// </summary>
        public int GetIntValue(BaseControlTheme theme, string key)
        {
            return (int)GetValue(theme, key);
        }

        public int GetIntValue(BaseControlTheme theme, object subTheme, string key)
        {
            return (int)GetValue(theme, subTheme, key);
        }

        /// <summary>
        /// Same unboxing rule: a value stored as int 4 throws here instead of widening, so it has
        /// to be stored as 4.0.
        /// </summary>
        public double GetDoubleValue(BaseControlTheme theme, string key)
        {
            return (double)GetValue(theme, key);
        }

        public double GetDoubleValue(BaseControlTheme theme, object subTheme, string key)
        {
            return (double)GetValue(theme, subTheme, key);
        }

        /// <summary>
        /// A reference cast, so a stored null returns null rather than throwing.
        /// </summary>
        public string GetStringValue(BaseControlTheme theme, string key)
        {
            return (string)GetValue(theme, key);
        }

        public string GetStringValue(BaseControlTheme theme, object subTheme, string key)
        {
            return (string)GetValue(theme, subTheme, key);
        }

        public ElevationMode GetElevationMode(BaseControlTheme theme, string key)
        {
            return (ElevationMode)GetValue(theme, key);
        }

        public ElevationMode GetElevationMode(BaseControlTheme theme, object subTheme, string key)
        {
            return (ElevationMode)GetValue(theme, subTheme, key);
        }

        /// <summary>
        /// Unboxed as a copy, so changing the returned struct leaves the stored theme value
        /// unchanged.
        /// </summary>
        public CornerRadius GetCornerRadius(BaseControlTheme theme, string key)
        {
            return (CornerRadius)GetValue(theme, key);
        }
        public CornerRadius GetCornerRadius(BaseControlTheme theme, object subTheme, string key)
        {
            return (CornerRadius)GetValue(theme, subTheme, key);
        }

        public Thickness GetThickness(BaseControlTheme theme, string key)
        {
            return (Thickness)GetValue(theme, key);
        }

        public Thickness GetThickness(BaseControlTheme theme, object subTheme, string key)
        {
            return (Thickness)GetValue(theme, subTheme, key);
        }

        #endregion Public Methods
    }
}
