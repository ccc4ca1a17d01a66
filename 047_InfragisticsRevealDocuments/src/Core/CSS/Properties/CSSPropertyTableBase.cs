using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Reveal.Documents.Core.CSS.Cascading;
using Infragistics.Reveal.Documents.Core.CSS.Selectors;
using Infragistics.Reveal.Documents.Core.CSS.Values;

namespace Infragistics.Reveal.Documents.Core.CSS.Properties
{
    /// <summary>
    /// Base class for tables of CSS properties, containing the definitions of the supported properties.
    /// </summary>
    internal abstract class CSSPropertyTableBase
    {
        #region Private members

        /// <summary>
        /// Lookups ignore case under the invariant culture, so "Margin-Top" and "margin-top" find
        /// the same definition. A second definition added under an equal name replaces the first.
        /// </summary>
        private Dictionary<string, PropertyDefinitionBase> _allProperties = new Dictionary<string, PropertyDefinitionBase>(StringUtilities.StringComparerInvariantCultureIgnoreCase);
        /// <summary>
        /// Holds only single (non-shorthand) properties, in the order they were added. Each
        /// definition's index is its position in this list, so entries must never be removed or
        /// reordered.
        /// </summary>
        private List<SinglePropertyDefinitionBase> _singleProperties = new List<SinglePropertyDefinitionBase>();

        #endregion // Private members

        #region Construction

        protected CSSPropertyTableBase()
        {
        }

        #endregion // Construction

        #region Public methods

        #region GetProperty

        /// <summary>
        /// Retrieves the property definition registered with the specified name.
        /// </summary>
        /// <param name="name">The name of the definition to retrieve.</param>
        /// <returns>The definition registered with the specified name, or <see cref="UnknownPropertyDefinition.Instance">UnknownPropertyDefinition.Instance</see> if no definition with that name is found.</returns>
        public PropertyDefinitionBase GetProperty(string name)
        {
            // Names not in the table are never treated as invalid. They fall back to one shared
            // definition for unknown properties, so this method never returns null.
            PropertyDefinitionBase result;
            if (this._allProperties.TryGetValue(name, out result))
                return result;

            // We don't want to treat unknown (e.g. vendor specific or made up) properties as invalid.
            // But since we don't know how to parse those, we use a special definition for the unknown property.
            return UnknownPropertyDefinition.Instance;
        }

        #endregion // GetProperty

        #region GetSingleProperties

        /// <summary>
        /// Gets the <see cref="SinglePropertyDefinitionBase"/>s registered in this table.
        /// </summary>
        /// <returns>The properties in the table.</returns>
        public IEnumerable<SinglePropertyDefinitionBase> GetSingleProperties()
        {
            // The live list is returned and not a copy. Callers must not cast it back to a list
            // and change it, or the stored indexes stop matching the positions.
            return this._singleProperties;
        }

        #endregion // GetSingleProperties

        #endregion // Public methods

        #region Protected methods

        #region IdentityConversion

        /// <summary>
        /// Gets a callback for a value conversion that doesn't affect the value being converted.
        /// </summary>
        /// <typeparam name="T">The type of the value to convert.</typeparam>
        /// <returns>The callback.</returns>
        protected static Func<T, object> IdentityConversion<T>()
        {
            // Ideally, we want some way to avoid this extra method call between converting 
            // the value and assigning the typed value to an object field, but since such
            // thing doesn't seem possible generically in .Net, it's ok.
            return (v) => v as object;
        }

        #endregion // IdentityConversion

        #region Add

        /// <summary>
        /// Adds the specified definition to the table.
        /// </summary>
        /// <typeparam name="T">The type of the definition.</typeparam>
        /// <param name="definition">The definition to add.</param>
        /// <returns>The same definition as the argument.</returns>
        /// <remarks>
        /// <para class="body">
        /// You can call this method to add a definition, for example, when the property handles several values, all of which are described with the same
        /// definition instance, but each with its own name. This differs from shorthand properties, which are preselected combinations of other properties (which
        /// must be added to the table too).
        /// </para>
        /// </remarks>
        protected T Add<T>(T definition)
            where T : PropertyDefinitionBase
        {
            // Uses the indexer rather than Dictionary.Add, so a duplicate name silently overwrites
            // the earlier entry and throws nothing. Only the name map is touched here, so a
            // definition added this way is never counted in GetSingleProperties.
            this._allProperties[definition.Name] = definition;
            return definition;
        }

        #endregion // Add

        #region AddProp

        /// <summary>
        /// Adds a new CSS single (that is, non-shorthand) property to this table.
        /// </summary>
        /// <typeparam name="T">The type of the value contained in the property.</typeparam>
        /// <param name="name">The name of the property, as specified by CSS.</param>
        /// <param name="initialValue">The initial value for objects having this property.</param>
        /// <param name="isInherited">Determines whether this property is inherited or not.</param>
        /// <param name="tryParseCallback">The callback to use when <see cref="PropertyDefinitionCore.TryParse(string)"/> is called.</param>
        /// <param name="toCSSValueCallback">The callback to use when <see cref="PropertyDefinitionCore.ToCSSValue(object)"/> is called.</param>
        /// <returns>The <see cref="SinglePropertyDefinition{T}"/> instance added to the table.</returns>
        /// <remarks>
        /// <para class="body">
        /// When calling this method to add a property, its <see cref="PropertyDefinitionBase.KeywordValues"/> collection
        /// is left empty. If you need to add <see cref="PropertyKeywordValue"/>s to the property definitions, you can do
        /// so once you add them to the table, and pass to <see cref="AddProp{T}(string, T, bool, TryParseValueDelegate{T}, Func{T, object})"/>
        /// rather than values. This is useful when you need to make all the property keywords cross reference between each other.
        /// </para>
        /// </remarks>
        protected SinglePropertyDefinition<T> AddProp<T>(string name, T initialValue, bool isInherited, TryParseValueDelegate<T> tryParseCallback, Func<T, object> toCSSValueCallback)
        {
            // Passing no computed-value callback and marking the value as context agnostic means
            // the declared or initial value is used as the computed value as is.
            return AddProp(name, initialValue, isInherited, tryParseCallback, toCSSValueCallback, getComputedValueCallback: null, isComputedValueContextAgnostic: true);
        }

