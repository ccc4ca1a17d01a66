/*
 * Provides small helpers for integer ranges and pixel snapping. IntRange is an immutable closed
 * range whose constructor orders its two ends. It can test membership, intersect with another
 * range and clamp against a bound, and it has two lazily built comparers for sorting by start.
 * ComparisonComparer wraps a Comparison delegate so those lambdas can serve as IComparer
 * instances. PixelConverter keeps a logical-to-device factor and its half in step, and its
 * rounding methods each add the adjustment from CalculateDpiOffsetAdjustment to move a value onto
 * a multiple of that factor.
 */
using System;
using System.Collections.Generic;
using System.Collections;
using Infragistics.Win;
using System.Windows.Forms;
using Infragistics.Shared;
using Infragistics.Portable.Runtime;

namespace Infragistics
{
    #region Internal Classes and structures

    #region General structures / classes

    /// <summary>
    /// Represents an inclusive range of integers.
    /// </summary>
    /// <remarks>
    /// <para class="body">
    /// The range is a closed range in that it contains both its starting and ending integer positions.
    /// A range will never contain values smaller than its starting position, or larger than its ending position.
    /// </para>
    /// <para class="body">Most operations performed against ranges will be relative to the range's start value.</para>
    /// </remarks>
    internal struct IntRange : IEquatable<IntRange>
    {
        internal readonly int Start;
        internal readonly int End;

        private static IComparer<IntRange> _startComparer;
        private static IComparer<IntRange> _startThenEarlyEndComparer;

        /// <summary>
        /// Accepts the ends in either order and stores the smaller as Start, so Start &lt;= End
        /// always holds; new IntRange(5, 2) yields Start 2, End 5, and equal ends give a one-value
        /// range.
        /// </summary>
        internal IntRange(int start, int end)
        {
            if (start < end)
            {
                this.Start = start;
                this.End = end;
            }
            else
            {
                this.Start = end;
                this.End = start;
            }
        }

        public override bool Equals(object obj)
        {
            return obj is IntRange && this.Equals((IntRange)obj);
        }

        public override int GetHashCode()
        {
            // Shift "Start" left by 16 bits, this produces hash codes different than
            // a simple XOR (e.g. 0x2 ^ 0x2 = 0x0, same as 0x1 ^ 0x1).
            return (this.Start << 16) ^ this.End;
        }

        public override string ToString()
        {
            return string.Format("{0}-{1}", this.Start, this.End);
        }

        /// <summary>
        /// Created on first access and reused afterwards; orders by Start only, so ranges with
        /// equal starts compare as equal whatever their ends.
        /// </summary>
        internal static IComparer<IntRange> StartComparer
        {
            get
            {
                if (_startComparer == null)
                    _startComparer = new ComparisonComparer<IntRange>((x, y) => x.Start.CompareTo(y.Start));

                return _startComparer;
            }
        }

        /// <summary>
        /// Orders by Start, then by End, so among ranges with the same start the shorter one sorts
        /// first: 3-4 comes before 3-9.
        /// </summary>
        internal static IComparer<IntRange> StartThenEarlyEndComparer
        {
            get
            {
                if (_startThenEarlyEndComparer == null)
                    _startThenEarlyEndComparer = new ComparisonComparer<IntRange>((x, y) =>
                        {
                            int result = x.Start.CompareTo(y.Start);

                            if (result == 0)
                                result = x.End.CompareTo(y.End);

                            return result;
                        });

                return _startThenEarlyEndComparer;
            }
        }

        /// <summary>
        /// Both ends count as inside: for 2-5, values 2 and 5 return true and 6 returns false.
        /// </summary>
        internal bool ContainsInclusive(int value)
        {
            return this.Start <= value && value <= this.End;
        }

        /// <summary>
        /// Returns null only when the ranges do not overlap at all; ranges that share just an
        /// endpoint intersect in a single value, so 1-5 with 5-9 gives 5-5.
        /// </summary>
        internal IntRange? GetInclusiveIntersection(IntRange other)
        {
            if (this.End < other.Start || this.Start > other.End)
                return null;

            int intersectionStart = this.Start < other.Start ? other.Start : this.Start;
            int intersectionEnd = this.End < other.End ? this.End : other.End;

            var intersection = new IntRange(intersectionStart, intersectionEnd);
            return intersection;
        }

        /// <summary>
        /// Clamps the range so nothing lies below minimum. 2-8 with minimum 5 gives 5-8, and a
        /// range wholly below, such as 2-3, collapses to 5-5. A range already at or above minimum
        /// comes back unchanged.
        /// </summary>
        internal IntRange Max(int minimum)
        {
            if (this.Start >= minimum)
                return this;

            int range2Start = minimum;
            int range2End = this.End < minimum ? minimum : this.End;

            var range2 = new IntRange(range2Start, range2End);
            return range2;
        }

