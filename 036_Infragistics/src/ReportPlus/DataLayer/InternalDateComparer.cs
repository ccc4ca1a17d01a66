/*
 * Compares two row indexes by the DateTime values they point to in an array, so that lists of
 * indexes can be sorted by a date column.
 */
using System;
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DataLayer
{
    internal class InternalDateComparer : IComparer<int>
    {
        private readonly object[] _array;
        private readonly int _multiplier;

        public InternalDateComparer(bool ascending, object[] array)
        {
            _multiplier = ascending ? 1 : -1;
            _array = array;
        }

        public int Compare(int x, int y)
        {
            var valA = _array[x];
            var valB = _array[y];
            if (valA == null)
            {
                if (valB == null)
                {
                    return 0;
                }
                // Nulls sort before any date when ascending and after every date when descending,
                // and two nulls compare equal.
                return -1*_multiplier;
            }

            if (valB == null)
            {
                return 1*_multiplier;
            }

            return System.DateTime.Compare((System.DateTime) valA, (System.DateTime) valB)*_multiplier;
        }
    }
}
