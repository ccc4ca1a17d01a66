using System.Collections.Generic;
using System.Linq;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Documents.Core.CSS.Selectors
{
    /// <summary>
    /// Comma-separated list of selectors. It matches if any member matches.
    /// </summary>
    internal sealed class SelectorGroup : Selector
    {
        public SelectorGroup(List<SingleElementSelector> selectors)
        {
            this.Selectors = selectors;
        }

        public SelectorGroup(params SingleElementSelector[] selectors)
        {
            this.Selectors = new List<SingleElementSelector>(selectors);
        }

        public override void Accept(SelectorVisitor visitor)
        {
            visitor.VisitSelectorGroup(this);
        }

        public override bool DoesApplyTo(SelectorQueryInfo info, out SelectorSpecificity specificity)
        {
            for (int i = 0; i < this.Selectors.Count; i++)
            {
                SingleElementSelector selector = this.Selectors[i];
                // The first matching member supplies the specificity, even if a later member would
                // be more specific. Member order is therefore significant.
                if (selector.DoesApplyTo(info, out specificity))
                {
                    return true;
                }
            }

            // An empty group never matches.
            specificity = default(SelectorSpecificity);
            return false;
        }

        public override bool IsEquivalentTo(Selector other)
        {
            SelectorGroup otherGroup = other as SelectorGroup;
            // Equivalence depends on order, so "a, b" is not equivalent to "b, a".
            return otherGroup != null && this.Selectors.Count == otherGroup.Selectors.Count
                && this.Selectors
                    .Zip(otherGroup.Selectors, (a, b) => a.IsEquivalentTo(b))
                    .All(r => r);
        }

        public List<SingleElementSelector> Selectors { get; private set; }
    }
}
