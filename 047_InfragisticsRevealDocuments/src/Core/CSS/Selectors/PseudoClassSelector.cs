/*
 * Gives every pseudo-class selector the specificity of one class, 0:1:0.
 */
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Documents.Core.CSS.Selectors
{
    internal abstract class PseudoClassSelector : SimpleSelector
    {
        protected PseudoClassSelector()
            : base(new SelectorSpecificity(0, 1, 0))
        {
        }
    }
}
