using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Reveal.Windows;
using System.Windows;

namespace Infragistics.Reveal.Themes
{
    /// <summary>
    /// Represents the base class of all themes. The concrete types of the themes should derive from this class.
    /// </summary>
    public abstract class ThemeBase
    {
        /// <summary>
        /// Filled by ConfigureControlMappings; after the first read of MappingsSnapshot, later
        /// edits here are not seen by theme dictionaries.
        /// </summary>
        Dictionary<string, string> _mappings = new Dictionary<string, string>();
        Dictionary<string, string> _mappingsSnapshot;
        bool _isInitialized;

        /// <summary>
        /// Provides with the default locations of the .xaml files.
        /// </summary>
        protected abstract void ConfigureControlMappings();

        /// <summary>
        /// Gets or sets the control mappings of the Theme. Returns a reference to the internal dictionary where the control mappings are stored.
        /// Mapping.Keys are one of the <see cref="Infragistics.Reveal.Themes.ControlMappingKeys"/> constants.
        /// Mapping.Values are the paths to the corresponding .xaml file that contains the control template for the specific control.
        /// </summary>
        protected Dictionary<string, string> Mappings
        {
            get { return this._mappings; }
            set { this._mappings = value; }
        }

        internal Dictionary<string, string> MappingsSnapshot
        {
            get
            {
                if (!_isInitialized)
                {
                    this.Initialize();
                }

                // The snapshot is copied once and then frozen, so every ThemeResourceDictionary
                // for this theme resolves keys against the same set even if Mappings is replaced
                // later.
                return _mappingsSnapshot ?? (_mappingsSnapshot = new Dictionary<string, string>(Mappings));
            }
        }

        /// <summary>
        /// Can run ConfigureControlMappings more than once if called directly; only
        /// MappingsSnapshot guards with _isInitialized.
        /// </summary>
        internal void Initialize()
        {
            this.ConfigureControlMappings();
            this._isInitialized = true;
        }

        /// <summary>
        /// Builds a full location string taking a full assembly name and a relative path.
        /// </summary>
        /// <param name="assemblyFullName">The full name of the assembly</param>
        /// <param name="relativeSource">The relative path of the .xaml file to the provided assembly</param>
        public static string BuildLocationString(string assemblyFullName, string relativeSource)
        {
            return String.Format("pack://application:,,,/{0};component/{1}",
                                 assemblyFullName,
                                 relativeSource);
        }
    }
}
