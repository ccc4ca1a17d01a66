/*
 * Holds one section's vertical geometry for the grid layout engine and answers row-top,
 * full-row-height and row-at-y questions. Rows share RowHeight until SetRowHeights splits them
 * into buckets of 25. Each bucket keeps per-row heights and a cached sum of full heights, so a row
 * top costs one add per earlier bucket plus at most 24 row lookups. A stored -1 means unknown and
 * reads as RowHeight until the listener is asked. Methods that change a height return the change
 * in full height, so the engine can resize the content.
 */
using System;

namespace Infragistics
{
    /// <summary>
    /// The grid stores a collection of these in order to describe sections in a grid layout
    /// calculation.  The engine creates them based on the required layout and saves them for cached
    /// layout lookups later.
    /// </summary>
    public class CPGridSectionInfo
    {
        public double HeaderHeight;
        public double FooterHeight;
        public int NumberOfRows;
        public int SectionIndex;
        public double RowHeight;
        /// <summary>
        /// Sum of the full row heights (height, separator and spacing) of each bucket, kept in step
        /// by SetRowHeight and AddRow; GetRowTop and GetRowIndexForLocation skip whole buckets with
        /// it.
        /// </summary>
        private double[] _bucketHeights;
        /// <summary>
        /// One double[] per bucket of up to _rowHeightsBucketSize rows. An entry of -1 marks an
        /// unknown height, and a fresh entry is 0 until SetRowHeight fills it. Null means every row
        /// uses RowHeight.
        /// </summary>
        private CPList _rowHeightBuckets;
        private int _rowHeightsBucketSize;
        /// <summary>
        /// Row count of the last bucket; AddRow appends into that bucket while it is below the
        /// bucket size and starts a new one otherwise.
        /// </summary>
        private int _sizeOfLastBucket;

        /// <summary>
        /// Per-row flags, allocated only when the data source supports stretch rows; IsStretchRow
        /// treats a null array as all false.
        /// </summary>
        public bool[] StretchRows;
        public double RowSeparatorHeight;
        public double RowSpacing;
        public double Offset;
        public double TotalHeight;

        /// <summary>
        /// Used in the CategorySeries in the chart to correctly calculate a section given its flattened index path.
        /// </summary>
        public int AbsoluteStartRowIndex;
        public bool ExcludeRowSpacingOnTopAndBottom;

        /// <summary>
        /// Asked for a row's height as (row, section); an answer of -1 keeps the default RowHeight.
        /// </summary>
        public CPGridViewRowHeightBlock RowHeightListener;

        /// <summary>
        /// Indicates whether the last row's row separator should ignored when resolving the size for a full row.
        /// </summary>
        public bool IgnoreLastRowSeparator;

        public CPGridSectionInfo()
        {
            _rowHeightsBucketSize = 25;
        }

        /// <summary>
        /// Section header rows start at Offset and footer rows end the section. A data row starts
        /// after the header and the leading RowSpacing, plus the full heights of every earlier row.
        /// With buckets, index 53 is bucket 2, position 3: the sums of buckets 0 and 1 are added,
        /// then the full heights of rows 52, 51 and 50.
        /// </summary>
        public double GetRowTop(int index)
        {
            if (index == CPGridView.CPGRIDVIEWCELL_SECTION_HEADER_ROW_INDEX)
            {
                return Offset;
            }

            if (index == CPGridView.CPGRIDVIEWCELL_SECTION_FOOTER_ROW_INDEX)
            {
                return Offset + TotalHeight - FooterHeight;
            }

            var top = Offset + HeaderHeight;

            if (!ExcludeRowSpacingOnTopAndBottom)
            {
                top += RowSpacing;
            }

            if (_rowHeightBuckets == null)
            {
                // Without buckets every row has the same full height, so row 0's full height times
                // the index gives the top.
                var rowHeight = GetFullRowHeight(0);
                top += rowHeight * index;
            }
            else
            {
               int bucket = GetBucketForRowIndex(index);

                for (int i = 0; i < bucket; i++)
                {
                    top += _bucketHeights[i];
                }

                {
                    int prevBucketIndex = GetBucketIndexForRowIndex(index);
                    for (int i = 1; i <= prevBucketIndex; i++)
                    {
                       top += GetFullRowHeight(index - i);
                    }
                }
            }

            return top;
        }

