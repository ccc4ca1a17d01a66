/*
 * Contract for an MDX set: elements added and enumerated, an enabled flag, and cloning into a new
 * set.
 */
using System.Collections.Generic;

namespace Infragistics.Olap.Xmla
{
    public interface IMdxSet : IMdxExpression
    {
        IEnumerable<IMdxElement> GetMdxElements();
        void AddElement(IMdxElement mdxElement);
        bool IsEnabled { get; set; }
        IMdxSet Clone();
    }
}
