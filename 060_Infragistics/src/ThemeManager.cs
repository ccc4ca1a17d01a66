/*
 * Keeps, for each context, the active theme object, cached dark and light theme instances,
 * marketing override colors, theme-change listeners and a zoom level. ApplyTheme normalizes a name
 * to "dark" or "light" and hands it to SetTheme. SetTheme skips the change when nothing differs,
 * and otherwise resolves the theme object, pushes the override colors into it, resets its caches
 * and notifies listeners. Zoom is held both in a static value and in each context; a zoom change
 * forces a theme rebuild in every context whose own level differs.
 */
using System.Windows;

namespace Infragistics
{
    public class ThemeManager
    {
        /// <summary>
        /// Theme names are compared with Equals against these strings, so ApplyTheme lowercases
        /// input before comparing.
        /// </summary>
        public static string DarkTheme = "dark";
        public static string LightTheme = "light";

        public const string ContextManagerKey = "ThemeManager";

        CPTheme _darkTheme;
        CPTheme _lightTheme;

        CPTheme _theme;

        string _contextId;

        CPDictionary _listeners;

        /// <summary>
        /// The per-context value is compared to detect a change, while the static _zoomLevel is
        /// shared by every context.
        /// </summary>
        double _localZoomLevel;

        static double _zoomLevel;

        CPThemeColorSet _toolbarColor;
        CPThemeColorSet _level2Color;
        CPThemeColorSet _level3Color;
        CPThemeColorSet _appThemeColor;
        CPThemeColorSet _appBrandingThemeColor;

        public static ThemeManager Manager(string contextId)
        { return (ThemeManager)CPContextManager.ResolveManager(contextId, ContextManagerKey); }

        /// <summary>
        /// Every context starts in the light theme; all override colors are still null at this
        /// point.
        /// </summary>
        public ThemeManager(string contextId)
        {
            _contextId = contextId;
            _theme = new CPThemeLight(contextId);
            EnsureThemeHasMarketingColors();
        }

        public string ContextId
        { get { return _contextId; } }

        /// <summary>
        /// The current theme is re-resolved by name so that replacing the active theme object takes
        /// effect at once. A null argument leads GetThemeForName to create a default instance when
        /// that name is next needed.
        /// </summary>
        public void SetThemes(CPTheme dark, CPTheme light)
        {
            _darkTheme = dark;
            _lightTheme = light;

            if (_theme != null)
            {
                _theme = GetThemeForName(_theme.Name);
                EnsureThemeHasMarketingColors();
                NotifyThemeChanged(ContextId);
            }
        }

        public static CPTheme Theme(string contextId)
        { return Manager(contextId)._theme; }

        public static double ZoomLevel()
        {
            // Zero means not loaded yet. A stored zero, like a missing value, falls back to 1.0.
            if (_zoomLevel == 0)
            {
                _zoomLevel = CPLongTermMemoryStorageUtility.Utility(CPContextManager.UniversalContext).GetDouble("zoom");
                if (_zoomLevel == 0)
                {
                    _zoomLevel = 1.0;
                }
            }
            return _zoomLevel;
        }

        public static void UpdateZoomLevel(double value)
        {
            _zoomLevel = value;
            CPLongTermMemoryStorageUtility.Utility(CPContextManager.UniversalContext).SaveDouble("zoom", value);
            CPList ids = CPContextManager.GetAllContextIds();
            for (int x = 0; x < ids.Count; x++)
            {
                UpdateZoomLevelForContext((string)ids[x], value);
            }
        }

        public static void UpdateZoomLevelForContext(string contextId, double zoomLevel)
        {
            ThemeManager m = Manager(contextId);
            // Only a context whose own level differs is rebuilt; a forced SetTheme reapplies the
            // override colors, resets caches and notifies listeners.
            if (m._localZoomLevel != zoomLevel)
            {
                m._localZoomLevel = zoomLevel;
                _zoomLevel = zoomLevel;
                m.SetTheme(m._theme.Name, true);
            }
        }

        public void SetThemeObject(CPTheme theme, bool force)
        {
            // The early exit requires the same name and the same toolbar, level 2 and level 3
            // override objects. The app and branding colors are not compared.
            if (!force && _theme != null && _theme.Name.Equals(theme.Name) &&
                _theme.ToolbarOverrideColor == _toolbarColor &&
                _theme.Level2OverrideColor == _level2Color &&
                _theme.Level3OverrideColor == _level3Color)
            {
                // Already set
                return;
            }

            _theme = theme;
            EnsureThemeHasMarketingColors();
            NotifyThemeChanged(ContextId);
        }

