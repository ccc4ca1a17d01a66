/*
 * Matches the element exactly when its single simple-selector argument does not match. It always
 * counts as one class-level unit of specificity, whatever its argument is.
 */
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Documents.Core.CSS.Selectors
{
    internal sealed class NegationPseudoClassSelector : PseudoClassSelector
    {
        public NegationPseudoClassSelector(SimpleSelector argument)
        {
            this.Argument = argument;
        }

        public override void Accept(SelectorVisitor visitor)
        {
            visitor.VisitNegationPseudoClassSelector(this);
        }

        public override bool DoesApplyTo(SelectorQueryInfo info)
        {
            // As with the class, id and attribute selectors, a negation never matches a
            // pseudo-element request. Such requests only match through PseudoElementSelector.
            if (info.PseudoElementType != null)
                return false;

            // Because of the check above, the argument is only evaluated for the element itself.
            // For example, ":not(.x)" matches an element whose class list lacks "x".
            return !this.Argument.DoesApplyTo(info);
        }

        public override bool IsEquivalentTo(Selector other)
        {
            NegationPseudoClassSelector otherNot = other as NegationPseudoClassSelector;
            // Two negations are equivalent when their arguments are equivalent.
            return otherNot != null && this.Argument.IsEquivalentTo(otherNot.Argument);
        }

        public SimpleSelector Argument { get; private set; }

        public const string FunctionNameLower = "not";
    }
}
