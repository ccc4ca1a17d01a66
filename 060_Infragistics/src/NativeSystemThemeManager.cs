/*
 * Reports the Windows light or dark app theme to a callback and follows later changes.
 * ResolveSystemTheme stores the callback. StartListening starts a WMI watcher on the current
 * user's AppsUseLightTheme registry value and reports the current theme straight away. Each change
 * event re-reads the registry and sends ThemeManager.LightTheme or DarkTheme to the callback. When
 * neither theme value exists, nothing is reported. StopListening releases the watcher so that
 * StartListening can create a new one.
 */
using System;
using System.Dynamic;
using System.Globalization;
using System.Security.Principal;
using System.Management;
using Microsoft.Win32;
using System.Windows;

namespace Infragistics
{
    #region Infragistics.NativeSystemThemeManager

    public class NativeSystemThemeManager
    {
        #region Fields

        private const string RegistryKeyPath = @"Software\Microsoft\Windows\CurrentVersion\Themes\Personalize";
        private const string RegistryAppsUseLightTheme = "AppsUseLightTheme";
        private const string RegistrySystemUseLightTheme = "SystemUseLightTheme";

        private StringBlock _themeChangedBlock;
        private ManagementEventWatcher _eventWatcher;

        #endregion

        #region Members

        /// <summary>
        /// True once ResolveSystemTheme has stored a non-null callback.
        /// </summary>
        public bool IsRegistered
        {
            get { return _themeChangedBlock != null; }
        }

        public void ResolveSystemTheme(StringBlock themeChangedBlock)
        {
            _themeChangedBlock = themeChangedBlock;
        }

        #region Methods

        #region Theme Changed Listener

        /// <summary>
        /// Starts listening on Windows theme changed.
        /// </summary>
        public void StartListening()
        {
            var currentUser = WindowsIdentity.GetCurrent();
            // WMI registry events watch HKEY_USERS under the user's SID rather than
            // HKEY_CURRENT_USER. Backslashes in the key path are doubled because the path sits
            // inside a quoted WQL string.
            var query = string.Format(CultureInfo.InvariantCulture,
                           @"SELECT * FROM RegistryValueChangeEvent WHERE Hive = 'HKEY_USERS' "
                         + @"AND KeyPath = '{0}\\{1}' AND ValueName = '{2}'",
                           currentUser.User.Value, RegistryKeyPath.Replace(@"\", @"\\"), RegistryAppsUseLightTheme);
            try
            {
                // A watcher is created only once, so calling this method again only re-reports the
                // current theme.
                if (_eventWatcher == null)
                {
                    _eventWatcher = new ManagementEventWatcher(query);
                    _eventWatcher.EventArrived += StartDetectingSystemTheme;
                    _eventWatcher.Start();
                }

                EventsDetected();

            }
            catch (Exception)
            {
                // Any failure while setting up the watcher or reading the theme is reported as a
                // null theme. This path needs the callback to have been set through
                // ResolveSystemTheme.
                _themeChangedBlock.Invoke(null);
            }
        }

        /// <summary>
        /// Stops listening on Windows theme changed.
        /// </summary>
        public void StopListening()
        {
            if (_eventWatcher != null)
            {
                // The handler is detached before Stop and Dispose, and the field is cleared, so a
                // later StartListening builds a fresh watcher.
                _eventWatcher.EventArrived -= StartDetectingSystemTheme;
                _eventWatcher.Stop();
                _eventWatcher.Dispose();
                _eventWatcher = null;
            }
        }

        /// <summary>
        /// Append operation in case of event arrived. 
        /// </summary>
        /// <param name="sender">The object that sended the change.</param>
        /// <param name="args">The arguments detected for the change.</param>
        private void StartDetectingSystemTheme(object sender, EventArrivedEventArgs args)
        {
            // ManagementEventWatcher raises EventArrived on a background thread, so the theme
            // callback can run off the UI thread.
            EventsDetected();
        }

        /// <summary>
        /// Calls the theme that is changed - the new Windows theme.
        /// </summary>
        public void EventsDetected()
        {
            using (var key = Registry.CurrentUser.OpenSubKey(RegistryKeyPath))
            {
                // A return value of -1 means neither theme value exists, and in that case no theme
                // is reported.
                if (SupportsSystemTheme())
                {
                    // Any positive value selects the light theme. A value of 0 selects the dark
                    // theme.
                    if (ResolveRegistryValueForKey(key) > 0)
                    {
                        UpdateTheme(ThemeManager.LightTheme);
                    }
                    else
                    {
                        UpdateTheme(ThemeManager.DarkTheme);
                    }
                }
            }
        }
        #endregion

        #region System Theme Valiation

        public bool SupportsSystemTheme()
        {
            using (var key = Registry.CurrentUser.OpenSubKey(RegistryKeyPath))
            {
                return (int)ResolveRegistryValueForKey(key) >= 0;
            }
        }

        /// <summary>
        /// Resolves the value (AppsUseLightTheme) of Light theme based on the
        /// existing key if valid.
        /// </summary>
        /// <param name="key">The key used for resolving the light theme value.</param>
        public int ResolveRegistryValueForKey(RegistryKey key)
        {
            var registryValue = key?.GetValue(RegistryAppsUseLightTheme);

            if (registryValue == null)
            {
                registryValue = key?.GetValue(RegistrySystemUseLightTheme);
                if (registryValue == null)
                {
                    return -1;
                }
            }

            return (int)registryValue;
        }

        #endregion Theme

        /// <summary>
        /// Changes are dropped while no callback is registered.
        /// </summary>
        private void UpdateTheme(string systemTheme)
        {
            if (_themeChangedBlock != null)
            {
                _themeChangedBlock.Invoke(systemTheme);
            }
        }

        #endregion

        #endregion
    }

    #endregion
}
