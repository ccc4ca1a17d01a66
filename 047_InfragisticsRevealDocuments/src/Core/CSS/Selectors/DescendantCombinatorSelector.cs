/*
 * Matches an element against a child combinator (Direct) or a descendant combinator (General)
 * built from two single-element selectors. The element itself is tested first against the
 * descendant part. Only then are its parent or ancestors tested against the ancestor part. The
 * combined specificity is the sum of both parts.
 */
using System;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Documents.Core.CSS.Selectors
{
    internal sealed class DescendantCombinatorSelector : SingleElementSelector
    {
        /// <summary>
        /// Specificity is fixed here as the sum of the two parts. For example, parts of 1:0:0 and
        /// 0:1:0 give 1:1:0.
        /// </summary>
        public DescendantCombinatorSelector(SingleElementSelector ancestorSelector, SingleElementSelector descendantSelector, DescendantCombinatorType type)
            : base(ancestorSelector.Specificity + descendantSelector.Specificity)
        {
            this.AncestorSelector = ancestorSelector;
            this.DescendantSelector = descendantSelector;
            this.Type = type;
        }

        public override void Accept(SelectorVisitor visitor)
        {
            visitor.VisitDescendantCombinatorSelector(this);
        }

        public override bool DoesApplyTo(SelectorQueryInfo info)
        {
            Html.HtmlNode ancestor = info.Element.ParentNode;
            // A node with no parent can never satisfy either combinator, so it is rejected before
            // the descendant part is evaluated.
            if (ancestor == null)
                return false;

            // The descendant check receives the original query, including any pseudo-element
            // request, so a pseudo-element selector on the right-hand side still applies.
            if (!this.DescendantSelector.DoesApplyTo(info))
                return false;

            switch (this.Type)
            {
                case DescendantCombinatorType.Direct:
                    // Ancestors are queried without a pseudo-element, because the pseudo-element
                    // request belongs only to the right-hand element.
                    return this.AncestorSelector.DoesApplyTo(new SelectorQueryInfo(info.ParentStyleSheet, ancestor));

                case DescendantCombinatorType.General:
                    // The walk climbs ParentNode until it reaches null and succeeds at the first
                    // ancestor that matches. For example, with "div p" and a p inside a section
                    // inside a div, the section fails and the div matches.
                    while (ancestor != null)
                    {
                        if (this.AncestorSelector.DoesApplyTo(new SelectorQueryInfo(info.ParentStyleSheet, ancestor)))
                            return true;

                        ancestor = ancestor.ParentNode;
                    }

                    return false;

                default:
                    return false;
            }
        }

        public override bool IsEquivalentTo(Selector other)
        {
            DescendantCombinatorSelector otherDescendant = other as DescendantCombinatorSelector;
            // Equivalence requires the same combinator type and pairwise-equivalent ancestor and
            // descendant parts, so the order of the parts matters.
            return otherDescendant != null
                && this.Type == otherDescendant.Type
                && this.AncestorSelector.IsEquivalentTo(otherDescendant.AncestorSelector)
                && this.DescendantSelector.IsEquivalentTo(otherDescendant.DescendantSelector);
        }

        public SingleElementSelector AncestorSelector { get; private set; }

        public SingleElementSelector DescendantSelector { get; private set; }

        public DescendantCombinatorType Type { get; private set; }
    }
}
