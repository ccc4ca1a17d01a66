/*
 * Sorts ISeries by ascending Index; when either side is null the pair counts as equal, so nulls
 * get no fixed place in the order.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
    internal class ISeriesSortComparer : IComparer<ISeries>
    {
        int IComparer<ISeries>.Compare(ISeries x, ISeries y)
        {
            if (x == null || y == null)
                return 0;

            return x.Index.CompareTo(y.Index);
        }
    } 
}
