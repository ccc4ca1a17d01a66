using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Documents.Core.CSS.Selectors
{
    /// <summary>
    /// Represents an individual element selector component that shall not contain any combinators. A simple
    /// element selector may be part of a sequence of simple selectors.
    /// </summary>
    internal abstract class SimpleSelector : SingleElementSelector
    {
        /// <summary>
        /// Simple selectors are the only kind that may appear inside a SimpleSelectorSequence or a
        /// negation.
        /// </summary>
        public SimpleSelector(SelectorSpecificity specificity)
            : base(specificity)
        {
        }

        public SimpleSelectorSequence WithClass(string className)
        {
            // Produces a sequence that matches only when this selector and the class both match.
            return new SimpleSelectorSequence(this, new ClassSelector(className));
        }
    }
}
