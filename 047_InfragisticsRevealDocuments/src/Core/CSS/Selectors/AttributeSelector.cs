/*
 * Decides whether an element carries an attribute that satisfies a CSS attribute selector,
 * optionally constrained by namespace prefix and by one of several value comparisons. The prefix
 * is resolved to a namespace through the query's style sheet before any attribute is examined.
 * Each attribute name is split into prefix and local name, and the local name must match
 * case-insensitively in the current culture. The first attribute that passes both the name and
 * namespace checks decides the whole result; later attributes are not examined. Like a class
 * selector, it counts as one class-level unit of specificity.
 */
using System;
using System.Linq;
using System.Runtime.CompilerServices;
using Infragistics.Reveal.Documents.Core.Html;

namespace Infragistics.Reveal.Documents.Core.CSS.Selectors
{
    internal sealed class AttributeSelector : SimpleSelector
    {
        /// <summary>
        /// Only the attribute name is required. The defaults give a presence test such as "[foo]":
        /// any value, no prefix, no value to compare.
        /// </summary>
        public AttributeSelector(string attributeName, string namespacePrefix = null, AttributeValueComparison comparison = AttributeValueComparison.AnyValue, string conditionalValue = null)
            : base(new SelectorSpecificity(0, 1, 0))
        {
            this.AttributeName = attributeName;
            this.Comparison = comparison;
            this.ConditionalValue = conditionalValue;
            this.NamespacePrefix = namespacePrefix;
        }

        public override void Accept(SelectorVisitor visitor)
        {
            visitor.VisitAttributeSelector(this);
        }

        public override bool DoesApplyTo(SelectorQueryInfo info)
        {
            // Attribute selectors never match a request for a pseudo-element; only the element
            // itself can match.
            if (info.PseudoElementType != null)
                return false;

            // The style sheet reference is needed to get the namespace for the given namespace prefix. The
            // given namespace prefix might be null or an empty string.
            string effectiveNamespaceUri = info.ParentStyleSheet.GetNamespace(this.NamespacePrefix);
            // A null namespace from the style sheet makes this selector match nothing at all.
            if (effectiveNamespaceUri == null)
                return false;

            foreach (HtmlAttribute attribute in info.Element.Attributes)
            {
                string prefix;
                string localName;
                // The attribute's own prefix is parsed out here and compared with the selector's
                // prefix below; the local name is what gets compared with AttributeName.
                HtmlUtilities.ParsePrefixedName(attribute.Name, out prefix, out localName);

                // Name matching ignores case using the current culture, so "[HREF]" finds an
                // attribute named "href".
                if (!string.Equals(localName, this.AttributeName, StringComparison.CurrentCultureIgnoreCase))
                    continue;

                // If the prefix is the empty string (e.g., "[foo]" or "[|*]"), then the attribute is required
                // to not have an associated namespace.
                if (effectiveNamespaceUri == string.Empty)
                {
                    // Under an empty effective namespace, an attribute still matches only when the
                    // selector was built with no prefix at all.
                    if (this.NamespacePrefix != null)
                        continue;
                }
                // If the namespace prefix is the universal namespace prefix (i.e., "*", such as "[*|foo]"), then
                // all namespaces apply.
                else if (effectiveNamespaceUri != "*" && !string.Equals(prefix, this.NamespacePrefix))
                    continue;

                // Check the conditions.
                if (this.Comparison == AttributeValueComparison.AnyValue)
                    return true;

                // Every comparison other than AnyValue needs a value; without one the result is
                // false, even if a later attribute would have matched.
                if (this.ConditionalValue == null)
                    return false;

                string attributeValue = attribute.Value;
                switch (this.Comparison)
                {
                    case AttributeValueComparison.EqualsValue:
                        return this.ConditionalValue == attributeValue;

                    case AttributeValueComparison.ContainsSpaceSeparatedValue:
                        // Reuses the whitespace-list test, so "[rel~=next]" matches rel="prev
                        // next".
                        return AttributeSelector.IsConditionalInSpaceSeparatedValue(attributeValue, this.ConditionalValue);

                    case AttributeValueComparison.EqualsValueOrStartsWithValueDash:
                        // Matches the exact value or that value followed by a dash. For example,
                        // "en" matches "en" and "en-US", but not "english".
                        return this.ConditionalValue == attributeValue || attributeValue.StartsWith(this.ConditionalValue + "-");

                    case AttributeValueComparison.StartsWithValue:
                        // An empty value makes the prefix, suffix and substring tests false, even
                        // though every string starts with, ends with and contains it. StartsWith
                        // and EndsWith without a comparison argument use the current culture.
                        return this.ConditionalValue.Length > 0 && attributeValue.StartsWith(this.ConditionalValue);

                    case AttributeValueComparison.EndsWithValue:
                        return this.ConditionalValue.Length > 0 && attributeValue.EndsWith(this.ConditionalValue);

                    case AttributeValueComparison.ContainsValue:
                        return this.ConditionalValue.Length > 0 && attributeValue.Contains(this.ConditionalValue);

                    default:
                        return false;
                }
            }

            return false;
        }

        public override bool IsEquivalentTo(Selector other)
        {
            AttributeSelector otherAttribute = other as AttributeSelector;
            // Equivalence ignores case for the prefix and attribute name but compares
            // ConditionalValue exactly, so "[a=X]" and "[A=X]" are equivalent while "[a=X]" and
            // "[a=x]" are not.
            return otherAttribute != null
                && string.Equals(this.NamespacePrefix, otherAttribute.NamespacePrefix, StringUtilities.StringComparisonInvariantCultureIgnoreCase)
                && string.Equals(this.AttributeName, otherAttribute.AttributeName, StringUtilities.StringComparisonInvariantCultureIgnoreCase)
                && this.Comparison == otherAttribute.Comparison
                && this.ConditionalValue == otherAttribute.ConditionalValue;
        }

        /// <summary>
        /// Splits the value on single spaces, dropping empty pieces, and looks for an exact
        /// case-sensitive match of one piece. For example, "btn  primary" gives "btn" and
        /// "primary", so "primary" is found. Tabs and newlines are not separators here.
        /// </summary>
        public static bool IsConditionalInSpaceSeparatedValue(string value, string conditionalValue)
        {
            foreach (string component in value.Split(_spaceSeparator, StringSplitOptions.RemoveEmptyEntries))
            {
                if (conditionalValue == component)
                    return true;
            }

            return false;
        }

        public string AttributeName { get; private set; }

        public AttributeValueComparison Comparison { get; private set; }

        public string ConditionalValue { get; private set; }

        public string NamespacePrefix { get; private set; }

        /// <summary>
        /// This shared array is the only separator passed to Split, which is why only the space
        /// character divides values.
        /// </summary>
        private static readonly char[] _spaceSeparator = new char[] { ' ' };
    }
}
