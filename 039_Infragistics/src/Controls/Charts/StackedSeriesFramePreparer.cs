/*
 * Fills a CategoryFrame for stacked series from bucketed data. GetValues chooses the value column.
 * PrepareData then walks the bucket range, scales each bucket into the frame and, when markers are
 * requested, hands the bucket to PrepareMarker, which keeps a marker only if its box passes the
 * collision detector. The number of kept markers is returned, and it also serves as the template
 * index for the next marker.
 */
using System;
using System.Collections.Generic;
using Infragistics.Portable;
using Infragistics.Controls.Charts.Util;

namespace Infragistics.Controls.Charts
{
    internal class StackedSeriesFramePreparer : CategoryFramePreparer
    {
        public StackedSeriesFramePreparer(IIsCategoryBased host) : base(host)
        {
        }

		public StackedSeriesFramePreparer(IIsCategoryBased host, global::ISupportsMarkers markersHost, global::IProvidesViewport viewportHost, global::ISupportsErrorBars errorBarsHost, IBucketizer bucketizingHost)
			: base(host, markersHost, viewportHost, errorBarsHost, bucketizingHost)
		{
		}

        /// <summary>
        /// Stacked column and bar hosts read values from their first actual series; with no series,
        /// the holder is returned with Values never set. Every other host uses ValuesProvider.
        /// </summary>
        protected override ValuesHolder GetValues(PreparationParams p)
        {
            SingleValuesHolder h = new SingleValuesHolder();
            if (this.CategoryBasedHost is StackedColumnSeries || this.CategoryBasedHost is StackedBarSeries)
            {
                StackedSeriesBase s = this.CategoryBasedHost as StackedSeriesBase;
				if (s.ActualSeries.Count > 0)
				{
					h.Values = s.ActualSeries[0].ValueColumn;
				}
				return h;
            }

			var vals = this.ValuesProvider.ValueColumn;

			h.Values = vals;
			return h;
        }

        protected override int PrepareData(PreparationParams p, ValuesHolder h, double offset, bool markers, bool errorBars)
        {
            int markerCount = 0;
            bool emptyY = false;
			double[] valuesCache;
			double[] bucket;
			bool sorting = p.SortingScaler != null;

            IDetectsCollisions collAvoider = this.CategoryBasedHost.ProvideCollisionDetector();
			bool hiFid = p.UseHighMarkerFidelity;

            Rect eVPR = p.EffectiveViewportRect;

			bool mayContainUnknowns = this.CategoryBasedHost.MayContainUnknowns;

            ScalerParams scX = new ScalerParams(p.WindowRect, p.ViewportRect, p.Scaler.IsInverted, eVPR);
            ScalerParams scY = new ScalerParams(p.WindowRect, p.ViewportRect, p.YScaler.IsInverted, eVPR);
            scY.ReferenceValue = CategoryBasedHost.GetHostReferenceValue();

            // Unscaled X span between pixel positions 1 and 2; it is used only by
            // SortingBucketize.
            double logBase = p.Scaler.GetUnscaledValue(2, scX) - p.Scaler.GetUnscaledValue(1, scX);
            bool emptyLogY = p.YScaler is NumericAxisBase && ((NumericAxisBase)p.YScaler).IsReallyLogarithmic;

            for (int i = p.FirstBucket; i <= p.LastBucket; i++)
            {
                // SortingBucketize takes i by ref, so it may move the loop forward.
                if (sorting)
                {
					bucket = SortingBucketize(p, ref i, h, logBase, out emptyY, out valuesCache, offset);
                }
                else
                {
					if (!mayContainUnknowns)
					{
						bucket = this.BucketizingHost.GetBucketWithoutUnknowns(i);
					}
					else
					{
						bucket = this.BucketizingHost.GetBucket(i);
					}
                }

                // True means the marker may be drawn: any non-logarithmic Y axis, or a logarithmic
                // one with a positive unscaled bucket[1]. A value of 0 on a log axis blocks the
                // marker.
                bool skipMarkerBecauseOfLogNonsense = !emptyLogY || (emptyLogY && bucket[1] > 0);
                // Saved before scaling so the high-fidelity bucket below starts from the unscaled
                // X.
                double unscaledX = bucket[0];

                if (double.IsNaN(bucket[0]))
                    continue;

                ScaleBucketValues(p, bucket, offset, sorting, scX, scY);
                p.Frame.Buckets.Add(bucket);

                // E.g. bucket 3 with BucketSize 4 gives item 12, which is mapped back through
                // SortedIndices when it is in range.
                int itemIndex = i * p.BucketSize;
				if (p.SortingScaler != null && p.SortingScaler.SortedIndices != null && itemIndex >= 0 && itemIndex < p.SortingScaler.SortedIndices.Count)
				{
					// r194885 de-sort the item index when using original values because they may have been sorted.
					itemIndex = p.SortingScaler.SortedIndices[itemIndex];
				}


				double[] hiFidBucket = bucket;
				// The frame keeps the bucket's values; the marker instead uses this item's own Y
				// values, scaled the same way.
				if (hiFid && itemIndex < h.Count)
				{
					hiFidBucket = new double[bucket.Length];
					hiFidBucket[0] = unscaledX;
					this.StoreYValues(h, itemIndex, true, p.IsFragment);
					hiFidBucket[1] = h.TempY0;
					hiFidBucket[2] = h.TempY1;

					this.ScaleBucketValues(p, hiFidBucket, offset, sorting, scX, scY);
				}

				// The item index is capped at h.Count - 1, and the marker bucket is the one just
				// added; markerCount rises only when a marker is kept.
				if (markers && skipMarkerBecauseOfLogNonsense && PrepareMarker(p.Frame, hiFidBucket, collAvoider, Math.Min(itemIndex, h.Count - 1), markerCount, p.Frame.Buckets.Count - 1))
				{
					markerCount++;
				}
            }

            return markerCount;
        }

        protected override bool PrepareMarker(CategoryFrame frame, double[] bucket, IDetectsCollisions collisionAvoider, int itemIndex, int markerCount, int markerBucket)
        {
			double x = bucket[0];
			double y = bucket[1];

			// Bar hosts swap the coordinates, placing the marker at (bucket[1], bucket[0]).
			if (this.MarkersHost is IBarSeries)
			{
				y = bucket[0];
				x = bucket[1];
			}
            
			Rect markerRect = new Rect(x - 5, y - 5, 11, 11); // approximate bounding box of all types of markers

			// NaN or infinite points are rejected before TryAdd, so they take no space in the
			// detector; a failed TryAdd drops the marker.
			if (!double.IsNaN(x) && !double.IsNaN(y) && !double.IsInfinity(x) && !double.IsInfinity(y) && collisionAvoider.TryAdd(markerRect))
			{
                frame.Markers.Add(new Point(x, y));

                this.MarkersHost.UpdateMarkerTemplate(markerCount, itemIndex, markerBucket);

                return true;
            }
            else
            {
                return false;
            }
        }
	}
}
