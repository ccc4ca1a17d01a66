using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using Infragistics.Reveal.Collections;
using Infragistics.Reveal.Windows;

namespace Infragistics.Reveal.Themes
{
    /// <summary>
    /// Provides with attached dependency properties through which the Theme could be configured.
    /// It also provides static methods for managing znd configuring the application Theme.
    /// </summary>
    public static class ThemeManager
    {
        #region Private members
        /// <summary>
        /// Weak references let a theme dictionary be collected once no element merges it; dead
        /// entries are pruned by Compact.
        /// </summary>
        static WeakList<ThemeResourceDictionary> _currentlyUsedThemeRDs = new WeakList<ThemeResourceDictionary>();
        /// <summary>
        /// MsCoreControls is seeded so every new theme dictionary tries the Microsoft control
        /// styles; the key is skipped when the theme opts out.
        /// </summary>
        static List<string> _regiteredControls = new List<string> { ControlMappingKeys.MsCoreControls };
        static ThemeBase _applicationTheme = null;

        static readonly object RegisterAssemblyLock = new object();
        static HashSet<Assembly> _assembliesPendingRegistration = new HashSet<Assembly>();
        static HashSet<Assembly> _processedAssemblies = new HashSet<Assembly>();

        #endregion //Private members

        #region Attached Properties

        #region Theme

        /// <summary>
        /// Register ThemeProperty as an attached property for arbitrary DependencyObjects
        /// </summary>
        public static readonly DependencyProperty ThemeProperty = 
            DependencyProperty.RegisterAttached("Theme",
            typeof(ThemeBase), typeof(ThemeManager),
            new FrameworkPropertyMetadata(null, OnThemeChanged));

        private static void OnThemeChanged(DependencyObject sender, DependencyPropertyChangedEventArgs args)
        {
            var fe = sender as FrameworkElement;
            if (fe == null)
            {
                // Only FrameworkElement has Resources, so the property is ignored on other
                // objects.
                return; //The target element of the Theme property should be a FrameworkElement so that it could process the Resources property.
            }

            //Cast the args to the appropriate type or assign null
            var newTheme = args.NewValue != null ? (ThemeBase)args.NewValue : null;
            var oldTheme = args.OldValue != null ? (ThemeBase)args.OldValue : null;

            if (oldTheme != null)
            {
                // Removes only the dictionary found in the shared list; if it was collected or
                // never built, nothing is removed from this element.
                var rd = _currentlyUsedThemeRDs.FirstOrDefault(i => i.Theme == oldTheme); //Try to find by the old theme instance.
                if (rd != null)
                {
                    fe.Resources.MergedDictionaries.Remove(rd); //Remove it from the Resources property of the target element.
                }
            }

            if (newTheme != null)
            {
                //Try find ThemeResourceDictionary for the new Theme instance among the currently used ThemeResourceDictionaries
                var rd = _currentlyUsedThemeRDs.FirstOrDefault(i => i.Theme == newTheme);
                if (rd != null)
                {
                    fe.Resources.MergedDictionaries.Add(rd);
                }
                else
                {
                    //Build new ThemeResourceDictionary for the new theme.
                    var newRD = BuildThemeResourceForTheme(newTheme);
                    fe.Resources.MergedDictionaries.Add(newRD);
                }
            }
            
        }

        /// <summary>
        /// Gets the value of the Theme attached property.
        /// </summary>
        /// <param name="element">The element from which to read the property value.</param>
        /// <returns>The Theme property value for the element.</returns>
        /// <seealso cref="Infragistics.Reveal.Themes.ThemeManager.ThemeProperty"/>
        public static ThemeBase GetTheme(DependencyObject element)
        {
            return (ThemeBase)element.GetValue(ThemeProperty);
        }