        public void SetMarktingColors(CPThemeColorSet brandingColor, CPThemeColorSet toolbarColor, CPThemeColorSet level2Color, CPThemeColorSet level3Color)
        {
            _appBrandingThemeColor = brandingColor;
            _toolbarColor = toolbarColor;
            _level2Color = level2Color;
            _level3Color = level3Color;
            // The app theme color is the toolbar color itself.
            _appThemeColor = toolbarColor;

            EnsureThemeHasMarketingColors();
            NotifyThemeChanged(ContextId);
        }

        /// <summary>
        /// Only the active theme receives the overrides. The other cached theme gets them when it
        /// becomes active, because every path that switches themes calls this again.
        /// </summary>
        void EnsureThemeHasMarketingColors()
        {
            if (_theme != null)
            {
                _theme.ToolbarOverrideColor = _toolbarColor;
                _theme.Level2OverrideColor = _level2Color;
                _theme.Level3OverrideColor = _level3Color;
                _theme.AppThemeColor = _appThemeColor;
                _theme.AppBrandingThemeColor = _appBrandingThemeColor;
                // Caches are reset after all overrides are assigned, so derived values are
                // recomputed from the new colors.
                _theme.ResetCacheValues();
            }
        }

        void SetTheme(string themeName, bool force)
        {
            if (!force && _theme != null && _theme.Name.Equals(themeName) &&
                _theme.ToolbarOverrideColor == _toolbarColor &&
                _theme.Level2OverrideColor == _level2Color &&
                _theme.Level3OverrideColor == _level3Color)
            {
                // Already set
                return;
            }

            _theme = GetThemeForName(themeName);
            EnsureThemeHasMarketingColors();
            NotifyThemeChanged(ContextId);
        }

        public static void NotifyThemeChanged(string contextId)
        {
            // The icon cache is reset before listeners run, so they redraw with fresh icons.
            UIPathIcons.Icons().Reset();
            Manager(contextId).NotifyListeners();
        }

        void NotifyListeners()
        {
            if (_listeners != null)
            {
                CPList keys = NativeDictionaryUtility.GetKeys(_listeners);
                for (int x = 0; x < keys.Count; x++)
                {
                    string key = (string)keys[x];
                    var action = (ExecutionBlock) _listeners[key];
                    // Listeners run synchronously, one after another, in the order of the returned
                    // keys.
                    action();
                }
            }
        }

        public static void RegisterListener(string contextId, string key, ExecutionBlock action)
        {
            Manager(contextId).AddListener(key, action);
        }

        void AddListener(string key, ExecutionBlock action)
        {
            if (_listeners == null)
            {
                _listeners = new CPDictionary();
            }
            // Registering again under an existing key replaces the earlier action.
            _listeners[key] = action;
        }

        public static void UnregisterListener(string contextId, string key)
        {
            Manager(contextId).RemoveListener(key);
        }

        void RemoveListener(string key)
        {
            if (_listeners != null && NativeDictionaryUtility.ContainsKey(_listeners, key))
            {
                NativeDictionaryUtility.RemoveValue(_listeners, key);
            }
        }

        public static void ApplyTheme(string contextId, string themeName, bool force)
        {
            // Null or empty names become light. Names are lowercased, so "Dark" becomes "dark",
            // and any other name falls back to light.
            if (themeName == null || themeName.Length == 0) { themeName = LightTheme; }
            themeName = themeName.ToLower();
            if (!themeName.Equals(DarkTheme) && !themeName.Equals(LightTheme))
            {
                themeName = LightTheme;
            }
            Manager(contextId).SetTheme(themeName, force);
        }

        public static CPList GetAllThemeNames()
        {
            CPList res = new CPList();
            res.Add(LightTheme);
            res.Add(DarkTheme);
            return res;
        }

        public static CPTheme ResolveThemeFromName(string contextId, string themeName)
        { return Manager(contextId).GetThemeForName(themeName); }

        /// <summary>
        /// Only the exact string "dark" selects the dark theme, and every other name yields light.
        /// Each theme instance is created on first request and reused after that.
        /// </summary>
        private CPTheme GetThemeForName(string themeName)
        {
            if (themeName.Equals(DarkTheme))
            {
                if (_darkTheme == null)
                {
                    _darkTheme = new CPThemeDark(ContextId);
                }
                return _darkTheme;
            }
            else
            {
                if (_lightTheme == null)
                {
                    _lightTheme = new CPThemeLight(ContextId);
                }
                return _lightTheme;
            }
        }

    }
}
