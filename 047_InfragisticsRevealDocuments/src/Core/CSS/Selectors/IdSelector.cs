/*
 * Matches an element whose Id equals the selector's name exactly. It carries the highest
 * single-selector specificity, 1:0:0.
 */
using System;
using System.Runtime.CompilerServices;
using Infragistics.Reveal.Documents.Core.Html;

namespace Infragistics.Reveal.Documents.Core.CSS.Selectors
{
    internal sealed class IdSelector : SimpleSelector
    {
        public IdSelector(string idName)
            : base(new SelectorSpecificity(1, 0, 0))
        {
            this.IdName = idName;
        }

        public override void Accept(SelectorVisitor visitor)
        {
            visitor.VisitIdSelector(this);
        }

        public override bool DoesApplyTo(SelectorQueryInfo info)
        {
            // Pseudo-element requests never match an ID selector on its own.
            if (info.PseudoElementType != null)
                return false;

            // ID attribute names are case-sensitive.

            return this.IdName == info.Element.Id;
        }

        public override bool IsEquivalentTo(Selector other)
        {
            IdSelector otherId = other as IdSelector;
            // Equivalence ignores case, while matching above is case-sensitive, so "#Main" and
            // "#main" are equivalent but match different elements.
            return otherId != null
                && string.Equals(this.IdName, otherId.IdName, StringUtilities.StringComparisonInvariantCultureIgnoreCase);
        }

        public string IdName { get; private set; }
    }
}
