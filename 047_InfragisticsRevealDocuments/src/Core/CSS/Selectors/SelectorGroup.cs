/*
 * Represents a comma-separated list of single-element selectors that matches when any member
 * matches. It reports the specificity of the most specific matching member.
 */
using System.Collections.Generic;
using System.Linq;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Documents.Core.CSS.Selectors
{
    internal sealed class SelectorGroup : Selector
    {
        /// <summary>
        /// Stores the given list itself, so later changes made through the caller's reference
        /// change the group.
        /// </summary>
        public SelectorGroup(List<SingleElementSelector> selectors)
        {
            this.Selectors = selectors;
        }

        /// <summary>
        /// Copies the arguments into a new list that belongs to the group.
        /// </summary>
        public SelectorGroup(params SingleElementSelector[] selectors)
        {
            this.Selectors = new List<SingleElementSelector>(selectors);
        }

        public override void Accept(SelectorVisitor visitor)
        {
            visitor.VisitSelectorGroup(this);
        }

        /// <summary>
        /// Every member is evaluated, because a later member can be more specific. For example, an
        /// element matching both "p" (0:0:1) and "#x p" (1:0:1) reports 1:0:1. On a tie, the
        /// earlier member's value stays. An empty group returns false with a default specificity.
        /// </summary>
        public override bool DoesApplyTo(SelectorQueryInfo info, out SelectorSpecificity specificity)
        {
            bool matched = false;
            specificity = default(SelectorSpecificity);
            for (int i = 0; i < this.Selectors.Count; i++)
            {
                SingleElementSelector selector = this.Selectors[i];
                SelectorSpecificity memberSpecificity;
                // The most specific matching member supplies the specificity, whatever its position.
                if (selector.DoesApplyTo(info, out memberSpecificity) && (!matched || memberSpecificity.CompareTo(specificity) > 0))
                {
                    specificity = memberSpecificity;
                    matched = true;
                }
            }

            return matched;
        }

        public override bool IsEquivalentTo(Selector other)
        {
            SelectorGroup otherGroup = other as SelectorGroup;
            // Equivalence is order-sensitive: members are compared pairwise by position after the
            // counts are checked.
            return otherGroup != null && this.Selectors.Count == otherGroup.Selectors.Count
                && this.Selectors
                    .Zip(otherGroup.Selectors, (a, b) => a.IsEquivalentTo(b))
                    .All(r => r);
        }

        public List<SingleElementSelector> Selectors { get; private set; }
    }
}
