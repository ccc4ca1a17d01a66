/*
 * Stores a sorted set of integers as a list of inclusive ranges kept sorted and non-overlapping,
 * so that runs of consecutive values take a single entry. Lookups, insertions and removals first
 * locate the relevant range with the binary search in FindRangeIndex, whose negative complement
 * result tells callers where a missing value would go. Additions merge with any range that
 * overlaps or touches the new bounds, while removals trim, split or delete ranges. Changing paths
 * mark the cached item count dirty, and ItemCount recomputes it lazily on its next read.
 */
using System;
using System.Collections.Generic;

namespace Infragistics.Reveal.Documents.Excel
{
    // Sorted list of integers implemented as a list of index ranges
    // E.g. a list containing (0, 1, 2, 3, 4, 10, 15, 16, 17) is stored as [(0, 4), (10, 10), (15, 17)]
    // This could be more memory efficient for list containing many consecutive indices
    internal class SortedIntRangeList
    {
        // Marker for _itemCount that indicates the number of items in the list is changed
        // and needs to be recalculated
        private const int DirtyItemCount = -1;

        // Cached number of items (inside the list of ranges) in the list
        private int _itemCount;

        // List of ranges in the SortedIntRangeList
        // Ranges are sorted and they do not overlap
        private List<IntRange> _ranges;

        internal SortedIntRangeList()
        {
            _ranges = new List<IntRange>();
            // Starts dirty rather than zero; the first ItemCount read sums the empty range list
            // and caches 0.
            _itemCount = DirtyItemCount;
        }

        internal int ItemCount
        {
            get
            {
                // The sum is rebuilt only after a change marked the cache stale; for example
                // ranges (0,4) and (15,17) give 5 + 3 = 8.
                if (_itemCount == DirtyItemCount)
                {
                    _itemCount = 0;
                    for (int rangeIndex = 0; rangeIndex < _ranges.Count; rangeIndex++)
                    {
                        _itemCount += _ranges[rangeIndex].Count;
                    }
                }

                return _itemCount;
            }
        }

        internal int RangeCount
        {
            get
            {
                return _ranges.Count;
            }
        }

        #region IntRange

        // Range of indices represented as continuous range of indices starting at Start index and ending at End index
        // Both Start and End indices are inclusive
        private struct IntRange
        {
            internal int Start;
            internal int End;

            internal IntRange(int start, int end)
            {
                Start = start;
                End = end;
            }

            // Number of items represented by the range
            internal int Count
            {
                // Both ends are inclusive, so (10,10) counts 1 and (15,17) counts 3.
                get { return End - Start + 1; }
            }

            public override string ToString()
            {
                return string.Format("{0}-{1}", Start, End);
            }
        }

        #endregion // IntRange

        internal void Add(int itemIndex)
        {
            AddRange(itemIndex, itemIndex);
        }

        /// <summary>
        /// Adds every integer from startItemIndex through endItemIndex; the bounds are taken in
        /// ascending order, with no swap as in RemoveRange.
        /// </summary>
        internal void AddRange(int startItemIndex, int endItemIndex)
        {
            // Probing one below the start and one above the end finds ranges that merely touch the
            // new bounds so they merge: with (0,4),(10,10),(15,17), AddRange(5,9) finds range 0
            // for 4 and range 1 for 10 and produces (0,10),(15,17).
            int startRangeIndex = this.FindRangeIndex(startItemIndex - 1);
            int endRangeIndex = this.FindRangeIndex(endItemIndex + 1);

            // Equal results mean either one range already spans start-1 through end+1, so nothing
            // changes, or both probes fall in the same gap, so a new range is inserted there;
            // Add(12) on the ranges above gets ~2 twice and inserts (12,12) at index 2.
            if (startRangeIndex == endRangeIndex)
            {
                if (startRangeIndex < 0)
                {
                    int rangeIndex = ~startRangeIndex;
                    _ranges.Insert(rangeIndex, new IntRange(startItemIndex, endItemIndex));
                }
            }
            else
            {
                // With no range at start-1 the first range after that point is reused; a found
                // range lends its Start so the merged range begins there.
                if (startRangeIndex < 0)
                {
                    startRangeIndex = ~startRangeIndex;
                }
                else
                {
                    startItemIndex = _ranges[startRangeIndex].Start;
                }

                if (endRangeIndex < 0)
                {
                    // ~endRangeIndex is the first range past end+1, so one less is the last range
                    // the new bounds reach.
                    endRangeIndex = ~endRangeIndex - 1;
                }
                else
                {
                    endItemIndex = _ranges[endRangeIndex].End;
                }

                // With the start insertion point past the last range there is no range to reuse,
                // so the merged bounds are appended.
                if (startRangeIndex == _ranges.Count)
                {
                    _ranges.Add(new IntRange(startItemIndex, endItemIndex));
                }
                else
                {
                    // IntRange is a struct, so the indexer returns a copy and the edited copy must
                    // be written back or the change is lost; every range edit in Remove and
                    // RemoveRange follows the same write-back.
                    IntRange mergeRange = _ranges[startRangeIndex];
                    mergeRange.Start = startItemIndex;
                    mergeRange.End = endItemIndex;
                    _ranges[startRangeIndex] = mergeRange;

                    // Ranges after startRangeIndex up to endRangeIndex now lie inside the merged
                    // range; removing from the highest index down keeps the indexes still to be
                    // removed valid.
                    for (int rangeIndex = endRangeIndex; rangeIndex > startRangeIndex; rangeIndex--)
                    {
                        _ranges.RemoveAt(rangeIndex);
                    }
                }
            }

            _itemCount = DirtyItemCount;
        }