        public int GetAbsoluteRowIndex(int row)
        {
            return AbsoluteStartRowIndex + row;
        }

        public double GetSectionTop()
        {
            return Offset;
        }

        public double GetSectionBottom()
        {
            return Offset + TotalHeight;
        }

        public bool IsStretchRow(int index)
        {
            if (StretchRows == null || index < 0)
            {
                return false;
            }

            return StretchRows[index];
        }

        /// <summary>
        /// Returns the raw row height without separator or spacing; both an unknown (-1) entry and
        /// a section without buckets fall back to RowHeight.
        /// </summary>
        public double GetRowHeight(int index)
        {
            if (index == CPGridView.CPGRIDVIEWCELL_SECTION_HEADER_ROW_INDEX)
            {
                return HeaderHeight;
            }

            if (index == CPGridView.CPGRIDVIEWCELL_SECTION_FOOTER_ROW_INDEX)
            {
                return FooterHeight;
            }

            if (_rowHeightBuckets == null || _rowHeightBuckets.Count == 0)
            {
                return RowHeight;
            }

            double height = GetBucketRowHeightForIndex(index);

            if (height == -1)
            {
                height = RowHeight;
            }

            return height;
        }

        /// <summary>
        /// Allocates ceil(rowCount / 25) buckets, the last holding the remainder. For 60 rows the
        /// ratio is 2.4, giving 3 buckets with the last sized round(0.4 × 25) = 10; 50 rows give 2
        /// full buckets. Every height and bucket sum starts at 0. Zero rows leave no buckets and a
        /// last size of 25, so AddRow opens a new bucket.
        /// </summary>
        public void SetRowHeights(int rowCount)
        {
            double ratio = rowCount / (double)_rowHeightsBucketSize;
            double partial = ratio - (int)ratio;
            int numberOfBuckets = (int)(ratio - partial);

            _sizeOfLastBucket = _rowHeightsBucketSize;
            if (partial > 0)
            {
                numberOfBuckets += 1;
                _sizeOfLastBucket = (int)Math.Round(partial * _rowHeightsBucketSize);
            }

            _bucketHeights = new double[numberOfBuckets];
            _rowHeightBuckets = new CPList();

            for (int i = 0; i < numberOfBuckets; i++)
            {
                int size = _rowHeightsBucketSize;
                if (i == numberOfBuckets - 1)
                {
                    size = _sizeOfLastBucket;
                }

                double[] bucket = new double[size];
                _rowHeightBuckets.Add(bucket);
            }
        }

        /// <summary>
        /// Integer bucket number of a row, e.g. row 53 → bucket 2.
        /// </summary>
        int GetBucketForRowIndex(int index)
        {
            double ratio = index / (double)_rowHeightsBucketSize;
            double partial = ratio - (int)ratio;
            return (int)(ratio - partial);
        }

        /// <summary>
        /// Position within the bucket; the fraction times the bucket size is rounded to cancel
        /// floating error, e.g. row 53 → 0.12 × 25 = 3.
        /// </summary>
        int GetBucketIndexForRowIndex(int index)
        {
            double ratio = index / (double)_rowHeightsBucketSize;
            return (int)Math.Round((ratio - (int)ratio) * _rowHeightsBucketSize);
        }

        double[] ResolveBucketArrayForIndex(int index)
        {
            return (double[])_rowHeightBuckets[GetBucketForRowIndex(index)];
        }

        double GetBucketRowHeightForIndex(int index)
        {
            return ResolveBucketArrayForIndex(index)[GetBucketIndexForRowIndex(index)];
        }

