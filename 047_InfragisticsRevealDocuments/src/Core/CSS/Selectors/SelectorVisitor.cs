/*
 * Base visitor for selector trees. It has one virtual method per concrete selector type, and each
 * method forwards to DefaultVisit. A selector's Accept calls the method matching its own type, so
 * a subclass handles a type just by overriding that method. This base class does not descend into
 * child selectors; a derived visitor has to do that itself.
 */
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Documents.Core.CSS.Selectors
{
    internal class SelectorVisitor
    {
        /// <summary>
        /// Does nothing, so any selector type that is not overridden is silently skipped.
        /// </summary>
        public virtual void DefaultVisit(Selector selector)
        {
        }

        public virtual void VisitAttributeSelector(AttributeSelector selector)
        {
            this.DefaultVisit(selector);
        }

        public virtual void VisitClassSelector(ClassSelector selector)
        {
            this.DefaultVisit(selector);
        }

        public virtual void VisitDescendantCombinatorSelector(DescendantCombinatorSelector selector)
        {
            this.DefaultVisit(selector);
        }

        public virtual void VisitDynamicPseudoClassSelector(DynamicPseudoClassSelector selector)
        {
            this.DefaultVisit(selector);
        }

        public virtual void VisitIdSelector(IdSelector selector)
        {
            this.DefaultVisit(selector);
        }

        public virtual void VisitLangPseudoClassSelector(LangPseudoClassSelector selector)
        {
            this.DefaultVisit(selector);
        }

        public virtual void VisitNegationPseudoClassSelector(NegationPseudoClassSelector selector)
        {
            this.DefaultVisit(selector);
        }

        public virtual void VisitNullSingleElementSelector(NullSingleElementSelector selector)
        {
            this.DefaultVisit(selector);
        }

        public virtual void VisitPseudoElementSelector(PseudoElementSelector selector)
        {
            this.DefaultVisit(selector);
        }

        /// <summary>
        /// Groups reach this method too. Without an override, no member of the group is visited.
        /// </summary>
        public virtual void VisitSelectorGroup(SelectorGroup selector)
        {
            this.DefaultVisit(selector);
        }

        public virtual void VisitSiblingCombinatorSelector(SiblingCombinatorSelector selector)
        {
            this.DefaultVisit(selector);
        }

        /// <summary>
        /// Sequences reach here unchanged, so their component selectors are not visited by default.
        /// </summary>
        public virtual void VisitSimpleSelectorSequence(SimpleSelectorSequence selector)
        {
            this.DefaultVisit(selector);
        }

        public virtual void VisitStructuralPseudoClassSelector(StructuralPseudoClassSelector selector)
        {
            this.DefaultVisit(selector);
        }

        public virtual void VisitTargetPseudoClassSelector(TargetPseudoClassSelector selector)
        {
            this.DefaultVisit(selector);
        }

        public virtual void VisitTypeSelector(TypeSelector selector)
        {
            this.DefaultVisit(selector);
        }

        public virtual void VisitUIElementStatePseudoClassSelector(UIElementStatePseudoClassSelector selector)
        {
            this.DefaultVisit(selector);
        }

        public virtual void VisitUniversalSelector(UniversalSelector selector)
        {
            this.DefaultVisit(selector);
        }
    }
}
