/*
 * Filter info that also carries a settable list of filter elements.
 */
using System.Collections.Generic;

namespace Infragistics.Olap.Xmla
{
    public interface IMdxExtendedFilterInfo : IMdxFilterInfo
    {
        IList<IMdxElement> FilterElements { get; set; }
    }
}
