/*
 * Matches structural pseudo-classes by the element's position among its siblings or by its
 * contents. The position tests are delegated to HTML utility helpers. The nth variants test the
 * element's 1-based position against an an+b expression.
 */
using System;
using System.Diagnostics;
using System.Linq;
using System.Runtime.CompilerServices;
using Infragistics.Reveal.Documents.Core.Html;

namespace Infragistics.Reveal.Documents.Core.CSS.Selectors
{
    internal sealed class StructuralPseudoClassSelector : PseudoClassSelector
    {
        /// <summary>
        /// An nth expression is only used by the four nth types; without one, those types never
        /// match.
        /// </summary>
        public StructuralPseudoClassSelector(StructuralPseudoClassType type, ANPlusBExpression nthExpression = null)
        {
            this.NthExpression = nthExpression;
            this.Type = type;
        }

        public override void Accept(SelectorVisitor visitor)
        {
            visitor.VisitStructuralPseudoClassSelector(this);
        }

        public override bool DoesApplyTo(SelectorQueryInfo info)
        {
            if (info.PseudoElementType != null)
                return false;

            switch (this.Type)
            {
                case StructuralPseudoClassType.Root:
                    // A node with no parent, or whose parent is the document node, counts as the
                    // root.
                    return info.Element.ParentNode == null || info.Element.ParentNode.NodeType == HtmlNodeType.Document;

                case StructuralPseudoClassType.FirstChild:
                    return HtmlUtilities.IsFirst(info.Element);

                case StructuralPseudoClassType.LastChild:
                    return HtmlUtilities.IsLast(info.Element);

                case StructuralPseudoClassType.OnlyChild:
                    // Only-child and only-of-type are both the first and the last of their kind.
                    return HtmlUtilities.IsFirst(info.Element) && HtmlUtilities.IsLast(info.Element);

                case StructuralPseudoClassType.FirstOfType:
                    return HtmlUtilities.IsFirstOfType(info.Element);

                case StructuralPseudoClassType.LastOfType:
                    return HtmlUtilities.IsLastOfType(info.Element);

                case StructuralPseudoClassType.OnlyOfType:
                    return HtmlUtilities.IsFirstOfType(info.Element) && HtmlUtilities.IsLastOfType(info.Element);

                case StructuralPseudoClassType.Empty:
                    // Comments and processing instructions do not count as content, but any other
                    // child does, including text that is only whitespace.
                    if (!info.Element.HasChildNodes)
                        return true;

                    // "Be aware of whitespace causing :empty to not match: it is recommended to strip out such
                    // superfluous whitespace characters in your markup."
                    return !info.Element.ChildNodes.Any(e => e.NodeType != HtmlNodeType.Comment && !e.IsProcessingInstruction);

                case StructuralPseudoClassType.NthChild:
                    return this.IsNth(HtmlUtilities.Get1BasedIndexFromStart(info.Element));

                case StructuralPseudoClassType.NthLastChild:
                    return this.IsNth(HtmlUtilities.Get1BasedIndexFromEnd(info.Element));

                case StructuralPseudoClassType.NthOfType:
                    return this.IsNth(HtmlUtilities.Get1BasedIndexOfTypeFromStart(info.Element));

                case StructuralPseudoClassType.NthLastOfType:
                    return this.IsNth(HtmlUtilities.Get1BasedIndexOfTypeFromEnd(info.Element));

                default:
                    // Any type not listed here matches every element.
                    return true;
            }
        }

        public override bool IsEquivalentTo(Selector other)
        {
            StructuralPseudoClassSelector otherStructural = other as StructuralPseudoClassSelector;
            return otherStructural != null && this.Type == otherStructural.Type
                && object.Equals(this.NthExpression, otherStructural.NthExpression);
        }

        /// <summary>
        /// Checks whether index equals a*n + b for some integer n of at least zero. For example,
        /// with 2n+1 and index 5, c is 4 and n is 2, so it matches; index 4 gives c of 3, which is
        /// not divisible, so it does not. With -n+3, index 2 gives n = 1 (match) and index 4 gives
        /// n = -1 (no match).
        /// </summary>
        private bool IsNth(int index)
        {
            // This assert runs only in debug builds; release builds skip it.
            Debug.Assert(index >= 1);

            if (this.NthExpression == null)
                return false;

            // A missing coefficient or offset counts as zero, so "odd" style expressions must
            // supply both values.
            int a = this.NthExpression.A ?? 0;
            int b = this.NthExpression.B ?? 0;

            // With a zero step, only the exact position b matches, as in ":nth-child(3)".
            if (a == 0)
                return index == b;

            int c = index - b;

            if (c % a != 0)
                return false;

            int n = c / a;
            return n >= 0;
        }

        public ANPlusBExpression NthExpression { get; private set; }

        public StructuralPseudoClassType Type { get; private set; }
    }
}