        /// <summary>
        /// Stores a raw height and moves the bucket sum by the change in the row's full height,
        /// returning that change; TotalHeight is left to the caller. For example, an unknown row
        /// (read as 40) with separator 1 has full height 41; storing 60 gives 61, so the bucket
        /// grows by 20. A fresh entry of 0 has full height 0, so the first store adds the row's
        /// whole full height.
        /// </summary>
        public double SetRowHeight(int index, double value)
        {
            int bucketIndex = GetBucketForRowIndex(index);
            int bucketRowIndex = GetBucketIndexForRowIndex(index);

            double[] bucket = (double[])_rowHeightBuckets[bucketIndex];

            // Read before the store so the old full height can be taken out of the bucket sum.
            double prevActualHeight = GetFullRowHeight(index);

            bucket[bucketRowIndex] = value;

            double bucketHeight = _bucketHeights[bucketIndex];
            double prevBucket = bucketHeight;
            bucketHeight -= prevActualHeight;
            bucketHeight += GetFullRowHeight(index);
            _bucketHeights[bucketIndex] = bucketHeight;

            double diff = bucketHeight - prevBucket;

            return diff;
        }

        /// <summary>
        /// Resolves a row still marked unknown by asking the listener. The change is also applied
        /// to TotalHeight and returned, so Render can sum how much the visible rows grew. Known
        /// rows, a listener answer of -1 and sections without buckets give 0.
        /// </summary>
        public double EnsureRowHeight(int index)
        {
            if (RowHeightListener != null && _rowHeightBuckets != null)
            {
                var prevValue = GetBucketRowHeightForIndex(index);
                if (prevValue == -1)
                {
                    double newHeight = RowHeightListener(index, SectionIndex);
                    if (newHeight != -1)
                    {
                        var diff = SetRowHeight(index, newHeight);
                        TotalHeight += diff;
                        return diff;
                    }
                }
            }

            return 0;
        }

        /// <summary>
        /// Space a row occupies: height plus separator plus RowSpacing. The last row drops its
        /// separator when IgnoreLastRowSeparator is set and its spacing when
        /// ExcludeRowSpacingOnTopAndBottom is set. For example, height 40, separator 1 and spacing
        /// 4 give 45. A zero height yields 0, so such a row takes no separator or spacing either.
        /// </summary>
        public double GetFullRowHeight(int index)
        {
            double height = GetRowHeight(index);

            if (height == 0)
            {
                return 0;
            }

            double fullHeight = height + RowSeparatorHeight;

            if (IgnoreLastRowSeparator && index == NumberOfRows - 1 && RowSeparatorHeight > 0)
            {
                fullHeight -= RowSeparatorHeight;
            }

            if (!ExcludeRowSpacingOnTopAndBottom || index != NumberOfRows - 1)
            {
                fullHeight += RowSpacing;
            }

            return fullHeight;
        }

        /// <summary>
        /// Height of the separator cell drawn under the row; 0 for the last row when
        /// IgnoreLastRowSeparator holds.
        /// </summary>
        public double GetRowSepHeightForRow(int index)
        {
            return (IgnoreLastRowSeparator && index == NumberOfRows - 1 && RowSeparatorHeight > 0) ? 0 : RowSeparatorHeight;
        }

        /// <summary>
        /// Maps a content y, first rounded up, to a row. Returns -1 inside the section header and
        /// -2 when no row is found (past the last bucket, or no rows); Render turns these into the
        /// first and the last row.
        /// </summary>
        public int GetRowIndexForLocation(double y)
        {
            y = (double)Math.Ceiling(y);

            if (y >= Offset && y <= Offset + HeaderHeight)
            {
                return -1;
            }

            if (_rowHeightBuckets == null)
            {
                // Uniform rows: the distance below the header is divided by the full row height
                // and clamped to the last row, e.g. full height 45 and y 100 below the header →
                // row 2.
                var rowHeight = GetFullRowHeight(0);

                y -= Offset + HeaderHeight;
                var row = (int)(y / rowHeight);

                if (row >= NumberOfRows)
                {
                    row = NumberOfRows - 1;
                }

                return row;
            }
            else if (NumberOfRows > 0)
            {
                int numberOfBuckets = _bucketHeights.Length;
                double top = GetRowTop(0);

                // Walks the bucket sums from the first row's top; only the bucket containing y is
                // searched row by row.
                for (int q = 0; q < numberOfBuckets; q++)
                {
                    double height = _bucketHeights[q];

                    double tempTop = top;
                    double bottom = tempTop + height;

                    if (y >= tempTop && y <= bottom)
                    {
                        int indexOfRow = q * _rowHeightsBucketSize;
                        int size = _rowHeightsBucketSize;
                        if (q == numberOfBuckets - 1)
                        {
                            size = _sizeOfLastBucket;
                        }

                        for (int w = 0; w < size; w++)
                        {
                            int index = indexOfRow + w;
                            double tt = GetRowTop(index);
                            double tb = tt + GetFullRowHeight(index);

                            if (y >= tt && y <= tb)
                            {
                                return index;
                            }
                            else
                            {
                                // y falls in a gap before this row, so this next row down is
                                // chosen.
                                if (y < tt)
                                {
                                    return index;
                                }
                            }
                        }
                    }
                    else
                    {
                        // y lies above this bucket, so its first row is returned.
                        if (y < tempTop)
                        {
                            return q * _rowHeightsBucketSize;
                        }

                        top += height;
                    }
                }
            }

            return -2;
        }

