/*
 * Base for selectors that describe one element and have a fixed specificity. It turns the plain
 * matching test of its subclasses into the specificity-reporting test that Selector defines.
 */
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Documents.Core.CSS.Selectors
{
    /// <summary>
    /// Matches a single element to a various rule constraints, such as type, class, etc.
    /// </summary>
    internal abstract class SingleElementSelector : Selector
    {
        public SingleElementSelector(SelectorSpecificity specificity)
        {
            this.Specificity = specificity;
        }

        /// <summary>
        /// Set once by the constructor; combinators and sequences add these values together to get
        /// their own.
        /// </summary>
        public readonly SelectorSpecificity Specificity;

        /// <summary>
        /// Sealed so that every subclass reports its fixed Specificity on a match, and
        /// default(SelectorSpecificity) otherwise.
        /// </summary>
        public sealed override bool DoesApplyTo(SelectorQueryInfo info, out SelectorSpecificity specificity)
        {
            if (this.DoesApplyTo(info))
            {
                specificity = this.Specificity;
                return true;
            }

            specificity = default(SelectorSpecificity);
            return false;
        }

        /// <summary>
        /// Subclasses implement only the yes/no test; specificity handling stays in the wrapper
        /// above.
        /// </summary>
        public abstract bool DoesApplyTo(SelectorQueryInfo info);
    }
}
