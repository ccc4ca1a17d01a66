/*
 * Root of the selector hierarchy. Each selector supports matching with a reported specificity,
 * structural equivalence, and visitor dispatch. ToString renders a selector by running a
 * serialization visitor over it into a string writer.
 */
using System.IO;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Documents.Core.CSS.Selectors
{
    internal abstract class Selector
    {
        public override string ToString()
        {
            StringWriter output = new StringWriter();

            var context = new SerializationContext(output, true, 2);
            var visitor = new SerializationSelectorVisitor(context);
            this.Accept(visitor);
            output.Flush();

            return output.GetStringBuilder().ToString();
        }

        public abstract void Accept(SelectorVisitor visitor);

        /// <summary>
        /// On success this reports the specificity that applies to the query. On failure callers
        /// get a default value and should ignore it.
        /// </summary>
        public abstract bool DoesApplyTo(SelectorQueryInfo info, out SelectorSpecificity specificity);

        public abstract bool IsEquivalentTo(Selector other);
    }
}