        /// <summary>
        /// Appends a row and returns how much the section grew. Its height comes from the listener
        /// when shouldLoadCell is set, otherwise -1 (unknown, read as RowHeight). Relies on the
        /// buckets that SetRowHeights creates.
        /// </summary>
        public double AddRow(bool shouldLoadCell)
        {
            var rowIndex = NumberOfRows;
            // Taken before NumberOfRows grows, because the last-row rules for separator and
            // spacing stop applying to this row once another row follows it.
            var prevLastFullHeight = rowIndex > 0 ? GetFullRowHeight(rowIndex - 1) : 0;

            NumberOfRows++;

            var rowHeight = -1D;
            if (shouldLoadCell)
            {
                rowHeight = RowHeightListener(rowIndex, SectionIndex);
            }

            if (_sizeOfLastBucket < _rowHeightsBucketSize)
            {
                int index = _rowHeightBuckets.Count - 1;
                double[] lastBucket = ArrayUtility.AddToArray(rowHeight, (double[])_rowHeightBuckets[index]);
                _rowHeightBuckets[index] = lastBucket;
                _sizeOfLastBucket++;

                var bucketTotalHeight = _bucketHeights[index];
                bucketTotalHeight += GetFullRowHeight(rowIndex);
                _bucketHeights[index] = bucketTotalHeight;
            }
            else
            {
                double[] newBucket = new double[1];
                _sizeOfLastBucket = 1;
                newBucket[0] = rowHeight;
                _rowHeightBuckets.Add(newBucket);
                _bucketHeights = ArrayUtility.AddToArray(GetFullRowHeight(rowIndex), _bucketHeights);
            }

            var lastDiff = 0D;
            if (rowIndex > 0)
            {
                // The former last row may now count its separator and spacing.
                lastDiff = GetFullRowHeight(rowIndex - 1) - prevLastFullHeight;
                // For example, with IgnoreLastRowSeparator and separator 1, the former last row
                // goes from 40 to 41, so its bucket, TotalHeight and the returned value each gain
                // 1.
                _bucketHeights[GetBucketForRowIndex(rowIndex - 1)] += lastDiff;
                TotalHeight += lastDiff;
            }

            rowHeight = GetFullRowHeight(rowIndex);

            TotalHeight += rowHeight;

            return rowHeight + lastDiff;
        }

        /// <summary>
        /// Asks the listener again for a row's height and applies it; an answer of -1 is stored as
        /// unknown and reads as RowHeight. Returns 0 when there is no listener.
        /// </summary>
        public double UpdateRowAtIndex(int index)
        {
            if (RowHeightListener != null)
            {
                var newHeight = RowHeightListener(index, SectionIndex);
                // The shift is SetRowHeight's returned change of full height.
                var shift = SetRowHeight(index, newHeight);

                TotalHeight += shift;

                return shift;
            }

            return 0;
        }

        /// <summary>
        /// Marks the row unknown, so it reads as RowHeight until the next EnsureRowHeight asks the
        /// listener. The returned change (default minus old height) is already applied to
        /// TotalHeight. Rows at or past NumberOfRows, and sections without buckets, are left alone.
        /// </summary>
        public double MarkRowHeightDirty(int index)
        {
            if (_rowHeightBuckets != null && NumberOfRows > index)
            {
                var diff = SetRowHeight(index, -1);
                TotalHeight += diff;
                return diff;
            }

            return 0;
        }
    }
}