        internal void Clear()
        {
            _ranges.Clear();
            // An empty list has a known count of 0, so the cache is set directly instead of marked
            // dirty.
            _itemCount = 0;
        }

        internal bool Contains(int itemIndex)
        {
            return this.FindRangeIndex(itemIndex) >= 0;
        }

        // Find index of range containing item at itemIndex or ~(index of range where the item should be inserted)
        private int FindRangeIndex(int itemIndex)
        {
            List<IntRange> ranges = _ranges;

            // Do binary search
            int lowRangeIndex = 0;
            int highRangeIndex = ranges.Count - 1;
            int rangeIndex = 0;

            while (lowRangeIndex <= highRangeIndex)
            {
                // A range starting above the value sends the search left, one ending below it
                // sends it right, otherwise the value lies inside the middle range.
                rangeIndex = (lowRangeIndex + highRangeIndex) / 2;
                IntRange range = ranges[rangeIndex];

                if (range.Start > itemIndex)
                {
                    highRangeIndex = rangeIndex - 1;
                }
                else if (range.End < itemIndex)
                {
                    lowRangeIndex = rangeIndex + 1;
                }
                else
                {
                    return rangeIndex;
                }
            }

            // low ends at the first range whose Start exceeds itemIndex; the bitwise complement
            // makes it negative even for index 0, and callers undo it with ~ again, so searching
            // 12 in (0,4),(10,10),(15,17) returns ~2, which is -3.
            return ~lowRangeIndex;            
        }

        /// <summary>
        /// Gets the value at a zero-based position by subtracting whole range sizes: position 6 in
        /// (0,4),(10,10),(15,17) skips 5, then 1, and returns 15; a position at or past the item
        /// count gives null.
        /// </summary>
        internal int? GetItemAt(int offset)
        {
            foreach (IntRange range in _ranges)
            {
                int rangeCount = range.Count;

                if (rangeCount > offset)
                {
                    return range.Start + offset;
                }

                offset -= rangeCount;
            }

            return null;
        }

        internal int GetRangeStart(int rangeIndex)
        {
            return _ranges[rangeIndex].Start;
        }

        internal int GetRangeEnd(int rangeIndex)
        {
            return _ranges[rangeIndex].End;
        }

        /// <summary>
        /// Yields values lazily from the live range list; changing the list while enumerating makes
        /// the List enumerator throw on its next step.
        /// </summary>
        internal IEnumerable<int> GetItems()
        {
            foreach (IntRange range in _ranges)
            {
                for (int itemIndex = range.Start; itemIndex <= range.End; itemIndex++)
                {
                    yield return itemIndex;
                }
            }
        }

