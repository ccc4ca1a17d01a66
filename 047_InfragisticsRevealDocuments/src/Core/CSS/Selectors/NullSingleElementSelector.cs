/*
 * Provides a single shared selector that matches every query and adds zero specificity, so it can
 * fill a selector slot without changing either the result or the specificity.
 */
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Documents.Core.CSS.Selectors
{
    internal sealed class NullSingleElementSelector : SingleElementSelector
    {
        /// <summary>
        /// The only instance; the private constructor prevents creating others.
        /// </summary>
        public static readonly NullSingleElementSelector Instance = new NullSingleElementSelector();

        private NullSingleElementSelector()
            : base(SelectorSpecificity.Zero)
        {
        }

        public override void Accept(SelectorVisitor visitor)
        {
            visitor.VisitNullSingleElementSelector(this);
        }

        public override bool DoesApplyTo(SelectorQueryInfo info)
        {
            // Matches unconditionally, including pseudo-element requests.
            return true;
        }

        public override bool IsEquivalentTo(Selector other)
        {
            // Any instance counts as equivalent, since only one instance can exist.
            return other is NullSingleElementSelector;
        }
    }
}
