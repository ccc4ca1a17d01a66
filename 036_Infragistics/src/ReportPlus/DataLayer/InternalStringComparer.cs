/*
 * Orders strings ascending or descending by an ordinal comparison that ignores case.
 */
using System;
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DataLayer
{
    internal class InternalStringComparer : IComparer<string>
    {
        private readonly int _multiplier;

        public InternalStringComparer(bool ascending)
        {
            _multiplier = ascending ? 1 : -1;
        }

        public int Compare(string x, string y)
        {
            // string.Compare ranks null below any string, so nulls come first when ascending.
            return string.Compare(x, y, StringComparison.OrdinalIgnoreCase)*_multiplier;
        }
    }
}
