/*
 * Lays out a funnel chart: orders the visible slices by value, stacks them bottom-up as trapezoids
 * filling the canvas frame, sizes the font and places the labels. Invalidate runs these steps in a
 * fixed order because each reads what the one before stored. Sorting sets every slice's
 * visibleIndex, which ResolveVisibleSliceAtIndex uses to walk from the smallest slice at the
 * bottom to the largest at the top. Dimension calculation then sets the heights, widths and font
 * size that label placement checks against, and the combined others slice is ordered like any
 * visible slice.
 */
using System.Collections.Generic;

namespace Infragistics
{
    public class FunnelChartSnapshot : SliceChartSnapshot
    {

        public FunnelChartLabelLocation labelLocation;

        public FunnelChartDisplayMode displayMode;

        /// <summary>
        /// Funnel width left after any outside label column; the top edge of the funnel equals it.
        /// </summary>
        public float availableWidth;

        /// <summary>
        /// Horizontal middle of the funnel, moved past the label column when labels are on the
        /// left.
        /// </summary>
        public float centerX;

        public FunnelChartSnapshot(string contextId, bool setDefaults) : base (contextId, setDefaults)
        {
            if (setDefaults)
            {
                this.labelLocation = FunnelChartLabelLocation.Inside;
                this.displayMode = FunnelChartDisplayMode.DynamicHeightAndSlope;
                this.availableWidth = 0;
                this.flipIndexOrder = true;
            }
        }