        /// <summary>
        /// Returns false and leaves the cache alone when no range holds the value; otherwise the
        /// containing range is deleted, shortened at one end or split.
        /// </summary>
        internal bool Remove(int itemIndex)
        {
            int rangeIndex = this.FindRangeIndex(itemIndex);
            if (rangeIndex < 0)
            {
                return false;
            }
            
            _itemCount = DirtyItemCount;

            IntRange containingRange = _ranges[rangeIndex];

            if (containingRange.Count == 1)
            {
                _ranges.RemoveAt(rangeIndex);
            }
            else if (containingRange.Start == itemIndex)
            {
                containingRange.Start = itemIndex + 1;
                _ranges[rangeIndex] = containingRange;
            }
            else if (containingRange.End == itemIndex)
            {
                containingRange.End = itemIndex - 1;
                _ranges[rangeIndex] = containingRange;
            }
            else
            {
                // Removing 16 from (15,17) leaves (15,15) and inserts (17,17) right after it,
                // keeping the list sorted.
                int containingRangeEnd = containingRange.End;

                containingRange.End = itemIndex - 1;
                _ranges[rangeIndex] = containingRange;

                _ranges.Insert(rangeIndex + 1, new IntRange(itemIndex + 1, containingRangeEnd));                
            }

            return true;
        }

        /// <summary>
        /// Removes by position rather than by value; a position past the last item gets null from
        /// GetItemAt, so nothing is removed.
        /// </summary>
        internal void RemoveAt(int itemOffset)
        {
            int? itemIndex = GetItemAt(itemOffset);
            if (itemIndex != null)
            {
                Remove((int)itemIndex);
            }
        }

        internal void RemoveRange(int startItemIndex, int endItemIndex)
        {
            // Bounds come in either order and are swapped so start is the lower one.
            if (endItemIndex < startItemIndex)
            {
                int temp = endItemIndex;
                endItemIndex = startItemIndex;
                startItemIndex = temp;
            }

            // Unlike AddRange these probes use the bounds themselves, since only ranges holding
            // values inside the span must change.
            int startRangeIndex = this.FindRangeIndex(startItemIndex);
            int endRangeIndex = this.FindRangeIndex(endItemIndex);

            if (startRangeIndex == endRangeIndex)
            {
                // Both bounds in the same gap means no range lies within the span, so nothing is
                // removed.
                if (startRangeIndex < 0)
                {
                    return;
                }

                IntRange containingRange = _ranges[startRangeIndex];

                // The span starts inside this range, so its left part stays, and if the span ends
                // before the range's End, the right part becomes a new range after it.
                if (containingRange.Start < startItemIndex)
                {
                    if (endItemIndex < containingRange.End)
                    {
                        _ranges.Insert(startRangeIndex + 1, new IntRange(endItemIndex + 1, containingRange.End));
                    }
                    
                    containingRange.End = startItemIndex - 1;
                    _ranges[startRangeIndex] = containingRange;

                }
                else if (endItemIndex == containingRange.End)
                {
                    // The range contains startItemIndex yet does not start before it, so it starts
                    // there and ends at endItemIndex, and the whole range goes.
                    _ranges.RemoveAt(startRangeIndex);
                }
                else
                {
                    containingRange.Start = endItemIndex + 1;
                    _ranges[startRangeIndex] = containingRange;
                }
            }
            else
            {
                // Spanning several ranges, a start range beginning before the span is cut to end
                // at startItemIndex-1 and stepped past so it survives.
                if (startRangeIndex >= 0 && _ranges[startRangeIndex].Start < startItemIndex)
                {
                    IntRange startRange = _ranges[startRangeIndex];
                    startRange.End = startItemIndex - 1;

                    _ranges[startRangeIndex] = startRange;
                    startRangeIndex++;
                }
                else if (startRangeIndex < 0)
                {
                    startRangeIndex = ~startRangeIndex;
                }

                // Likewise an end range reaching past the span keeps its tail from endItemIndex+1
                // and is excluded; an unmatched end takes the last range before its gap.
                if (endRangeIndex >= 0 && _ranges[endRangeIndex].End > endItemIndex)
                {
                    IntRange endRange = _ranges[endRangeIndex];
                    endRange.Start = endItemIndex + 1;

                    _ranges[endRangeIndex] = endRange;
                    endRangeIndex--;
                }
                else if (endRangeIndex < 0)
                {
                    endRangeIndex = ~endRangeIndex - 1;
                }

                // Ranges left between the two indexes lie fully inside the span: RemoveRange(2,16)
                // on (0,4),(10,10),(15,17) trims to (0,1) and (17,17) and deletes (10,10).
                if (startRangeIndex <= endRangeIndex)
                {
                    _ranges.RemoveRange(startRangeIndex, endRangeIndex - startRangeIndex + 1);
                }
            }

            _itemCount = DirtyItemCount;
        }
    }
}
