/*
 * Merges into itself the XAML resource dictionaries that one theme maps to control keys.
 * ThemeManager calls RegisterControl per key; AddResourceDictionary reads the key's location from
 * the theme's MappingsSnapshot, loads that dictionary once, caches it by location and merges it at
 * most once. RemoveResourceDictionary unmerges by location but keeps the cached instance, so
 * registering again reuses it instead of reloading.
 */
using System;
using System.Collections.Generic;
using System.Windows;

namespace Infragistics.Reveal.Themes
{
    /// <summary>
    /// ResourceDictionary that stores a reference to a ThemeBase instance that it can aquire the resources for .xaml theme files.
    /// </summary>
    class ThemeResourceDictionary : ResourceDictionary
    {
        /// <summary>
        /// Every dictionary loaded so far, keyed by location string; entries stay after removal.
        /// </summary>
        Dictionary<string, ResourceDictionary> _resourceDictionaryCache = new Dictionary<string, ResourceDictionary>();
        /// <summary>
        /// Dictionaries currently merged, keyed by location; two control keys mapped to one
        /// location share a single entry.
        /// </summary>
        Dictionary<string, ResourceDictionary> _alreadyMergedResourceDictionaries = new Dictionary<string, ResourceDictionary>();
        List<string> _registeredControlNames = new List<string>();

        public ThemeResourceDictionary(ThemeBase theme)
        {
            this.Theme = theme;
        }

        public ThemeBase Theme
        {
            get;
            set;
        }

        public void RegisterControl(string controlTypeName)
        {
            // The Microsoft core controls key is skipped for a built-in theme whose
            // StyleMicrosoftControls is off; other theme types always get it.
            if (controlTypeName == ControlMappingKeys.MsCoreControls)
            {
                var theme = this.Theme as BuiltInThemeBase;

                if (theme != null && !theme.StyleMicrosoftControls)
                {
                    return;
                }
            }

            this.AddResourceDictionary(controlTypeName);
        }

        internal static Uri BuildResourseUri(string relativeSource, string assemblyFullName)
        {
            var uri =
                new Uri(String.Format(@"pack://application:,,,/{0};component/{1}",
                    assemblyFullName, relativeSource), UriKind.Absolute);
            return uri;
        }

        internal ResourceDictionary AddResourceDictionary(string controlTypeName)
        {
            // The first read of MappingsSnapshot runs the theme's ConfigureControlMappings and
            // copies Mappings; edits to Mappings after that copy are not seen here.
            if (this.Theme.MappingsSnapshot.ContainsKey(controlTypeName))
            {
                var location = this.Theme.MappingsSnapshot[controlTypeName];

                // A key mapped to a blank location merges nothing and returns null, as does an
                // unmapped key.
                if (String.IsNullOrWhiteSpace(location))
                {
                    return null;
                }

                if (_alreadyMergedResourceDictionaries.ContainsKey(location))
                {
                    return _alreadyMergedResourceDictionaries[location];
                }

                ResourceDictionary rd = null;

                if (_resourceDictionaryCache.ContainsKey(location))
                {
                    rd = _resourceDictionaryCache[location];
                }
                else
                {
                    // The location must be an absolute URI string, such as one from
                    // ThemeBase.BuildLocationString; a relative string makes the Uri constructor
                    // throw.
                    rd = new ResourceDictionary() { Source = new Uri(location) };

                    if (!_resourceDictionaryCache.ContainsKey(location))
                        _resourceDictionaryCache.Add(location, rd);

                }

                if (_alreadyMergedResourceDictionaries.ContainsKey(location))
                {
                    return _alreadyMergedResourceDictionaries[location];
                }


                this.MergedDictionaries.Add(rd);

                _alreadyMergedResourceDictionaries.Add(location, rd);

                return rd;
            }

            return null;
        }

        internal void RemoveResourceDictionary(string source)
        {
            if (_alreadyMergedResourceDictionaries.ContainsKey(source))
            {
                _alreadyMergedResourceDictionaries.Remove(source);
                this.MergedDictionaries.Remove(_resourceDictionaryCache[source]);
            }
        }
    }
}