        public override SliceBase CreateSlice()
        {
            return new FunnelChartSlice();
        }
        /// <summary>
        /// Sorts the range left to right of visibleSlices, which holds indexes into slices,
        /// ascending by slice value, splitting around the middle entry's value and recursing on
        /// each side. The pivot is held as a slice object, so swapping indexes does not change the
        /// value compared against, and equal values may end up in any order.
        /// </summary>
        void QuickSort(int left, int right)
        {
            int low = left;
            int high = right;
            var pivot = this.slices[this.visibleSlices[(left + right) / 2]] as FunnelChartSlice;
            while (low <= high)
            {
                while ((this.slices[this.visibleSlices[low]] as FunnelChartSlice).value < pivot.value)
                {
                    low++;
                }
                while ((this.slices[this.visibleSlices[high]] as FunnelChartSlice).value > pivot.value)
                {
                    high--;
                }
                if (low <= high)
                {
                    int temp = this.visibleSlices[low];
                    this.visibleSlices[low] = this.visibleSlices[high];
                    this.visibleSlices[high] = temp;
                    low++;
                    high--;
                }
            }
            if (left < high)
            {
                this.QuickSort(left, high);
            }
            if (low < right)
            {
                this.QuickSort(low, right);
            }
        }
        public void SortVisibleSlices()
        {
            // An empty list would make the initial right bound -1, so sorting is skipped.
            if (this.visibleSlices.Length != 0)
            {
                this.QuickSort(0, this.visibleSlices.Length - 1);
            }
            // The others slice is placed afresh each time, so its old index is cleared first.
            var others = this.othersSlice as FunnelChartSlice;
            if (others != null)
            {
                others.visibleIndex = -1;
            }
            var nextIndex = 0;
            for (var i = 0; i < this.visibleSlices.Length; i++)
            {
                var slice = this.slices[this.visibleSlices[i]] as FunnelChartSlice;
                // The others slice slots in just before the first slice whose value is at least
                // its own: values 5, 20 and 40 with others at 15 give 5 index 0, others 1, 20
                // index 2 and 40 index 3. If every slice is smaller, others goes last.
                if (others != null && others.visibleIndex == -1 && others.value <= slice.value)
                {
                    others.visibleIndex = nextIndex;
                    nextIndex++;
                }
                slice.visibleIndex = nextIndex;
                nextIndex++;
            }
            if (others != null && others.visibleIndex == -1)
            {
                others.visibleIndex = nextIndex;
            }
            // Rebuilds slices with the grouped others first and the sorted visible slices after,
            // so othersSlices becomes 0 to n-1 and visibleSlices runs from n onward in sorted
            // order.
            var newSlices = new CPList();
            var newVisibleSlices = new int[this.visibleSlices.Length];
            var newOthersSlices = new int[this.othersSlices.Length];
            for (var i = 0; i < this.othersSlices.Length; i++)
            {
                var slice = this.slices[this.othersSlices[i]] as FunnelChartSlice;
                // Grouped slices are coloured only when this option is on, and then take the first
                // colours of the palette.
                if (this.applyColorsToNonVisibleSlices)
                {
                    slice.fillColor = this.fillColors[i % this.fillColors.Length];
                    slice.strokeColor = this.outlineColors[i % this.outlineColors.Length];
                }
                newSlices.Add(slice);
                newOthersSlices[i] = i;
            }
            for (var i = 0; i < this.visibleSlices.Length; i++)
            {
                var slice = this.slices[this.visibleSlices[i]] as FunnelChartSlice;
                // Visible slices always get colours by sorted position, after the grouped ones
                // when those are coloured: with 2 grouped slices and colouring on, the smallest
                // visible slice uses colour 2, wrapping by palette length.
                var colorIndex = this.applyColorsToNonVisibleSlices ? this.othersSlices.Length + i : i;
                slice.fillColor = this.fillColors[colorIndex % this.fillColors.Length];
                slice.strokeColor = this.outlineColors[colorIndex % this.outlineColors.Length];
                newSlices.Add(slice);
                newVisibleSlices[i] = this.othersSlices.Length + i;
            }
            // Slices in neither index array are not carried over, so new blank slices keep the
            // list as long as before.
            var missing = this.slices.Count - newSlices.Count;
            if (missing > 0)
            {
                for (var i = 0; i < missing; i++)
                {
                    newSlices.Add(this.CreateSlice());
                }
            }
            this.slices = newSlices;
            this.visibleSlices = newVisibleSlices;
            this.othersSlices = newOthersSlices;
        }
        /// <summary>
        /// Works out each visible slice's trapezoid from the bottom up, each slice's bottom edge
        /// being the previous slice's top edge, together with the font size. Nothing is set when
        /// there are no visible slices.
        /// </summary>
        public void CalculateSliceDimensions()
        {
            if (this.visibleSliceCount == 0)
            {
                return;
            }
            this.fontSizeToUse = this.maxFontSize;
            if (this.labelLocation == FunnelChartLabelLocation.Inside || this.labelLocation == FunnelChartLabelLocation.NoLabels)
            {
                this.availableWidth = this.canvasFrameWidth;
            }
            else
            {
                this.longestLabelSize = NativeUtility.Utility().MeasureText(this.formattedLongestLabel, this.fontName, this.fontSizeToUse);
                // Outside labels shrink the font one point at a time until twice the longest
                // label's height per slice fits the frame height, or minFontSize is reached; that
                // label's width is then taken from the funnel.
                while (this.longestLabelSize.Height * 2 * this.visibleSliceCount >= this.canvasFrameHeight && this.fontSizeToUse > this.minFontSize)
                {
                    this.fontSizeToUse--;
                    this.longestLabelSize = NativeUtility.Utility().MeasureText(this.formattedLongestLabel, this.fontName, this.fontSizeToUse);
                }
                this.availableWidth = this.canvasFrameWidth - this.longestLabelSize.Width;
            }
            this.centerX = this.availableWidth / 2;
            if (this.labelLocation == FunnelChartLabelLocation.OutsideLeft)
            {
                // Left-side labels occupy the first longestLabelSize.Width of the canvas, so the
                // funnel centre moves past them.
                this.centerX += this.longestLabelSize.Width;
            }
            var slice = this.ResolveVisibleSliceAtIndex(0) as FunnelChartSlice;
            // Widths are each slice's percentage of availableWidth; the smallest slice's share
            // sets the funnel's bottom edge.
            var bottomWidth = this.availableWidth * slice.percentage / 100;
            float heightSum = 0;
            var firstWidth = bottomWidth;
            for (var i = 1; i < this.visibleSliceCount; i++)
            {
                var next = this.ResolveVisibleSliceAtIndex(i) as FunnelChartSlice;
                var width = this.availableWidth * next.percentage / 100;
                slice.bottomWidth = bottomWidth;
                switch (this.displayMode)
                {
                    // Height and the next slice's width both follow percentages: width 200, height
                    // 300 and shares 10, 30 and 60 give slices 30, 90 and 180 tall, with edges 20,
                    // 60, 120 and 200.
                    case FunnelChartDisplayMode.DynamicHeightAndSlope:
                    {
                        slice.height = this.canvasFrameHeight * slice.percentage / 100;
                        heightSum = heightSum + slice.height;
                        slice.topWidth = width;
                        break;
                    }

                    // Splits the height evenly but keeps the percentage widths.
                    case FunnelChartDisplayMode.UniformHeight:
                    {
                        slice.height = this.canvasFrameHeight / this.visibleSliceCount;
                        heightSum = heightSum + slice.height;
                        slice.topWidth = width;
                        break;
                    }

                    case FunnelChartDisplayMode.UniformHeightAndSlope:
                    {
                        slice.height = this.canvasFrameHeight / this.visibleSliceCount;
                        heightSum = heightSum + slice.height;
                        // The sloped modes ignore the next slice's percentage and widen the edge
                        // linearly from the first width to availableWidth by the share of height
                        // used so far: first width 40, width 200, height 300 and three 100-tall
                        // slices give top edges of about 93.3, 146.7 and 200.
                        slice.topWidth = width = firstWidth + (this.availableWidth - firstWidth) * heightSum / this.canvasFrameHeight;
                        break;
                    }

                    case FunnelChartDisplayMode.UniformSlope:
                    {
                        slice.height = this.canvasFrameHeight * slice.percentage / 100;
                        heightSum = heightSum + slice.height;
                        slice.topWidth = width = firstWidth + (this.availableWidth - firstWidth) * heightSum / this.canvasFrameHeight;
                        break;
                    }

                }
                slice.xBottomLeft = this.centerX - slice.bottomWidth / 2;
                slice.xTopLeft = this.centerX - slice.topWidth / 2;
                // Each slice's top is the frame bottom minus the height stacked so far.
                slice.yTop = this.canvasFrameY + this.canvasFrameHeight - heightSum;
                bottomWidth = width;
                slice = next;
            }
            // The top slice takes whatever height is left, and its top edge is the full
            // availableWidth at canvasFrameY.
            slice.height = this.canvasFrameHeight - heightSum;
            slice.bottomWidth = bottomWidth;
            slice.topWidth = this.availableWidth;
            slice.xBottomLeft = this.centerX - slice.bottomWidth / 2;
            slice.xTopLeft = this.centerX - slice.topWidth / 2;
            slice.yTop = this.canvasFrameY;
            var index = 0;
            if (this.labelLocation == FunnelChartLabelLocation.Inside)
            {
                // For inside labels, finds the first slice from the bottom whose label fits at
                // minFontSize and, if it does not fit at the current size, lowers the font by one
                // point once; slices whose label would not fit even at the minimum are passed
                // over.
                while (index < this.visibleSliceCount)
                {
                    var labelSlice = this.ResolveVisibleSliceAtIndex(index) as FunnelChartSlice;
                    var size = NativeUtility.Utility().MeasureText(labelSlice.label, this.fontName, this.minFontSize);
                    if (!(size.Height >= labelSlice.height || size.Width >= (labelSlice.bottomWidth + labelSlice.topWidth) / 2))
                    {
                        if (this.fontSizeToUse >= this.minFontSize)
                        {
                            size = NativeUtility.Utility().MeasureText(labelSlice.label, this.fontName, this.fontSizeToUse);
                            if (size.Height >= labelSlice.height || size.Width >= (labelSlice.bottomWidth + labelSlice.topWidth) / 2)
                            {
                                this.fontSizeToUse--;
                            }
                        }
                        break;
                    }
                    index++;
                }
            }
            // Scaled by density here, so CalculateLabels measures with the scaled size; fontSize
            // keeps the truncated whole number.
            this.fontSizeToUse = this.fontSizeToUse * this.density;
            this.fontSize = (int) this.fontSizeToUse;
        }
        /// <summary>
        /// Places labels bottom-up, with bottom tracking the lower edge of the current slice and
        /// moving up by its height after each one. Each label is first marked hidden, so one that
        /// no longer fits stays hidden.
        /// </summary>
        public void CalculateLabels()
        {
            if (this.labelLocation == FunnelChartLabelLocation.NoLabels || this.visibleSliceCount == 0)
            {
                return;
            }
            var bottom = this.canvasFrameY + this.canvasFrameHeight;
            var lastLabelY = bottom;
            FunnelChartSlice slice;
            for (var i = 0; i < this.visibleSliceCount; bottom -= slice.height, i++)
            {
                slice = this.ResolveVisibleSliceAtIndex(i) as FunnelChartSlice;
                var size = NativeUtility.Utility().MeasureText(slice.label, this.fontName, this.fontSizeToUse);
                slice.labelSize = size;
                slice.isLabelVisible = false;
                switch (this.labelLocation)
                {
                    case FunnelChartLabelLocation.NoLabels:
                    {
                        break;
                    }

                    case FunnelChartLabelLocation.Inside:
                    {
                        // Inside labels show only if shorter than the slice and narrower than its
                        // mean width, centred on the funnel and on the slice.
                        if (size.Height < slice.height && size.Width < (slice.bottomWidth + slice.topWidth) / 2)
                        {
                            slice.isLabelVisible = true;
                            slice.labelPositionX = this.centerX - size.Width / 2;
                            slice.labelPositionY = bottom - slice.height / 2 - size.Height / 2;
                        }
                        break;
                    }

                    case FunnelChartLabelLocation.OutsideLeft:
                    case FunnelChartLabelLocation.OutsideRight:
                    {
                        slice.isLabelVisible = true;
                        // Outside labels start at the canvas's left edge or end flush with its
                        // right edge.
                        slice.labelPositionX = this.labelLocation == FunnelChartLabelLocation.OutsideLeft ? 0 : this.Width - size.Width;
                        slice.labelPositionY = bottom - slice.height / 2 - size.Height / 2;
                        // A label that would overlap the one below is pushed up to sit on it:
                        // previous top 100, height 14 and centred top 90 give bottom 104, so it
                        // moves to 86.
                        if (slice.labelPositionY + size.Height > lastLabelY)
                        {
                            slice.labelPositionY = lastLabelY - size.Height;
                        }
                        lastLabelY = slice.labelPositionY;
                        break;
                    }

                }
            }
        }

