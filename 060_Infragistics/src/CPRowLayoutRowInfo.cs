/*
 * Describes one row of a row layout, backed by a JSON store. It keeps the row's height fraction
 * under the "hp" key. SetupRowForLayout computes how the row's items wrap into internal rows and
 * how tall each internal row is. The three computed fields stay zero until SetupRowForLayout is
 * called.
 */
using System;
using System.Linq;

namespace Infragistics
{
    public class CPRowLayoutRowInfo : ActivityTrackingBackingStore
    {
        int _numberOfInternalRows;
        int _numberOfItemsPerRow;
        double _rowHeightPerInternalRow;

        public CPRowLayoutRowInfo() : this(null) { }

        public CPRowLayoutRowInfo(CPJSONObject json) : base(null, json) { }


        /// <summary>
        /// Fraction of the available height given to each internal row. A stored 0 reads back as
        /// 0.3, so 0 cannot be kept as an explicit value.
        /// </summary>
        public double HeightPercent
        {
            get
            {
                double res = ResolveDoubleForKey("hp");
                if (res == 0)
                    return 0.3;
                return res;
            }
            set
            {
                SetDoubleProperty("hp", value, null);
            }
        }

        /// <summary>
        /// The base store calls these factories to create instances of this type from JSON or from
        /// an identifier.
        /// </summary>
        protected override ActivityTrackingBackingStore CreateNewBackingStoreObject(CPJSONObject json)
        {
            return new CPRowLayoutRowInfo(json);
        }

        protected override ActivityTrackingBackingStore CreateNewBackingStoreObjectWithId(string identifier)
        {
            return new CPRowLayoutRowInfo() { Identifier = identifier };
        }

        public int NumberOfInternalRows
        {
            get
            {
                return _numberOfInternalRows;
            }
        }

        public int NumberOfItemsPerInternalRow
        {
            get
            {
                return _numberOfItemsPerRow;
            }
        }

        public bool HasGroupedItems { get; set; }

        /// <summary>
        /// If items at equal width would fall below minItemWidth, they wrap into internal rows, and
        /// the per-row count is then rebalanced. For example, 5 items, width 600 and minItemWidth
        /// 150 give itemWidth 120, which yields floor(4) = 4 per row and ceil(5 / 4) = 2 rows. The
        /// count is then rebalanced to ceil(5 / 2) = 3, splitting the items 3 and 2 instead of 4
        /// and 1.
        /// </summary>
        public void SetupRowForLayout(int itemCount, double minItemWidth, double minItemHeight, double width, double height)
        {
            double itemWidth = width / itemCount;
            _numberOfInternalRows = 1;
            _numberOfItemsPerRow = itemCount;

            if (itemWidth < minItemWidth)
            {
                // If width is below minItemWidth at least one item is still placed per line.
                _numberOfItemsPerRow = Math.Max(1, (int)Math.Floor(width / minItemWidth));
                _numberOfInternalRows = (int)Math.Ceiling(itemCount / (double)_numberOfItemsPerRow);
                _numberOfItemsPerRow = (int)Math.Ceiling(itemCount / (double)_numberOfInternalRows);
            }

            if (HasGroupedItems)
            {
                // Grouped items need twice the minimum height per internal row.
                minItemHeight *= 2;
            }

            // Row height is the fraction of the given height, rounded up, but never below the
            // minimum item height. For example, 0.3 of 1000 gives 300.
            _rowHeightPerInternalRow = Math.Max(minItemHeight,(double)Math.Ceiling(HeightPercent * height));
        }

        public double HeightPerInternalRow
        {
            get
            {
                return _rowHeightPerInternalRow;
            }
        }
    }
}
