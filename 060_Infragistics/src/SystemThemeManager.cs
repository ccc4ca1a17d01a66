/*
 * Decides, for each context, whether the app theme follows the operating system theme or a stored
 * theme name. Register combines platform support with the caller's flag. When auto theme applies,
 * the native manager reports the system theme through a callback that applies it; otherwise the
 * current theme is forced again. Updates from the user file switch between these two modes. All
 * theme changes pass through SetTheme, which a theme lock can block and which applies the theme on
 * the main thread.
 */
using System;

namespace Infragistics
{
    public class SystemThemeManager : IContextualManager
    {
        NativeSystemThemeManager _systemThemeManager;

        bool _usesAutoTheme;
        bool _supportsAutoTheme;

        string _systemTheme;

        public const string ContextManagerKey = "SystemThemeManager";

        string _contextId;
        public static SystemThemeManager Manager(string contextId)
        { return (SystemThemeManager)CPContextManager.ResolveManager(contextId, ContextManagerKey); }

        public string ContextId
        { get { return _contextId; } }

        bool _themeSettingLock;

        public SystemThemeManager(string contextId)
        {
            _contextId = contextId;
            if (_systemThemeManager == null)
            {
                _systemThemeManager = new NativeSystemThemeManager();
            }
        }

        public static bool SupportsAutoTheme(string contextId)
        {
            return Manager(contextId)._supportsAutoTheme;
        }

        public static void RegisterAutoTheme(string contextId, bool supportsAutoTheme, bool usesAutoTheme)
        {
            Manager(contextId).Register(supportsAutoTheme, usesAutoTheme);
        }

        void Register(bool supportsAutoTheme, bool usesAutoTheme)
        {
            _usesAutoTheme = usesAutoTheme;
            // Auto theme is supported only when both the platform and the caller allow it.
            _supportsAutoTheme = _systemThemeManager.SupportsSystemTheme() && supportsAutoTheme;
            if (_supportsAutoTheme && usesAutoTheme)
            {
                // The reported system theme is applied with force, so it takes effect even if the
                // name is unchanged.
                _systemThemeManager.ResolveSystemTheme((string theme) => {
                    SetTheme(theme, true);
                });
            }
            else
            {
                // Without auto theme, the current theme name is forced again, which rebuilds the
                // theme and notifies its listeners.
                SetTheme(ThemeManager.Theme(ContextId).Name, true);
            }
        }

        void UpdateRegistration(bool startListening)
        {
            _usesAutoTheme = startListening;
            if (startListening)
            {
                // Registration happens lazily, once, before listening starts.
                if (!_systemThemeManager.IsRegistered)
                {
                    Register(true, true);
                }
                _systemThemeManager.StartListening();
            }
            else
            {
                _systemThemeManager.StopListening();
            }
        }

        public static void ToggleAutoTheme(string contextId, bool usesAutoTheme)
        {
            Manager(contextId).UpdateRegistration(usesAutoTheme);
        }

        public static void UpdatedUserFileReceived(string contextId, bool usesAutoTheme, string theme, bool firstLoad)
        {
            Manager(contextId).UserFileUpdated(usesAutoTheme, theme, firstLoad);
        }

        void UserFileUpdated(bool usesAutoTheme, string theme, bool firstLoad)
        {
            if (usesAutoTheme && _supportsAutoTheme)
            {
                // SET TO AUTO IF NOT ALREADY SET
                if (_usesAutoTheme != usesAutoTheme || firstLoad)
                {
                    UpdateRegistration(true);
                }
                else
                {
                    // ALREADY SET TO AUTO SO CHANGE THEME IF SET
                    if (_systemTheme != null)
                    {
                        ThemeManager.ApplyTheme(ContextId, _systemTheme, false);
                    }
                }
            }
            else
            {
                UpdateRegistration(false);
                // firstLoad doubles as the force flag, so the stored theme is reapplied on first
                // load even if the name matches.
                SetTheme(theme, firstLoad);
            }
        }

        void SetTheme(string theme, bool force)
        {
            // Nothing happens while the lock is on or the name is null. An unchanged name is
            // applied only when forced.
            if (!_themeSettingLock && theme != null && (!theme.Equals(ThemeManager.Theme(ContextId).Name) || force))
            {
                // Applying a theme updates listeners, so the work is dispatched to the main thread
                // whatever thread the callback came from.
                NativeThreadUtility.ExecuteOnMainThread(new ExecutionBlock(() => {
                    ThemeManager.ApplyTheme(ContextId, theme, force);
                }));
            }
        }

        /// <summary>
        /// Only stops listening; the stored flags remain as they were.
        /// </summary>
        public void ContextReset()
        {
            if (_systemThemeManager != null)
            {
                _systemThemeManager.StopListening();
            }
        }

        public void ContextRemoved()
        {
            ContextReset();
        }

        public void SetThemeLock()
        {
            _themeSettingLock = true;
        }

        public void ClearThemeLock()
        {
            _themeSettingLock = false;
        }

        public bool IsThemeLockOn()
        {
            return _themeSettingLock;
        }
    }
}