        /// <summary>
        /// Sets the value of the Theme attached property to a given element.
        /// </summary>
        /// <param name="element">The element on which to set the attached property.</param>
        /// <param name="theme">The new value of the attached property.</param>
        /// <seealso cref="Infragistics.Reveal.Themes.ThemeManager.ThemeProperty"/>
        public static void SetTheme(DependencyObject element, ThemeBase theme)
        {
            element.SetValue(ThemeProperty, theme);
        }

        #endregion //Theme

        #endregion // Attached Properties

        #region Public Members

        #region ApplicationTheme

        /// <summary>
        /// Gets or sets the application theme.
        /// </summary>
        public static ThemeBase ApplicationTheme
        {
            get { return ThemeManager._applicationTheme; }
            set
            {
                // Reassigning the same theme is a no-op, so its dictionary is never merged twice.
                if (ThemeManager._applicationTheme != value)
                {
                    if (ThemeManager._applicationTheme != null)
                    {
                        var rd = _currentlyUsedThemeRDs.FirstOrDefault(i => i.Theme == ThemeManager._applicationTheme);
                        if (rd != null)
                        {
                            Application.Current.Resources.MergedDictionaries.Remove(rd);
                        }
                    }
                    if (value != null)
                    {
                        // Same lookup as OnThemeChanged: reuse the dictionary already built for
                        // this theme instance, otherwise build and track a new one.
                        var rd = _currentlyUsedThemeRDs.Any(i => i.Theme == value) ?
                            _currentlyUsedThemeRDs.FirstOrDefault(i => i.Theme == value) : BuildThemeResourceForTheme(value);
                        Application.Current.Resources.MergedDictionaries.Add(rd);
                    }

                    // Stored last so the removal above still finds the previous theme's
                    // dictionary.
                    ThemeManager._applicationTheme = value;
                }
            }
        }

        #endregion //ApplicationTheme

        #region RegisterControl (Static)

        /// <summary>
        /// Registers information for a control that uses themes with the ThemeManager class.
        /// </summary>
        /// <param name="type">The static System.Type to be registered with the ThemeManager so that it can provide its .xaml templates.</param>
        public static void RegisterControl(Type type)
        {
            // Keyed by full type name, so registering a type twice does nothing the second time.
            if (!_regiteredControls.Contains(type.FullName))
            {
                _regiteredControls.Add(type.FullName);

                //Register the assembly of the control so that we check for the availability of the referenced assemblies before using the mappig in the ControlMappings dictionaries of the ThemeBase.
                ThemeManager.OnAssemblyRegistered(type.Assembly);

                // Existing theme dictionaries receive the new control now; dictionaries built
                // later pick it up from _regiteredControls.
                ThemeManager.UpdateThemeDictionaries(type.FullName);
            }
        }

        #endregion //RegisterControl (Static)

        #endregion //Public Members

        #region Internal Members

        internal static ThemeResourceDictionary BuildThemeResourceForTheme(ThemeBase newTheme)
        {
            // Load dependent assemblies before any XAML is resolved, so mapped resources
            // referencing them can be found.
            ThemeManager.ProcessPendingRegistrations();

            //Clear the _currentlyUsedThemeRDs of possible old and dead or stale references.
            var count = ThemeManager._currentlyUsedThemeRDs.Count;
            // Compaction runs only when the count is a multiple of 50 (including 0), bounding the
            // cost across many builds.
            if (count % 50 == 0)
            {
                ThemeManager._currentlyUsedThemeRDs.Compact();
            }

            //Create new ThemeResourceDictionary bound to a particular ThemeBase instance.
            var result = new ThemeResourceDictionary(newTheme);
            ThemeManager._currentlyUsedThemeRDs.Add(result);

            //Load the controls added at runtime
            var newControlsToLoad = ThemeManager._regiteredControls.ToArray();
            var alreadyLoadedControls = new List<string>();
            // Loading a control's XAML can run code that calls RegisterControl, adding names
            // mid-build; the loop repeats until no unseen names remain, so such late additions are
            // also merged into this dictionary.
            do
            {
                foreach (var control in newControlsToLoad)
                {
                    result.RegisterControl(control);
                }

                //Remember the already loaded controls so that you do not load the same ResourceDictionaries more than once
                alreadyLoadedControls.AddRange(newControlsToLoad);

                //Go through all the registered control names and subtract from that list all the already loaded control names
                newControlsToLoad = ThemeManager._regiteredControls.Except(alreadyLoadedControls).ToArray();

            } while (newControlsToLoad.Any());

            return result;
        }

