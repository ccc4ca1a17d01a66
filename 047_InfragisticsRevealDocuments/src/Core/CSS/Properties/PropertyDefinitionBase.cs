using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Reveal.Documents.Core.CSS.Cascading;
using Infragistics.Reveal.Documents.Core.CSS.Selectors;

namespace Infragistics.Reveal.Documents.Core.CSS.Properties
{
    internal abstract class PropertyDefinitionBase
    {
        #region Members

        /// <summary>
        /// The CSS name for this property.
        /// </summary>
        public readonly string Name;

        #endregion Members

        #region Constructor

        /// <summary>
        /// Constructs an instance of PropertyDefinitionBase
        /// </summary>
        /// <param name="name">The CSS name to use for this property</param>
        protected PropertyDefinitionBase(string name)
        {
            // This is also the key used in a property table, which compares names without regard
            // to case.
            this.Name = name;
        }

        #endregion Constructor

        #region Methods

        #region AddDeclaredValues

        /// <summary>
        /// Parses a value declaration from its raw text and adds it to the list of declarations for this property, if possible.
        /// </summary>
        /// <param name="declarations">The list to add declared values for this property to.</param>
        /// <param name="valueRaw">The raw value that was specified, e.g. '/' or '#FF0000'.</param>
        /// <param name="origin">The location of the declaration.</param>
        /// <param name="specificity">The CSS selector specificity for the rule the declaration belongs to.</param>
        /// <param name="scopeLevel">A sorting mechanism to kick in when specificity is the same for two declarations, which dictates the order
        /// they are cascaded in. Usually the scope is determined by the order of declaring the rule, with scopes
        /// declared later having precedence. Additionally, <see cref="UserAgent.UserAgentStylesheetManager.UserAgentStylesheet">UserAgentStylesheet</see>
        /// is less importance than Author stylesheets, which in turn are less important than <see cref="CSSUtilities.GetStyleAttribute{T}(T)">
        /// element style attributes</see>.</param>
        public abstract void AddDeclaredValues(List<CSSCascader.DeclarationInfo> declarations,
            object valueRaw, DeclarationOrigin origin, SelectorSpecificity specificity, int scopeLevel);

        #endregion // AddDeclaredValues

        #region AddDeclaredValuesOnStyle

        /// <summary>
        /// Adds a declared value to the specified <see cref="StyleDeclarationBlock"/>.
        /// </summary>
        /// <param name="style">The target style declaration to receive the value.</param>
        /// <param name="declaredValue">This value has to have the value of one of the <see cref="CanConvertSingleValueToCSSValue"/> methods,
        /// e.g. canonical CSS values like lengths, colors, keywords, shorthand properties, etc.</param>
        /// <param name="isImportant">True if the value should be considered CSS !important rule, otherwise false.</param>
        public void AddDeclaredValuesOnStyle(StyleDeclarationBlock style, object declaredValue, bool isImportant = false)
        {
            // A null value adds nothing to the style, and the derived class is never called for
            // it.
            if (declaredValue == null)
                return;

            this.AddDeclaredValuesOnStyleAttributeCore(style, declaredValue, isImportant);
        }

        #endregion // AddDeclaredValuesOnStyle

        #region CanConvertSingleValueToCSSValue

        /// <summary>
        /// Gets a value indicating whether the provided declared value has a canonical CSS representation, e.g.
        /// a <see cref="LengthValue">LengthValue</see>, <see cref="ColorValue">ColorValue</see>, etc.
        /// </summary>
        /// <param name="declaredValue">The declared value to evaluate.</param>
        /// <returns>True if <see cref="ToCSSValue(Object)">this instance's ToCSSValue</see> supports the value in the declared value or list thereof, otherwise false.</returns>
        /// <remarks>
        /// <para class="note">
        /// <span class="label">Note:</span> This method will return false if any of the values is
        /// <see cref="CSSValueType.VendorSpecific">vendor specific</see>.
        /// </para>
        /// </remarks>
        public abstract bool CanConvertSingleValueToCSSValue(object declaredValue);

        #endregion // CanConvertSingleValueToCSSValue

        #region CanParseSingleValue

        /// <summary>
        /// Returns a value indicating whether the raw property value can be parsed by this <see cref="PropertyDefinitionCore">definition</see>.
        /// </summary>
        /// <param name="valueRaw">The raw value to be parsed, e.g. 'red'.</param>
        /// <returns>True if the value is a valid value for this property and it is successfully parsed for use as a typed value in <see cref="CSSComputedStyleBase.ContextualValues"/>.  Otherwise returns false.</returns>
        /// <remarks>
        /// <para class="body">
        /// This method provides a way to determine whether a raw value is valid for a property prior to adding it as
        /// a specified value via <see cref="AddDeclaredValues"/>.
        /// </para>
        /// <para class="body">
        /// <see cref="ShorthandPropertyDefinitionBase">Shorthand properties</see> can also return true for valid values of its longhand sub-properties,
        /// e.g. passing 'dotted' to a border shorthand.
        /// </para>
        /// <para class="note">
        /// <span class="label">Note:</span> This method will return false if valueRaw is <see cref="CSSUtilities.IsCSSWideKeyword(string)">CSSWideKeyword</see>.
        /// </para>
        /// </remarks>
        public abstract bool CanParseSingleValue(object valueRaw);

