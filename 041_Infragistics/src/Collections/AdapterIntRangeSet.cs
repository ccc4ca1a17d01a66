/*
 * Builds a lazily rebuilt, read-only list of IntRange values from an IList source. Each item that
 * passes the optional filter is turned into a range by getRange, and the ranges are sorted and
 * overlapping ones merged into one. When the source implements INotifyCollectionChanged, every
 * change calls DirtyCollection, and Dirty lets callers do the same for changes the source does not
 * report.
 */
using System;
using System.Collections.Generic;
using System.Collections.Specialized;

namespace Infragistics.Collections
{
	internal class AdapterIntRangeSet<TSource> : LazyReadOnlyNotifyCollection<IntRange>
	{
		private IList<TSource> _source;
		private Func<TSource, IntRange> _getRange;
		private Func<TSource, bool> _filter;
		private Func<int, int, bool> _doesStartOverlapNext;

		internal AdapterIntRangeSet(
			IList<TSource> source,
			Func<TSource, IntRange> getRange,
			Func<TSource, bool> filter = null,
			Func<int, int, bool> doesStartOverlapNext = null)
		{
			CoreUtilities.ValidateNotNull(source, "source");
			CoreUtilities.ValidateNotNull(getRange, "getRange");

			INotifyCollectionChanged n = source as INotifyCollectionChanged;
			if(n != null)
				n.CollectionChanged += this.OnCollectionChanged;

			_source = source;
			_getRange = getRange;
			_filter = filter;

			// By default the next range overlaps when its start is not greater than the running
			// end, so (1,5) and (5,7) merge but (1,5) and (6,7) stay apart.
			if (doesStartOverlapNext == null)
				_doesStartOverlapNext = (int x, int y) => y.CompareTo(x) <= 0;
			else
				_doesStartOverlapNext = doesStartOverlapNext;
		}

		protected override void VerifyList(IList<IntRange> list)
		{
			list.Clear();

			int count = _source.Count;

			// A single item skips sorting and merging. If the filter rejects it, the list stays
			// empty, as it does for an empty source.
			if (count == 1)
			{
				var source = _source[0];
				if (_filter == null || _filter(source))
				{
					list.Add(_getRange(source));
					return;
				}
			}
			else if (count > 1)
			{
				List<IntRange> list2 = new List<IntRange>(count);

				for (int i = 0; i < count; i++)
				{
					var source = _source[i];
					if (_filter == null || _filter(source))
					{
						list2.Add(_getRange(source));
					}
				}

				count = list2.Count;
				if (count > 0)
				{
					// Sorting lets each range be compared only with the running merged range.
					list2.Sort(IntRange.StartThenEarlyEndComparer);

					int start = list2[0].Start;
					int end = list2[0].End;

					for (int i = 1; i < count; i++)
					{
						// For (1,3), (2,5), (6,8): 2 overlaps, so end becomes 5; 6 does not, so
						// (1,5) is emitted and (6,8) starts a new run.
						if (!_doesStartOverlapNext(end, list2[i].Start))
						{
							list.Add(new IntRange(start, end));
							start = list2[i].Start;
							end = list2[i].End;
						}
						else if(end.CompareTo(list2[i].End) < 0)
						{
							// A range wholly inside the running one leaves its end unchanged.
							end = list2[i].End;
						}
					}

					// The last run is never emitted inside the loop.
					list.Add(new IntRange(start, end));
				}
			}
		}

		internal void Dirty()
		{
			this.DirtyCollection();
		}

		private void OnCollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
		{
			this.DirtyCollection();
		}
	}
}