        /// <summary>
        /// Asks all the currently applied themes to use the given controlTypeName.
        /// </summary>
        /// <param name="controlTypeName">ControlTypeName value</param>
        internal static void UpdateThemeDictionaries(string controlTypeName)
        {
            foreach (var rd in ThemeManager._currentlyUsedThemeRDs)
            {
                rd.RegisterControl(controlTypeName);
            }
        }

        /// <summary>
        /// Add or remove the stylingMicrosoftControls dictionary if the theme StyleMicrosoftControl property has been updated
        /// </summary>
        /// <param name="theme">Theme instance</param>
        internal static void UpdateStylingMsControlsForTheme(BuiltInThemeBase theme)
        {
            var rd = ThemeManager._currentlyUsedThemeRDs.FirstOrDefault(t => t.Theme == theme);

            if (rd == null)
            {
                return;
            }

            if (theme.StyleMicrosoftControls)
            {
                rd.RegisterControl(ControlMappingKeys.MsCoreControls);
            }
            else
            {
                // The snapshot may lack the key for a theme without Microsoft styles; indexing it
                // without the check would throw.
                if (theme.MappingsSnapshot.Keys.Contains(ControlMappingKeys.MsCoreControls))
                {
                    rd.RemoveResourceDictionary(theme.MappingsSnapshot[ControlMappingKeys.MsCoreControls]);
                }
            }
        }

        #endregion // Internal Members

        #region Register Controls

        private static void OnAssemblyRegistered(Assembly assembly)
        {
            lock (RegisterAssemblyLock)
            {
                // Queue the assembly only once; processing runs immediately only if some theme
                // dictionary already exists, otherwise it waits for BuildThemeResourceForTheme.
                if (!_processedAssemblies.Contains(assembly) &&
                    _assembliesPendingRegistration.Add(assembly) &&
                    _currentlyUsedThemeRDs.Count > 0)
                {
                    ProcessPendingRegistrations();
                }
            }
        }

        private static void ProcessPendingRegistrations()
        {
            lock (RegisterAssemblyLock)
            {
                var pendingRegistrations = _assembliesPendingRegistration.ToArray();
                // Cleared before processing, so an assembly that fails to load is not retried on
                // later calls.
                _assembliesPendingRegistration.Clear();
                try
                {
                    foreach (var assembly in pendingRegistrations)
                    {
                        VerifyReferencesAreLoaded(assembly, _processedAssemblies);
                    }
                }
                catch
                {
                }
            }
        }

        private static void VerifyReferencesAreLoaded(Assembly assembly, HashSet<Assembly> processedAssemblies)
        {
            // The shared processed set both prevents reprocessing and stops recursion on cyclic
            // references.
            if (!processedAssemblies.Add(assembly))
            {
                return;
            }

            var referencedAssemblies1 = assembly.GetReferencedAssemblies();
            foreach (var item in referencedAssemblies1)
            {
                var counterAssemblyName = item.FullName;
                var publicKeyToken = Utilities.GetPublicKeyToken(counterAssemblyName);
                var hasSamePublicKey = Utilities.HasSamePublicKey(publicKeyToken);
                // Only references with the same public key token are loaded and followed
                // recursively; third-party references are skipped.
                if (hasSamePublicKey)
                {
                    var assembly1 = AppDomain.CurrentDomain.Load(item);
                    VerifyReferencesAreLoaded(assembly1, processedAssemblies);
                }
            }
        }

        #endregion // Register Controls
    }
}
