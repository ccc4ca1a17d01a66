using Infragistics.Reveal.Documents.Core.CSS.Cascading;
using Infragistics.Reveal.Documents.Core.CSS.Selectors;
using System;
using System.Collections.Generic;

namespace Infragistics.Reveal.Documents.Core.CSS.Properties
{
    /// <summary>
    /// A CSS pseudo-property indicating a delimiter in a sequence of values.
    /// </summary>
    /// <remarks>
    /// <para class="body">
    /// Not really a property in the way the specifications define properties, this class is used to
    /// indicate a delimiter, value, for example, the character '/' in a sequence of values being
    /// specified for a property like font.
    /// The value is typically recognized on the CSSParser as a <see cref="DelimiterValue"/>.
    /// </para>
    /// </remarks>
    internal sealed class DelimiterPlaceholderProperty : PropertyDefinitionBase
    {
        /// <summary>
        /// The only instance, so code can compare against it by reference. The private constructor
        /// prevents creating any other delimiters.
        /// </summary>
        public static readonly DelimiterPlaceholderProperty Slash = new DelimiterPlaceholderProperty("/");

        private readonly string _delimiter;

        private DelimiterPlaceholderProperty(string delimiter)
            : base(delimiter)
        {
            this._delimiter = delimiter;
        }

        /// <summary>
        /// A delimiter declares no value, so the cascade never receives anything from it.
        /// </summary>
        public override void AddDeclaredValues(List<CSSCascader.DeclarationInfo> declarations, object valueRaw, DeclarationOrigin origin, SelectorSpecificity specificity, int scopeLevel)
        {
            // Do nothing since it doesn't actually represent a declaration of a value.
        }

        protected override void AddDeclaredValuesOnStyleAttributeCore(StyleDeclarationBlock style, object declaredValue, bool isImportant)
        {
            // Do nothing since it doesn't actually represent a declaration of a value.
        }

        public override bool CanConvertSingleValueToCSSValue(object declaredValue)
        {
            // An ordinal string comparison. It only matches when the value is the string "/"
            // itself, not any other value that happens to wrap it.
            return this._delimiter.Equals(declaredValue);
        }

        public override bool CanParseSingleValue(object valueRaw)
        {
            return this._delimiter.Equals(valueRaw);
        }
    }
}
