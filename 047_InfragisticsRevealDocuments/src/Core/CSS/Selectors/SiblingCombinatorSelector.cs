/*
 * Matches an element against an adjacent-sibling combinator (Direct) or a general-sibling
 * combinator (General). It tests the element against the next part, then tests earlier element
 * siblings against the previous part. The combined specificity is the sum of both parts.
 */
using System;
using System.Runtime.CompilerServices;
using Infragistics.Reveal.Documents.Core.Html;

namespace Infragistics.Reveal.Documents.Core.CSS.Selectors
{
    internal sealed class SiblingCombinatorSelector : SingleElementSelector
    {
        /// <summary>
        /// Specificity is the sum of both parts, fixed at construction.
        /// </summary>
        public SiblingCombinatorSelector(SingleElementSelector previousSelector, SingleElementSelector nextSelector, SiblingCombinatorType type)
            : base(previousSelector.Specificity + nextSelector.Specificity)
        {
            this.PreviousSelector = previousSelector;
            this.NextSelector = nextSelector;
            this.Type = type;
        }

        public override void Accept(SelectorVisitor visitor)
        {
            visitor.VisitSiblingCombinatorSelector(this);
        }

        public override bool DoesApplyTo(SelectorQueryInfo info)
        {
            HtmlNode previous = HtmlUtilities.GetPreviousElementSibling(info.Element);
            // An element with no earlier element sibling fails before the next part is even
            // evaluated.
            if (previous == null)
                return false;

            // The next part receives the original query, so a pseudo-element on the right-hand
            // side still works.
            if (!this.NextSelector.DoesApplyTo(info))
                return false;

            switch (this.Type)
            {
                case SiblingCombinatorType.Direct:
                    // Direct requires the immediately preceding element sibling to match, as with
                    // "h1 + p".
                    return this.PreviousSelector.DoesApplyTo(new SelectorQueryInfo(info.ParentStyleSheet, previous));

                case SiblingCombinatorType.General:
                    // General walks back through earlier element siblings and succeeds at the
                    // first match. For example, with "h1 ~ p", a p preceded by a div and then an
                    // h1 matches.
                    while (previous != null)
                    {
                        if (this.PreviousSelector.DoesApplyTo(new SelectorQueryInfo(info.ParentStyleSheet, previous)))
                            return true;

                        previous = HtmlUtilities.GetPreviousElementSibling(previous);
                    }

                    return false;

                default:
                    return false;
            }
        }

        public override bool IsEquivalentTo(Selector other)
        {
            SiblingCombinatorSelector otherSibling = other as SiblingCombinatorSelector;
            return otherSibling != null
                && this.Type == otherSibling.Type
                && this.PreviousSelector.IsEquivalentTo(otherSibling.PreviousSelector)
                && this.NextSelector.IsEquivalentTo(otherSibling.NextSelector);
        }

        public SingleElementSelector PreviousSelector { get; private set; }

        public SingleElementSelector NextSelector { get; private set; }

        public SiblingCombinatorType Type { get; private set; }
    }
}
