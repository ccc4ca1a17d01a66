/*
 * Contract for an MDX axis: an index plus sets that are added and enumerated.
 */
using System.Collections.Generic;

namespace Infragistics.Olap.Xmla
{
    public interface IMdxAxis : IMdxExpression
    {
        IEnumerable<IMdxSet> GetMdxSets();
        void AddSet(IMdxSet mdxSet);
        int AxisIndex { get; set; }
    }
}