        public override void Invalidate()
        {
            // The whole layout is skipped while the snapshot has no width or height.
            if (this.Width == 0 || this.Height == 0)
            {
                return;
            }
            this.CalculateTotal();
            this.CalculateSlices();
            this.SortVisibleSlices();
            this.CalculateFontInfo();
            this.CalculateLegendSizeInfo();
            this.CalculateSizeInfo();
            this.CalculateSliceDimensions();

            this.CalculateLabels();
        }
        /// <summary>
        /// Finds the legend text for a visible position, checking the others slice first; returns
        /// an empty string when no slice has that index.
        /// </summary>
        public override string GetLabelForLegend(int seriesIndex, int itemIndex)
        {
            if (this.othersSlice != null && (this.othersSlice as FunnelChartSlice).visibleIndex == itemIndex)
            {
                return this.othersSliceText;
            }
            for (var i = 0; i < this.visibleSlices.Length; i++)
            {
                var slice = this.slices[this.visibleSlices[i]] as FunnelChartSlice;
                if (slice.visibleIndex == itemIndex)
                {
                    return slice.legend;
                }
            }
            return "";
        }
        /// <summary>
        /// Linear lookup by visibleIndex, so the index is only meaningful after SortVisibleSlices;
        /// returns null when nothing matches.
        /// </summary>
        public override SliceBase ResolveVisibleSliceAtIndex(int index)
        {
            if (this.othersSlice != null && (this.othersSlice as FunnelChartSlice).visibleIndex == index)
            {
                return this.othersSlice;
            }
            for (var i = 0; i < this.visibleSlices.Length; i++)
            {
                var slice = this.slices[this.visibleSlices[i]] as FunnelChartSlice;
                if (slice.visibleIndex == index)
                {
                    return slice;
                }
            }
            return null;
        }

        public override void CopyTo(SnapshotBase snapshot)
        {
            base.CopyTo(snapshot);
            var target = snapshot as FunnelChartSnapshot;
            target.labelLocation = this.labelLocation;
            target.displayMode = this.displayMode;
            target.availableWidth = this.availableWidth;
            // canvasFrameHeight is copied along with the funnel's own fields.
            target.canvasFrameHeight = this.canvasFrameHeight;
            target.centerX = this.centerX;
        }
        public override void Transition(SnapshotBase newSnapshot, double percent)
        {
            base.Transition(newSnapshot, percent);
            var target = newSnapshot as FunnelChartSnapshot;
            // Of the funnel's own fields, only availableWidth is blended between snapshots.
            target.availableWidth = CPMathUtility.TransitionNativeNumber(this.availableWidth, target.availableWidth, percent);
        }

    }
}