        /// <summary>
        /// Mirror of Max for an upper bound: 2-8 with maximum 5 gives 2-5, and 7-9 collapses to
        /// 5-5.
        /// </summary>
        internal IntRange Min(int maximum)
        {
            if (this.End <= maximum)
                return this;

            int range2Start = this.Start < maximum ? this.Start : maximum;
            int range2End = maximum;

            var range2 = new IntRange(range2Start, range2End);
            return range2;
        }

        [ClientName("equalsOther")]
        public bool Equals(IntRange other)
        {
            return this.Start == other.Start && this.End == other.End;
        }

        private class StartComparerImpl : IComparer<IntRange>
        {
            public int Compare(IntRange x, IntRange y)
            {
                return x.Start.CompareTo(y.Start);
            }
        }

        private class StartThenEndComparerImpl : IComparer<IntRange>
        {
            public int Compare(IntRange x, IntRange y)
            {
                int result = x.Start.CompareTo(y.Start);

                if (result == 0)
                    result = x.End.CompareTo(y.End);

                return result;
            }
        }
    }

    #endregion // General structures / classes

    #region Helper classes

    /// <summary>
    /// Adapts a Comparison delegate to the Comparer&lt;T&gt; base so a lambda can be passed
    /// wherever an IComparer&lt;T&gt; is needed; Compare just invokes the stored delegate.
    /// </summary>
    internal class ComparisonComparer<T> : System.Collections.Generic.Comparer<T>
    {
        private readonly Comparison<T> _comparison;

        internal ComparisonComparer(Comparison<T> comparison)
        {
            this._comparison = comparison;
        }

        public override int Compare(T x, T y)
        {
            return this._comparison(x, y);
        }
    }

    /// <summary>
    /// Snaps logical values to whole device pixels.
    /// </summary>
    internal class PixelConverter
    {
        /// <summary>
        /// Device pixel size in logical units; the default of 1 snaps to whole logical units.
        /// </summary>
        private double _LogicalToDevicePixelFactor = 1d;
        private double _HalfLogicalToDevicePixelFactor = 0.5;

        internal double LogicalToDevicePixelFactor
        {
            get { return _LogicalToDevicePixelFactor; }
            // Setting the factor also refreshes the cached half, which
            // CalculateDpiOffsetAdjustment uses as its round-to-nearest threshold.
            set
            {
                _LogicalToDevicePixelFactor = value;
                _HalfLogicalToDevicePixelFactor = value / 2d;
            }
        }

        /// <summary>
        /// Returns the amount to add to value so it lands on a multiple of the factor. With factor
        /// 1.25, value 3.0 leaves remainder 0.5. That is below the half (0.625), so the result is
        /// -0.5, giving 2.5. Value 3.5 leaves remainder 1.0, so the result is 1.25 - 1.0 = 0.25,
        /// giving 3.75. With alwaysRoundUp, 3.0 gets 0.75 and becomes 3.75.
        /// </summary>
        internal double CalculateDpiOffsetAdjustment(double value, bool alwaysRoundUp = false)
        {
            // C# % keeps the sign of value, so -3.0 with factor 1.25 gives -0.5; the branches
            // below handle that sign.
            double remainder = value % _LogicalToDevicePixelFactor;

            if (CoreUtilities.AreClose(remainder, 0d))
                return 0d;

            // A remainder within tolerance of a whole factor is treated as already aligned, so
            // floating point residue does not add a full pixel.
            if (CoreUtilities.AreClose(Math.Abs(remainder), _LogicalToDevicePixelFactor))
                return 0d;

            if (alwaysRoundUp)
            {
                // For negative values the remainder is negative, so subtracting it moves toward
                // positive infinity: -3.0 becomes -2.5.
                if (remainder < 0d)
                    return -remainder;

                return _LogicalToDevicePixelFactor - remainder;
            }

            if (Math.Abs(remainder) < _HalfLogicalToDevicePixelFactor)
                return -remainder;

            // Math.Sign sets the direction so rounding goes away from zero on both sides:
            // remainder 1.0 gives +0.25, and remainder -1.0 gives -0.25.
            return Math.Sign(remainder) * _LogicalToDevicePixelFactor - remainder;
        }

        /// <summary>
        /// When minValue is given, the value is first raised to at least that minimum and then
        /// rounded to the nearest device pixel.
        /// </summary>
        internal double RoundToIntegralDevicePixel(double value, int? minValue = null)
        {
            if (minValue.HasValue)
                return RoundToIntegralDevicePixel(Math.Max(value, (double)minValue.Value));

            return RoundToIntegralDevicePixel(value);
        }

        internal double RoundToIntegralDevicePixel(double value)
        {
            return value + CalculateDpiOffsetAdjustment(value, false);
        }

        internal double SnapUp(double value)
        {
            return value + CalculateDpiOffsetAdjustment(value, true);
        }

        /// <summary>
        /// Same result as RoundToIntegralDevicePixel: the nearest multiple, with a remainder of
        /// exactly half going away from zero.
        /// </summary>
        internal double Snap(double value)
        {
            return value + CalculateDpiOffsetAdjustment(value, false);
        }
    }

    #endregion // Helper classes

    #endregion Internal Classes and structures
}
