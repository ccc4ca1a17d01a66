/*
 * Matches the element whose Id equals the owner document's TargetId, as with the ":target"
 * pseudo-class. A single shared instance is used.
 */
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Documents.Core.CSS.Selectors
{
    internal sealed class TargetPseudoClassSelector : PseudoClassSelector
    {
        public static readonly TargetPseudoClassSelector Instance = new TargetPseudoClassSelector();

        private TargetPseudoClassSelector()
        {
        }

        public override void Accept(SelectorVisitor visitor)
        {
            visitor.VisitTargetPseudoClassSelector(this);
        }

        public override bool DoesApplyTo(SelectorQueryInfo info)
        {
            if (info.PseudoElementType != null)
                return false;

            // An element without an Id never matches, even when the document's TargetId is also
            // null.
            return info.Element.Id != null && info.Element.OwnerDocument.TargetId == info.Element.Id;
        }

        public override bool IsEquivalentTo(Selector other)
        {
            return other is TargetPseudoClassSelector;
        }

        /// <summary>
        /// The lowercase name of the pseudo-class in selector text.
        /// </summary>
        public const string ClassNameLower = "target";
    }
}