        /// <summary>
        /// Adds a new CSS single (that is, non-shorthand) property to this table.
        /// </summary>
        /// <typeparam name="T">The type of the value contained in the property.</typeparam>
        /// <param name="name">The name of the property, as specified by CSS.</param>
        /// <param name="initialValue">The initial value for objects having this property.</param>
        /// <param name="isInherited">Determines whether this property is inherited or not.</param>
        /// <param name="tryParseCallback">The callback to use when <see cref="PropertyDefinitionCore.TryParse(string)"/> is called.</param>
        /// <param name="toCSSValueCallback">The callback to use when <see cref="PropertyDefinitionCore.ToCSSValue(object)"/> is called.</param>
        /// <param name="getComputedValueCallback">The callback to use to get a computed value for the property where that is not available in <see cref="CSSComputedStyleBase.ContextualValues"/>. May be <c>null</c> if the initial value and declared values are always valid
        /// as the computed property.</param>
        /// <param name="isComputedValueContextAgnostic">Whether the computed value can be reused for any context, or whether it depends on useragent features like viewport and font size that need to
        /// be encapsulated in a <see cref="ContextualComputedValue{T}"/>.</param>
        /// <returns>The <see cref="SinglePropertyDefinition{T}"/> instance added to the table.</returns>
        /// <remarks>
        /// <para class="body">
        /// When calling this method to add a property, its <see cref="PropertyDefinitionBase.KeywordValues"/> collection
        /// is left empty. If you need to add <see cref="PropertyKeywordValue"/>s to the property definitions, you can do
        /// so once you add them to the table, and pass to <see cref="AddProp{T}(string, T, bool, TryParseValueDelegate{T}, Func{T, object}, Func{CSSCascader, SinglePropertyDefinition{T}, T, T})"/>
        /// rather than values. This is useful when you need to make all the property keywords cross reference between each other.
        /// </para>
        /// </remarks>
        protected SinglePropertyDefinition<T> AddProp<T>(string name, T initialValue, bool isInherited, TryParseValueDelegate<T> tryParseCallback, Func<T, object> toCSSValueCallback, Func<CSSCascader, SinglePropertyDefinition<T>, T, T> getComputedValueCallback, bool isComputedValueContextAgnostic)
        {
            // The current count is read before the definition is added, so it becomes the new
            // definition's zero-based index. For example, with 5 properties already added, the new
            // one gets index 5 and lands at position 5.
            var definition = new SinglePropertyDefinition<T>(this._singleProperties.Count, name, initialValue, isInherited, tryParseCallback, toCSSValueCallback, getComputedValueCallback, isComputedValueContextAgnostic);
            // Must be added to the single list before Add registers the name, so that the index
            // taken above still matches the definition's position.
            this._singleProperties.Add(definition);
            return this.Add(definition);
        }

        /// <summary>
        /// Adds a new CSS single (that is, non-shorthand) property to this table.
        /// </summary>
        /// <typeparam name="T">The type of the value contained in the property.</typeparam>
        /// <param name="name">The name of the property, as specified by CSS.</param>
        /// <param name="initialValueProperty">The initial value for objects having this property will be the same as the initial value for the value of this property.</param>
        /// <param name="isInherited">Determines whether this property is inherited or not.</param>
        /// <param name="tryParseCallback">The callback to use when <see cref="PropertyDefinitionCore.TryParse(string)"/> is called.</param>
        /// <param name="toCSSValueCallback">The callback to use when <see cref="PropertyDefinitionCore.ToCSSValue(object)"/> is called.</param>
        /// <returns>The <see cref="SinglePropertyDefinition{T}"/> instance added to the table.</returns>
        /// <remarks>
        /// <para class="body">
        /// When calling this method to add a property, its <see cref="PropertyDefinitionBase.KeywordValues"/> collection
        /// is left empty. If you need to add <see cref="PropertyKeywordValue"/>s to the property definitions, you can do
        /// so once you add them to the table, and pass to <see cref="AddProp{T}(string, T, bool, TryParseValueDelegate{T}, Func{T, object})"/>
        /// rather than values. This is useful when you need to make all the property keywords cross reference between each other.
        /// </para>
        /// </remarks>
        protected SinglePropertyDefinition<T> AddProp<T>(string name, SinglePropertyDefinition<T> initialValueProperty, bool isInherited, TryParseValueDelegate<T> tryParseCallback, Func<T, object> toCSSValueCallback)
        {
            // Same indexing rule as the other overload. The initial value comes from another
            // property's definition instead of a literal value.
            var definition = new SinglePropertyDefinition<T>(this._singleProperties.Count, name, initialValueProperty, isInherited, tryParseCallback, toCSSValueCallback, null);
            this._singleProperties.Add(definition);
            return this.Add(definition);
        }
        #endregion // AddProp

        #endregion // Protected methods
    }
}