        #endregion // CanParseSingleValue

        #region GetOwningShorthandProperties

        /// <summary>
        /// In case this property belongs to one or more shorthand properties, retrieves the list of shorthand properties defined in the same
        /// <see cref="CSSPropertyTableBase"/> to which this property belongs.
        /// </summary>
        /// <returns>The owning shorthand properties, or an empty sequence if there are none.</returns>
        public IEnumerable<ShorthandPropertyDefinitionBase> GetOwningShorthandProperties()
        {
            // Returns an empty sequence instead of null when the property belongs to no shorthand,
            // so callers can always enumerate the result.
            return this._owningShorthandProperties ?? Enumerable.Empty<ShorthandPropertyDefinitionBase>();
        }

        #endregion // GetOwningShorthandProperties

        #region IsInShorthandProperty

        /// <summary>
        /// True if this property was added to a <see cref="ShorthandPropertyDefinitionBase"/> via <see cref="ShorthandPropertyDefinitionBase.AddSubPropertyDefinition"/>, otherwise false.
        /// </summary>
        public bool IsInShorthandProperty
        {
            get
            {
                // Relies on the list being created only when the first shorthand is added. Once
                // set, it is never reset to null.
                return this._owningShorthandProperties != null;
            }
        }

        #endregion // IsInShorthandProperty

        #region IsKnown

        /// <summary>
        /// If true, can use this property definition to parse raw CSS values.  Otherwise, 'parsing' of values is done
        /// in a minimally destructive manner that roundtrips the raw string into typed values.
        /// </summary>
        /// <remarks>
        /// <para class="body">
        /// For example the 'color' property works properly with <see cref="ColorPropertyTable.Color"/> as the definition's IsKnown
        /// is set to true via <see cref="CSSPropertyTableBase.AddProp{T}(string, T, bool, TryParseValueDelegate{T}, Func{T, object}, Func{CSSCascader, SinglePropertyDefinition{T}, T, T}, bool)"/>.
        /// On the other hand, the 'mso-ignore' is not supported, so an instance of <see cref="UnknownPropertyDefinition"/> is used for representation of the property name.
        /// </para>
        /// </remarks>
        public virtual bool IsKnown { get { return true; } }

        #endregion // IsKnown

        #region OnAddedToShorthandProperty

        /// <summary>
        /// This method is called when a property is added to a <see cref="ShorthandPropertyDefinitionBase"/>.
        /// One property can be added to more than one shorthand property.
        /// </summary>
        public void OnAddedToShorthandProperty(ShorthandPropertyDefinitionBase property)
        {
            // Created lazily, so that properties that never belong to a shorthand don't allocate a
            // list. Adding the same shorthand twice is not checked, so it would be listed twice.
            if (this._owningShorthandProperties == null)
                this._owningShorthandProperties = new List<ShorthandPropertyDefinitionBase>();

            this._owningShorthandProperties.Add(property);
        }

        #endregion // OnAddedToShorthandProperty

        #region ToString

        /// <summary>
        /// Returns a string describing this property definition.
        /// </summary>
        /// <returns>A string containing information about this property definition.</returns>
        public override string ToString()
        {
            // For diagnostics only. For example, a property named margin-top gives "Property:
            // margin-top".
            return "Property: " + this.Name;
        }

        #endregion // ToString

        #region AddDeclaredValuesOnStyleAttributeCore

        /// <summary>
        /// Adds a modified declared value to the overridden style declaration.
        /// </summary>
        /// <param name="style">The style to add the declaration to.</param>
        /// <param name="declaredValue">The value has to be reflected in the value returned from <see cref="CanConvertSingleValueToCSSValue"/>.</param>
        /// <param name="isImportant">Indicates if the added declared value has to be marked with the CSS !important rule.</param>
        protected abstract void AddDeclaredValuesOnStyleAttributeCore(StyleDeclarationBlock style, object declaredValue, bool isImportant);

        #endregion AddDeclaredValuesOnStyleAttributeCore

        #endregion Methods

        #region Fields

        /// <summary>
        /// List of shorthand properties that this instance is part of.
        /// <para/>Lazy instantiated in <seealso cref="OnAddedToShorthandProperty"/>
        /// </summary>
        private List<ShorthandPropertyDefinitionBase> _owningShorthandProperties;

        #endregion Fields
    }
}
