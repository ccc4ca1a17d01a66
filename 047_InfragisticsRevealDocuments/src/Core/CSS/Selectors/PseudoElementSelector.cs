/*
 * Matches a request for a specific pseudo-element of an element that satisfies the base selector.
 * It adds one type-level unit to the base selector's specificity.
 */
using System;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Documents.Core.CSS.Selectors
{
    internal sealed class PseudoElementSelector : SingleElementSelector
    {
        /// <summary>
        /// For example, a base of 0:1:0 gives 0:1:1.
        /// </summary>
        public PseudoElementSelector(SingleElementSelector baseSelector, PseudoElementType type)
            : base(baseSelector.Specificity + new SelectorSpecificity(0, 0, 1))
        {
            this.BaseSelector = baseSelector;
            this.Type = type;
        }

        public override void Accept(SelectorVisitor visitor)
        {
            visitor.VisitPseudoElementSelector(this);
        }

        public override bool DoesApplyTo(SelectorQueryInfo info)
        {
            // The request must name exactly this pseudo-element type. A request for the element
            // itself (null) never matches here.
            if (info.PseudoElementType != this.Type)
                return false;

            // The base selector is queried as a plain element request. Without this, base simple
            // selectors would reject the query because they refuse pseudo-element requests. For
            // example, "p::first-line" tests the p element with plain "p".
            return this.BaseSelector.DoesApplyTo(new SelectorQueryInfo(info.ParentStyleSheet, info.Element));
        }

        public override bool IsEquivalentTo(Selector other)
        {
            PseudoElementSelector otherPseudoElement = other as PseudoElementSelector;
            return otherPseudoElement != null
                && this.Type == otherPseudoElement.Type
                && this.BaseSelector.IsEquivalentTo(otherPseudoElement.BaseSelector);
        }

        public SingleElementSelector BaseSelector { get; private set; }

        public PseudoElementType Type { get; private set; }
    }
}
