using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Documents.Core.CSS.Selectors
{
    /// <summary>
    /// Visits all selector classes. By default, all selector visits walk all of a given selector's sub-selectors.
    /// Derived classes may override any or all of the applicable visit methods to further visit sub-selectors in
    /// more specific cases.
    /// </summary>
    internal abstract class SelectorWalker : SelectorVisitor
    {
        // Overrides the default visit method to explicitly visit the selectors of combinators.
        public override void VisitDescendantCombinatorSelector(DescendantCombinatorSelector selector)
        {
            // Visits the left part before the right part, keeping serialization in source order.
            selector.AncestorSelector.Accept(this);
            selector.DescendantSelector.Accept(this);
        }

        // Overrides the default visit method to explicitly visit the selector of the function pseudo-class.
        public override void VisitNegationPseudoClassSelector(NegationPseudoClassSelector selector)
        {
            selector.Argument.Accept(this);
        }

        // Overrides the default visit method to explicitly visit the selector of the pseudo-element.
        public override void VisitPseudoElementSelector(PseudoElementSelector selector)
        {
            selector.BaseSelector.Accept(this);
        }

        // Overrides the default visit method to explicitly visit all the group component selectors.
        public override void VisitSelectorGroup(SelectorGroup selector)
        {
            for (int i = 0; i < selector.Selectors.Count; i++)
            {
                selector.Selectors[i].Accept(this);
            }
        }

        // Overrides the default visit method to explicitly visit the selectors of combinators.
        public override void VisitSiblingCombinatorSelector(SiblingCombinatorSelector selector)
        {
            // Visits the previous part first, keeping source order.
            selector.PreviousSelector.Accept(this);
            selector.NextSelector.Accept(this);
        }

        // Overrides the default visit method to explicitly visit the components of a simple selector sequence.
        public override void VisitSimpleSelectorSequence(SimpleSelectorSequence selector)
        {
            foreach (SimpleSelector component in selector.Components)
            {
                component.Accept(this);
            }
        }
    }
}
