using System.Runtime.CompilerServices;
using Infragistics.Reveal.Documents.Core.Html;

namespace Infragistics.Reveal.Documents.Core.CSS.Selectors
{
    /// <summary>
    /// Defines the information that is used to determine whether a selector applies to an element.
    /// </summary>
    internal struct SelectorQueryInfo
    {
        public SelectorQueryInfo(CSSStyleSheet parentStyleSheet, HtmlNode element, PseudoElementType? pseudoElementType = null)
        {
            this.Element = element;
            this.ParentStyleSheet = parentStyleSheet;
            this.PseudoElementType = pseudoElementType;
        }

        /// <summary>
        /// The element to check.
        /// </summary>
        public readonly HtmlNode Element;

        /// <summary>
        /// The style sheet that the given element is a child of.
        /// </summary>
        public readonly CSSStyleSheet ParentStyleSheet;

        /// <summary>
        /// The specific pseudo-element that this element is requested for, or null if the element itself (not a
        /// pseudo-element) is requested.
        /// </summary>
        public readonly PseudoElementType? PseudoElementType;
    }
}
