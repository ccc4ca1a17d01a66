/*
 * Orders doubles ascending or descending, placing NaN before every number when ascending and after
 * every number when descending.
 */
using System;
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DataLayer
{
    internal class InternalDoubleComparer : IComparer<double>
    {
        private readonly int _multiplier;

        public InternalDoubleComparer(bool ascending)
        {
            _multiplier = ascending ? 1 : -1;
        }

        public int Compare(double x, double y)
        {
            if (Double.IsNaN(x))
            {
                if (Double.IsNaN(y))
                    return 0;
                return -1 * _multiplier;
            }

            if (Double.IsNaN(y))
            {
                return 1 * _multiplier;
            }

            // The multiplier of -1 reverses the result, so 1.5 against 2.0 gives -1 ascending and
            // 1 descending.
            return x.CompareTo(y)*_multiplier;
        }
    }
}
