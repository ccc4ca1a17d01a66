/*
 * Provides hit-testing helpers for horizontal anchored category series and registers the
 * interaction-manager factories. The manager maps a screen position into world coordinates to find
 * a pair of neighbouring data buckets and returns the high or low line segment between them. It
 * picks the marker box nearest the cursor by a binary search over marker X positions, and it tests
 * whether a point lies between the value axis reference line and a snapped point. The factory
 * class puts constructors for six interface types into DVContainer, guarded by a static flag.
 */
namespace Infragistics.Reveal.Controls.Charts
{
    using System;
    using System.Collections.Generic;
    using System.Windows;
    using System.Windows.Controls;
    using Infragistics.Reveal.Controls;
    using System.Runtime.CompilerServices;

    #region HorizontalAnchoredCategorySeriesInteractionManager
    internal class HorizontalAnchoredCategorySeriesInteractionManager : IHorizontalAnchoredCategorySeriesInteractionManager
    {
        /// <summary>
        /// Each bucket holds X at index 0, low at index 1 and high at index 2; the two matching
        /// buckets give one two-point segment. With buckets {10, 3, 7} and {20, 4, 9}, the high
        /// segment is (10,7) to (20,9).
        /// </summary>
        public Point[][] GetHighStrokeSegments(Series target, List<double[]> buckets, int bucketSize, int firstBucket, Point position)
        {
            double[][] matchingBuckets = target.GetMatchingBuckets(target.GetCategoryAxisIfPresent(), buckets, bucketSize, firstBucket, target.ToWorldPosition(position), true);
            if (matchingBuckets == null)
            {
                return null;
            }
            double[] bucket = matchingBuckets[0];
            double[] nextBucket = matchingBuckets[1];
            return new Point[][] { new Point[] { new Point(bucket[0], bucket[2]), new Point(nextBucket[0], nextBucket[2]) } };
        }

        /// <summary>
        /// Same lookup as the high stroke, but reads index 1, so the example buckets give the
        /// segment (10,3) to (20,4).
        /// </summary>
        public Point[][] GetLowStrokeSegments(Series target, List<double[]> buckets, int bucketSize, int firstBucket, Point position)
        {
            double[][] matchingBuckets = target.GetMatchingBuckets(target.GetCategoryAxisIfPresent(), buckets, bucketSize, firstBucket, target.ToWorldPosition(position), true);
            if (matchingBuckets == null)
            {
                return null;
            }
            double[] bucket = matchingBuckets[0];
            double[] nextBucket = matchingBuckets[1];
            return new Point[][] { new Point[] { new Point(bucket[0], bucket[1]), new Point(nextBucket[0], nextBucket[1]) } };
        }
        public Rect GetSeriesValueMarkerBoundingBox(Series target, List<Point> markers, Point world, Func<int, Rect> getMarkerBoundingBox)
        {
            if ((markers == null) || (markers.Count == 0))
            {
                return Rect.Empty;
            }
            // On an inverted axis the comparer measures distances from twice the viewport's right
            // edge, which reverses the X ordering the search expects.
            double maxPosition = target.View.Viewport.Right * 2.0;
            Point pos = target.FromWorldPosition(world);
            int nearestIndex = -1;
            bool isInverted = target.GetCategoryAxisIfPresent().IsInverted;
            if (isInverted)
            {
                nearestIndex = ArrayUtil.BinarySearch<Point>(markers, item => ((maxPosition - pos.X) < (maxPosition - item.X)) ? -1 : (((maxPosition - pos.X) > (maxPosition - item.X)) ? 1 : 0));
            }
            else
            {
                nearestIndex = ArrayUtil.BinarySearch<Point>(markers, item => (pos.X < item.X) ? -1 : ((pos.X > item.X) ? 1 : 0));
            }
            // A negative search result is taken as the bitwise complement of an insertion point
            // and turned back into an index.
            if (nearestIndex < 0)
            {
                nearestIndex = ~nearestIndex;
            }
            if (nearestIndex < 0)
            {
                nearestIndex = 0;
            }
            // Clamps to the last marker; with 5 markers, an insertion point of 5 becomes index 4.
            if (nearestIndex > (markers.Count - 1))
            {
                nearestIndex = markers.Count - 1;
            }
            // Neighbours sit one step either side, clamped at the ends, so at index 0 the previous
            // marker is the nearest one itself.
            int previousIndex = nearestIndex;
            int nextIndex = nearestIndex;
            if (previousIndex > 0)
            {
                previousIndex--;
            }
            if (nextIndex < (markers.Count - 1))
            {
                nextIndex++;
            }
            double previousX = markers[previousIndex].X;
            double nearestX = markers[nearestIndex].X;
            double nextX = markers[nextIndex].X;
            double previousDistance = Math.Abs(previousX - pos.X);
            double nearestDistance = Math.Abs(nearestX - pos.X);
            double nextDistance = Math.Abs(nextX - pos.X);
            Rect previousBox = getMarkerBoundingBox(previousIndex);
            Rect nearestBox = getMarkerBoundingBox(nearestIndex);
            Rect nextBox = getMarkerBoundingBox(nextIndex);
            bool inPrevious = previousBox.Contains(pos);
            bool inNearest = nearestBox.Contains(pos);
            bool inNext = nextBox.Contains(pos);
            // The marker with the smallest X distance wins, and ties go to nearest, then previous,
            // then next. Even so, a box that actually contains the cursor can take precedence over
            // the closer marker.
            if ((nearestDistance <= previousDistance) && (nearestDistance <= nextDistance))
            {
                if (!isInverted && inNext)
                {
                    return nextBox;
                }
                if (isInverted && inPrevious)
                {
                    return previousBox;
                }
                return nearestBox;
            }
            // The previous marker is closest, but on a non-inverted axis the nearest box still
            // wins if the cursor lies inside it.
            if ((previousDistance <= nearestDistance) && (previousDistance <= nextDistance))
            {
                if (!isInverted && inNearest)
                {
                    return nearestBox;
                }
                return getMarkerBoundingBox(previousIndex);
            }
            // The next marker is closest, but on an inverted axis the nearest box still wins if
            // the cursor lies inside it.
            if ((nextDistance <= nearestDistance) && (nextDistance <= previousDistance))
            {
                if (isInverted && inNearest)
                {
                    return nearestBox;
                }
                return getMarkerBoundingBox(nextIndex);
            }
            // This is reached when a distance is NaN, since every comparison then fails.
            return Rect.Empty;
        }

