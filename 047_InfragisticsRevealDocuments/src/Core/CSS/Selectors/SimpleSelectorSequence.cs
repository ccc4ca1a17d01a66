/*
 * Matches an element only when every simple selector in a compound sequence matches it, for
 * example "#m.x.y". Its specificity is the sum of the components' specificities, computed once at
 * construction.
 */
using System.Diagnostics;
using System.Linq;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Documents.Core.CSS.Selectors
{
    internal sealed class SimpleSelectorSequence : SimpleSelector
    {
        /// <summary>
        /// Stores the params array itself rather than a copy.
        /// </summary>
        public SimpleSelectorSequence(params SimpleSelector[] components)
            : base(SimpleSelectorSequence.CalculateSpecificity(components))
        {
            this.Components = components;
        }

        public override void Accept(SelectorVisitor visitor)
        {
            visitor.VisitSimpleSelectorSequence(this);
        }

        /// <summary>
        /// Stops at the first component that fails. An empty sequence matches every query.
        /// </summary>
        public override bool DoesApplyTo(SelectorQueryInfo info)
        {
            for (int i = 0; i < this.Components.Length; i++)
            {
                SimpleSelector component = this.Components[i];
                if (!component.DoesApplyTo(info))
                    return false;
            }

            return true;
        }

        public override bool IsEquivalentTo(Selector other)
        {
            SimpleSelectorSequence otherSequence = other as SimpleSelectorSequence;
            // Components are compared pairwise by position, so the same parts in a different order
            // are not equivalent.
            return otherSequence != null && this.Components.Length == otherSequence.Components.Length
                && this.Components.Zip(otherSequence.Components, (a, b) => a.IsEquivalentTo(b))
                    .All(r => r);
        }

        /// <summary>
        /// For example, "#m.x.y" sums 1:0:0, 0:1:0 and 0:1:0 to give 1:2:0.
        /// </summary>
        private static SelectorSpecificity CalculateSpecificity(SimpleSelector[] components)
        {
            SelectorSpecificity specificity = new SelectorSpecificity();
            for (int i = 0; i < components.Length; i++)
            {
                specificity += components[i].Specificity;
            }

            return specificity;
        }

        [Conditional("DEBUG")]
        private void VerifyComponents()
        {
            for (int i = 1; i < this.Components.Length; i++)
            {
            }
        }

        public SimpleSelector[] Components { get; private set; }
    }
}
