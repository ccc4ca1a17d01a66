/*
 * Holds one theme's named values plus optional sub-themes keyed by object, read by string key
 * through the indexer.
 */
using System.Collections.Generic;

namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
    /// <summary>
    /// A helper class used to resolve theme settings.
    /// </summary>
    internal class Theme
    {
        #region Members

        private Dictionary<string, object> _values;
        private Dictionary<object, Theme> _subThemes;

        #endregion Members

        #region Properties

        public Dictionary<object, Theme> SubThemes => _subThemes;

        #endregion Properties

        #region Constructors

        /// <summary>
        /// Leaves the sub-themes unset, so SubThemes returns null for a theme built this way.
        /// </summary>
        public Theme(Dictionary<string, object> values)
        {
            _values = values;
        }

        public Theme(Dictionary<string, object> values, Dictionary<object, Theme> subThemes) : this(values)
        {
            _subThemes = subThemes;
        }

        #endregion Constructors

        #region Public Methods

        /// <summary>
        /// A missing key throws KeyNotFoundException from the dictionary; there is no default
        /// value.
        /// </summary>
        public object this[string key] => _values[key];

        #endregion Public Methods
    }
}