        /// <summary>
        /// Returns true when position.Y lies between the reference pixel and snapPosition.Y,
        /// inclusive and in either order. With reference 200 and snap 120, Y = 150 passes and Y =
        /// 230 fails. Without a value axis, the reference is 0.
        /// </summary>
        public bool TestAreaOver(Series target, NumericAxisBase valueAxis, Point position, Point snapPosition, bool isFinger)
        {
            if (double.IsNaN(snapPosition.X) || double.IsNaN(snapPosition.Y))
            {
                return false;
            }
            double referencePosition = 0.0;
            if (valueAxis != null)
            {
                referencePosition = valueAxis.ScaleValue(valueAxis.ReferenceValue);
            }
            if (((position.Y >= referencePosition) && (position.Y <= snapPosition.Y)) || ((position.Y <= referencePosition) && (position.Y >= snapPosition.Y)))
            {
                return true;
            }
            return false;
        }
    }
    #endregion

    #region InteractivityManagerFactory
    [TSImportModule("igniteui-core/type", "TypeRegistrar")]
    [DontObfuscate]
    internal class InteractivityFactoryManager
    {
        private static bool _isRegistered;
        /// <summary>
        /// After the first call sets the flag, later calls register nothing, so repeated calls
        /// leave the container unchanged.
        /// </summary>
        public static void Register()
        {
            if (!_isRegistered)
            {
                DVContainer.Instance.RegisterFactory(typeof(ISeriesInteractionManager), () => new SeriesInteractionManager());
                DVContainer.Instance.RegisterFactory(typeof(ICategorySeriesInteractionManager), () => new CategorySeriesInteractionManager());
                DVContainer.Instance.RegisterFactory(typeof(IAnchoredCategorySeriesInteractionManager), () => new AnchoredCategorySeriesInteractionManager());
                DVContainer.Instance.RegisterFactory(typeof(IHorizontalAnchoredCategorySeriesInteractionManager), () => new HorizontalAnchoredCategorySeriesInteractionManager());
                DVContainer.Instance.RegisterFactory(typeof(IVerticalAnchoredCategorySeriesInteractionManager), () => new VerticalAnchoredCategorySeriesInteractionManager());
                DVContainer.Instance.RegisterFactory(typeof(ISeriesViewerInteractionManager), () => new SeriesViewerInteractionManager());
                _isRegistered = true;
            }
        }
    }
    #endregion
}
