/*
 * Matches user-interaction pseudo-classes (link, visited, hover, active, focus) by reading state
 * flags that the element itself carries. Matching has no effect on the document.
 */
using System;
using System.Runtime.CompilerServices;
using Infragistics.Reveal.Documents.Core.Html;

namespace Infragistics.Reveal.Documents.Core.CSS.Selectors
{
    internal sealed class DynamicPseudoClassSelector : PseudoClassSelector
    {
        public DynamicPseudoClassSelector(DynamicPseudoClassType type)
        {
            this.Type = type;
        }

        public override void Accept(SelectorVisitor visitor)
        {
            visitor.VisitDynamicPseudoClassSelector(this);
        }

        public override bool DoesApplyTo(SelectorQueryInfo info)
        {
            // Dynamic pseudo-classes describe the element itself, so pseudo-element requests never
            // match.
            if (info.PseudoElementType != null)
                return false;

            switch (this.Type)
            {
                case DynamicPseudoClassType.Link:
                    // ":link" and ":visited" split the set of links by the IsVisited flag, so a
                    // link element matches exactly one of them.
                    return !info.Element.IsVisited && DynamicPseudoClassSelector.IsLink(info.Element);

                case DynamicPseudoClassType.Visited:
                    return info.Element.IsVisited && DynamicPseudoClassSelector.IsLink(info.Element);

                case DynamicPseudoClassType.Hover:
                    // Hover, active and focus read the element's flags directly and do not check
                    // what kind of element it is.
                    return info.Element.IsHovered;

                case DynamicPseudoClassType.Active:
                    return info.Element.IsActive;

                case DynamicPseudoClassType.Focus:
                    return info.Element.IsFocused;

                default:
                    // Any type not listed here never matches.
                    return false;
            }
        }

        public override bool IsEquivalentTo(Selector other)
        {
            DynamicPseudoClassSelector otherDynamic = other as DynamicPseudoClassSelector;
            return otherDynamic != null && this.Type == otherDynamic.Type;
        }

        /// <summary>
        /// The element name is compared case-insensitively. Only the presence of an href attribute
        /// is required; its value is not inspected.
        /// </summary>
        private static bool IsLink(HtmlNode element)
        {
            // The "a" element is the only element that a link pseudo-class selector will apply to.

            return string.Equals(element.OriginalName, "a", StringUtilities.StringComparisonInvariantCultureIgnoreCase)
                && element.GetAttributeValue("href", null) != null;
        }

        public DynamicPseudoClassType Type { get; private set; }
    }
}
