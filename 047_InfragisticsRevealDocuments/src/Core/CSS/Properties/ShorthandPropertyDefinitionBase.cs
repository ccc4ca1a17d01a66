using System.Collections.Generic;
using Infragistics.Reveal.Documents.Core.CSS.Cascading;
using Infragistics.Reveal.Documents.Core.CSS.Selectors;

namespace Infragistics.Reveal.Documents.Core.CSS.Properties {
    internal abstract class ShorthandPropertyDefinitionBase : PropertyDefinitionBase {
        /// <summary>
        /// Property definitions that comprise the shorthand property, e.g. "padding-left", "padding-top", etc.
        /// </summary>
        public readonly PropertyDefinitionBase[] SubProperties;

        /// <summary>
        /// Every sub-property is notified of its owner during construction, so sub-property
        /// definitions should be built before the shorthand.
        /// </summary>
        protected ShorthandPropertyDefinitionBase(string name, params PropertyDefinitionBase[] subProperties) : base(name) {
            SubProperties = subProperties;
            foreach (PropertyDefinitionBase prop in SubProperties) {
                prop.OnAddedToShorthandProperty(this);
            }
        }

        /// <summary>
        /// Attempts to parse the given value for the current property and create one or more declarations
        /// consistent with its current definition.
        /// </summary>
        /// <param name="valueRaw">Raw property value, 
        /// e.g. "border(3.pt, solid, blue)".</param>
        /// <param name="origin">Origin for any new declarations.</param>
        /// <param name="specificity">Specificity for any new declarations.</param>
        /// <param name="scopeLevel">Scoping level for any new declarations.</param>
        public sealed override void AddDeclaredValues(List<CSSCascader.DeclarationInfo> declarations, object valueRaw, DeclarationOrigin origin, SelectorSpecificity specificity, int scopeLevel) {
            // Raw values are parsed per sub-property (isValueRaw true). The style-attribute path
            // below passes typed values instead.
            foreach (KeyValuePair<PropertyDefinitionBase, object> subDeclaration in GetSubDeclarations(valueRaw, true)) {
                subDeclaration.Key.AddDeclaredValues(declarations, subDeclaration.Value, origin, specificity, scopeLevel);
            }
        }

        protected abstract IEnumerable<KeyValuePair<PropertyDefinitionBase, object>> GetSubDeclarations(object value, bool isValueRaw);

        protected sealed override void AddDeclaredValuesOnStyleAttributeCore(StyleDeclarationBlock style, object declaredValue, bool isImportant) {
            foreach (KeyValuePair<PropertyDefinitionBase, object> subDeclaration in GetSubDeclarations(declaredValue, false)) {
                subDeclaration.Key.AddDeclaredValuesOnStyle(style, subDeclaration.Value, isImportant);
            }
        }

        /// <summary>
        /// A shorthand accepts a single value if any of its sub-properties would, and never accepts
        /// an array.
        /// </summary>
        public override bool CanConvertSingleValueToCSSValue(object declaredValue) {
            if (declaredValue is object[])
                return false;

            for (int i = 0; i < SubProperties.Length; i++) {
                if (SubProperties[i].CanConvertSingleValueToCSSValue(declaredValue))
                    return true;
            }
            return false;
        }

        public override bool CanParseSingleValue(object value) {
            if (value is object[])
                return false;
            for (int i = 0; i < SubProperties.Length; i++) {
                if (SubProperties[i].CanParseSingleValue(value))
                    return true;
            }
            return false;
        }

        public virtual StyleDeclaration TryMergeSubProperties(CSSCascader cascader, StyleDeclarationBlock style, CSSComputedStyleBase computedStyle) {
            return null;
        }
    }
}
