/*
 * Sorts a CPList in place with comparers that pull each item's sort key through a CPSortConverter.
 * The string, numeric and date comparers reverse the order by swapping their operands when
 * descending, not by negating the result. They treat a null string or a zero number or date as "no
 * value". Because the swap happens first, a missing value sorts first ascending and last
 * descending, except for dates with prioritizeDate set. Each Sort method returns the same list
 * instance it was given.
 */
using System;
using System.Collections.Generic;

namespace Infragistics
{
    public class NativeSortUtility
    {
        public static CPList SortListAlpha(CPSortConverter converter, CPList list, bool ascending)
        {
            // The list is reordered in place; the returned reference is the argument itself.
            list.Sort(new StringPropertySortComparer(ascending, converter));
            return list;
        }

        public static CPList SortListNumericDouble(CPSortConverter converter, CPList list, bool ascending)
        {
            list.Sort(new NumericDoublePropertySortComparer(ascending, converter));
            return list;
        }

        public static CPList SortListNumericLong(CPSortConverter converter, CPList list, bool ascending)
        {
            list.Sort(new NumericLongPropertySortComparer(ascending, converter));
            return list;
        }

        public static CPList SortListDate(CPSortConverter converter, CPList list, bool ascending, bool prioritizeDate)
        {
            list.Sort(new DatePropertySortComparer(ascending, converter, prioritizeDate));
            return list;
        }

        public static CPList SortListCustom(CPList list, CPList properties, CustomSortComparisonBlock comparisonBlock)
        {
            list.Sort(new CustomPropertySortComparer(properties, comparisonBlock));
            return list;
        }
    }

    public class CustomPropertySortComparer : System.Collections.Generic.IComparer<Object>
    {
        private CPList _properties;
        private CustomSortComparisonBlock _comparer;

        public CustomPropertySortComparer(CPList properties, CustomSortComparisonBlock comparer)
        {
            _properties = properties;
            _comparer = comparer;
        }

        public int Compare(Object lhs, Object rhs)
        {
            // The block receives the property list unchanged, and its sign convention alone
            // decides the order.
            return _comparer(lhs, rhs, _properties);
        }
    }

    public class StringPropertySortComparer : System.Collections.Generic.IComparer<Object>
    {
        private bool _ascending;
        private CPSortConverter _converter;

        public StringPropertySortComparer(bool ascending, CPSortConverter converter)
        {
            _ascending = ascending;
            _converter = converter;
        }

        public int Compare(Object lhs, Object rhs)
        {
            // Trace descending with original lhs "b" and rhs null: lhsString is null, so the
            // result is -1 and "b" precedes null, putting nulls last; ascending puts them first.
            String lhsString = _converter.GetStringValue(_ascending ? lhs : rhs);
            String rhsString = _converter.GetStringValue(_ascending ? rhs : lhs);
            if (lhsString == null)
            {
                if (rhsString == null)
                {
                    return 0;
                }
                return -1;
            }
            // String.CompareTo uses the current culture, so the order of letters can differ
            // between cultures.
            return lhsString.CompareTo(rhsString);
        }
    }

    public class NumericDoublePropertySortComparer : System.Collections.Generic.IComparer<Object>
    {
        private bool _ascending;
        private CPSortConverter _converter;

        public NumericDoublePropertySortComparer(bool ascending, CPSortConverter converter)
        {
            _ascending = ascending;
            _converter = converter;
        }

        public int Compare(Object lhs, Object rhs)
        {
            // Descending swaps the operands before the zero check, so zero lands last. With
            // original lhs 0 and rhs 5, the comparison becomes 5 vs 0 and returns 1.
            double lhsDouble = _converter.GetNumericDoubleValue(_ascending ? lhs : rhs);
            double rhsDouble = _converter.GetNumericDoubleValue(_ascending ? rhs : lhs);
            // Zero is treated as "no value" and placed first: lhs 0 and rhs 5 gives -1. A non-zero
            // lhs against rhs 0 gives 1, so zero sorts before negative numbers as well.
            if (lhsDouble == 0)
            {
                if (rhsDouble == 0)
                {
                    return 0;
                }
                return -1;
            }
            return rhsDouble == 0 ? 1 : lhsDouble.CompareTo(rhsDouble);
        }
    }

    public class NumericLongPropertySortComparer : System.Collections.Generic.IComparer<Object>
    {
        private bool _ascending;
        private CPSortConverter _converter;

        public NumericLongPropertySortComparer(bool ascending, CPSortConverter converter)
        {
            _ascending = ascending;
            _converter = converter;
        }

        public int Compare(Object lhs, Object rhs)
        {
            // Same rules as the double comparer: zero is treated as no value, first ascending and
            // last descending.
            long lhsLong = _converter.GetNumericLongValue(_ascending ? lhs : rhs);
            long rhsLong = _converter.GetNumericLongValue(_ascending ? rhs : lhs);
            if (lhsLong == 0)
            {
                if (rhsLong == 0)
                {
                    return 0;
                }
                return -1;
            }
            return rhsLong == 0 ? 1 : lhsLong.CompareTo(rhsLong);
        }
    }

    public class DatePropertySortComparer : System.Collections.Generic.IComparer<Object>
    {
        private bool _ascending;
        private bool _prioritizeDate;
        private CPSortConverter _converter;

        public DatePropertySortComparer(bool ascending, CPSortConverter converter, bool prioritizeDate)
        {
            _ascending = ascending;
            _converter = converter;
            _prioritizeDate = prioritizeDate;
        }

        public int Compare(Object lhs, Object rhs)
        {
            // Dates arrive as longs from the converter, with 0 meaning no date; two missing dates
            // compare equal.
            long lhsLong = _converter.GetNumericLongValue(_ascending ? lhs : rhs);
            long rhsLong = _converter.GetNumericLongValue(_ascending ? rhs : lhs);
            if (lhsLong == 0 && rhsLong == 0)
            {
                return 0;
            }
            // With prioritizeDate, a missing date always goes last in both directions. Descending,
            // original lhs 0 and rhs 5 become lhsLong 5 and rhsLong 0, which returns 1, so the
            // missing item follows.
            if (_prioritizeDate)
            {
                if ((_ascending && lhsLong == 0) || (!_ascending && rhsLong == 0))
                {
                    return 1;
                }
                else if ((_ascending && rhsLong == 0) || (!_ascending && lhsLong == 0))
                {
                    return -1;
                }
            }
            else if (lhsLong == 0)
            {
                // Without prioritizeDate, this matches the numeric comparers: missing first
                // ascending, last descending.
                return -1;
            }
            return rhsLong == 0 ? 1 : lhsLong.CompareTo(rhsLong);
        }
    }
}
