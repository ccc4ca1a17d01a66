using Infragistics;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Automation;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Media.Animation;

namespace Infragistics.Controls.Charts
{
    public partial class DataToolTipLayer : AnnotationLayer
    {
        /// <summary>
        /// True only when the tooltip passes both the top and the bottom bound checks at this Y.
        /// </summary>
        private bool IsYPositionValid(Rect bounds, double offsetY, double posY, Size tooltipSize)
        {
            return !IsOutOfTopBound(bounds, offsetY, posY) && !IsOutOfBottomBound(bounds, offsetY, posY, tooltipSize);
        }

        /// <summary>
        /// Rebalances data tooltip positions so that tooltips do not overlap.
        /// </summary>
        /// <param name="f">Layer frame.</param>
        private void AntiCollide(DataToolTipLayerFrame f)
        {
            // Holds only the tooltips that take part. Each keeps its Index into the frame lists so
            // results can be written back after sorting.
            var items = new List<DataTooltipCollisionInfo>();

            // we build up list of items which are valid for anti-collide
            for (int i = 0; i < f.ActualTooltipXCoords.Count; i++)
            {
                DataTooltipCollisionInfo item = new DataTooltipCollisionInfo();
                item.Index = i;
                item.Position = new Point(f.ActualTooltipXCoords[i], f.ActualTooltipYCoords[i]);
                item.Width = f.TooltipWidths[i];
                item.Height = f.TooltipHeights[i];
                // Holds the point's Y clamped to the viewport, used only as a tie-breaker when two
                // tooltips start at the same Y.
                item.Order = f.TooltipYCoords[i];

                // A tooltip with a NaN position takes no part in sorting or moving. Its
                // coordinates are never written back, and RenderFrame hides it.
                if (!double.IsNaN(item.Position.X) && !double.IsNaN(item.Position.Y))
                {
                    items.Add(item);
                }
            }

            // first we do priliminary sorting:
            // we want to the elements to start out in the order of highest to lowest
            // the order of the elements is classified as:
            // actualPosition.Y - for the ones being moved ahead of their point position, and then
            // rawPosition.Y - for the ones being stuck in their position, 
            // and then within that, they are ordered by the initial layout position of the series
            // on the charting area, so that closer series are near the point, and farther series are away from the point
            items.Sort(new Comparison<DataTooltipCollisionInfo>((DataTooltipCollisionInfo i1, DataTooltipCollisionInfo i2) =>
            {
                // Sorts by ascending Y, so in screen coordinates the topmost tooltip comes first.
                // Ties fall back to Order, the clamped point Y. List.Sort is not stable, so items
                // equal on both keys may come out in either order.
                if (i1.Position.Y < i2.Position.Y)
                    return -1;
                if (i1.Position.Y > i2.Position.Y)
                    return 1;
                if (i1.Order < i2.Order)
                    return -1;
                if (i1.Order > i2.Order)
                    return 1;
                return 0;
            }));

            // Nothing moves unless some neighbouring pair overlaps at the start. This check also
            // guards the items[items.Count - 1] access below, because an empty or single-item list
            // never reports a collision.
            if (CollisionsExist(items))
            {

                //***************************************************************
                //*****     This is the sweet function for one to one ***********
                //*****     collision detection. It starts by pushing  **********
                //*****     the first series in the list down and then **********
                //*****     pushing successively down all the points > **********
                //*****     So in the worst case it will cascade all the  ***********
                //***** way to the end if that is required. Then we make  ***********
                //***** one pass up the tree for the last series and fix  ***********
                //***** it up to keep things visible, and if that requires ***********
                //***** pushing up some overlapping series, we push them  ***********
                //***** up but we do not propagate back down.. ************
                //***************************************************************
                for (int i = 0; i < items.Count - 1; i++)
                {
                    DataTooltipCollisionInfo c1 = items[i];
                    DataTooltipCollisionInfo c2 = items[i + 1];
                    Rect b1 = new Rect(c1.Position.X, c1.Position.Y, c1.Width, c1.Height);
                    Rect b2 = new Rect(c2.Position.X, c2.Position.Y, c2.Width, c2.Height);
                    // Rect.IntersectsWith also reports true when edges only touch, which is why
                    // the moved item starts one unit below b1.Bottom. The second test catches a c2
                    // that now sits wholly above c1 because c1 was pushed down earlier in this
                    // loop. The intersection test compares X as well, so side-by-side tooltips
                    // stay put unless the second test applies. Example: b1 at Y 100 with height 40
                    // ends at 140, so an overlapping c2 moves to Y 141.
                    if (b1.IntersectsWith(b2) || b1.Top > b2.Bottom)
                    {
                        // we need to move but we don't want to change the initial input order
                        c2.Position = new Point(c2.Position.X, b1.Bottom + 1);
                    }
                }

                // Only the last item is pulled back inside, with its bottom compared against the
                // viewport height. Example: Y 380 and height 40 against a height of 400 overflow
                // by 20, so Y becomes 360.
                if (items[items.Count - 1].Position.Y + items[items.Count - 1].Height > View.Viewport.Height)
                {
                    items[items.Count - 1].Position = new Point(items[items.Count - 1].Position.X, items[items.Count - 1].Position.Y - (items[items.Count - 1].Position.Y + items[items.Count - 1].Height - View.Viewport.Height));
                }
                // Walks upward from the last item and moves only the upper item of each pair. A
                // shift made to fit the bottom can therefore cascade toward the top, but it is
                // never pushed back down. The upper item ends one unit above the lower one: b2.Top
                // 360 and b1.Height 40 put c1 at Y 319, whose bottom is 359.
                for (int i = items.Count - 1; i >= 1; i--)
                {
                    DataTooltipCollisionInfo c2 = items[i];
                    DataTooltipCollisionInfo c1 = items[i - 1];
                    Rect b1 = new Rect(c1.Position.X, c1.Position.Y, c1.Width, c1.Height);
                    Rect b2 = new Rect(c2.Position.X, c2.Position.Y, c2.Width, c2.Height);
                    // b2.Top < b1.Bottom holds whenever the upper item reaches past the lower
                    // item's top, so items are separated here whatever their X positions.
                    if (b2.IntersectsWith(b1) || b2.Top < b1.Bottom)
                    {
                        // we need to move but we don't want to change the initial input order, so we reset the underlying collection and items
                        c1.Position = new Point(c1.Position.X, b2.Top - (b1.Height + 1));
                    }
                }

                // Results are written back through Index because items was filtered and reordered.
                // Only the Actual coordinate lists change; anchors, widths and heights stay as
                // prepared.
                for (int i = 0; i < items.Count; i++)
                {
                    var j = items[i].Index;
                    var item = items[i];
                    f.ActualTooltipXCoords[j] = item.Position.X;
                    f.ActualTooltipYCoords[j] = item.Position.Y;
                }
            }
        }

        private bool CollisionsExist(List<DataTooltipCollisionInfo> items)
        {
            // Zero or one tooltip cannot collide.
            if (items.Count <= 1)
                return false;

            // Only neighbours in sorted order are compared, and touching edges count as
            // intersecting.
            for (int i = 0; i < items.Count - 1; i++)
            {
                DataTooltipCollisionInfo c1 = items[i];
                DataTooltipCollisionInfo c2 = items[i + 1];
                Rect b1 = new Rect(c1.Position.X, c1.Position.Y, c1.Width, c1.Height);
                Rect b2 = new Rect(c2.Position.X, c2.Position.Y, c2.Width, c2.Height);
                if (b1.IntersectsWith(b2))
                {
                    return true;
                }
            }

            return false;
        }

        /// <summary>
        /// Computes one tooltip for one series and appends exactly one entry to every frame list.
        /// The lists must grow together, because RenderFrame and AntiCollide index them in
        /// parallel. Both early returns leave all lists untouched. i selects the pooled container.
        /// </summary>
        private void PrepareIndividualSeries(Series series, DataToolTipLayerFrame f, bool useInterpolation, bool skipUnknowns, int i)
        {
            var po = GetCategoryPosition(series);
            // The series has no position here, so it gets no tooltip and no frame entries.
            if (!po.Item1)
                return;

            var p = series.GetSeriesValuePosition(po.Item2, useInterpolation, skipUnknowns);
            var pool = this.DataTooltipView.ContainerPool;
            Point test = this.CurrentPosition;
            if (!useInterpolation)
            {
                // Note: Need to map the position to the world space when not using interpolation.
                // GetSeriesValuePosition() returns a position that was mapped to the viewport when not using interpolation.
                test = ToWorldPosition(p);
            }
            series.GetItem(test);

            var container = pool[i];

            var viewport = this.View.Viewport;

            var dataLegend = this.DataTooltipView.GetDataLegend(container);
            if (!object.Equals(dataLegend.Target, this.SeriesViewer))
            {
                dataLegend.Target = this.SeriesViewer;
            }
            // Restricts this container's legend to the one series.
            dataLegend.IncludedSeries = new string[] { series.DataLegendKey };
            this.OverlayDataLegendProperties(dataLegend);
            dataLegend.TargetCursorPositionX = this.CurrentPosition.X;
            dataLegend.TargetCursorPositionY = this.CurrentPosition.Y;

            // The legend is already configured at this point. When no values are found, the
            // container is never added to the frame, so RenderFrame neither moves nor hides it.
            bool valuesFound = this.DataTooltipView.ConfigureTooltip(container, series);
            // If no values found for series, skip preparing the position for the target series.
            if (!valuesFound)
            {
                return;
            }

            // The size is read only after ConfigureTooltip has filled the container, and every
            // clamp below depends on it.
            var size = this.DataTooltipView.GetTooltipSize(container);
            
            // HACK: Store the container instance that is placed in the visual tree and move that to indicate callout movement.
            f.TooltipContainers.Add(container);
            
            // Store a "true" x and y to draw the leader line to.
            var trueX = p.X;
            var trueY = p.Y;
            
            // Store corrected position
            var posXCorrected = p.X;
            // The leader-line anchor is the point clamped into the viewport. trueX keeps the
            // unclamped value for the left flip below.
            posXCorrected = Math.Max(posXCorrected, viewport.Left);
            posXCorrected = Math.Min(posXCorrected, viewport.Right);
            f.TooltipXCoords.Add(posXCorrected);
            
            var posYCorrected = p.Y;
            posYCorrected = Math.Max(posYCorrected, viewport.Top);
            posYCorrected = Math.Min(posYCorrected, viewport.Bottom);
            f.TooltipYCoords.Add(posYCorrected);

            // 10 units converted by DeviceUtils.ToPixelUnits. This is the gap between point and
            // tooltip on both axes.
            var spacer = DeviceUtils.ToPixelUnits(10);

            // Calculate where the x coord will be for the actual location of the tooltip (use raw x)
            double actualXCoord = p.X + spacer;
            // Adjust for the tooltip size, if needed, to ensure it moves to the left enough to stay in view
            if (actualXCoord + size.Width > viewport.Right)
            {
                // Flips the tooltip to the left of the point. Example: point X 780, width 120, gap
                // 10 and right edge 800 give 790 + 120 = 910, past the edge, so X becomes 780 -
                // 120 - 10 = 650.
                actualXCoord = trueX - size.Width - spacer;
            }

            // Handle case where the tooltips would show off left edge, move to right
            if (actualXCoord < viewport.Left)
                actualXCoord = viewport.Left;
            
            // The left clamp runs last, so a tooltip wider than the viewport is pinned to the left
            // edge and overflows the right.
            f.ActualTooltipXCoords.Add(actualXCoord);

            // The tooltip starts above the point: point Y 200, height 60 and gap 10 give Y 130.
            double actualYCoord = p.Y - size.Height - spacer;
            // Handle case where the tooltips would show off bottom edge, move up to accomodate
            if (actualYCoord + size.Height > viewport.Bottom)
            {
                // When the bottom would overflow, the tooltip sits one gap above the viewport
                // bottom.
                actualYCoord = viewport.Bottom - size.Height - spacer;
            }

            // Handle case where the tooltips would show off top edge, move down to accomodate
            if (actualYCoord <= viewport.Top)
                actualYCoord = viewport.Top;

            // The top clamp runs last, so a tooltip taller than the viewport sticks to the top and
            // overflows the bottom.
            f.ActualTooltipYCoords.Add(actualYCoord);

            f.TooltipWidths.Add(size.Width);
            f.TooltipHeights.Add(size.Height);

            // The layer's ActualBrush wins, then Brush, then the series colour.
            var leaderBrush = this.ActualBrush ?? this.Brush ?? series.ActualBrush;
            f.LeaderBrushes.Add(leaderBrush);
        }

        /// <summary>
        /// Builds the single combined tooltip and adds exactly one entry to every frame list. The
        /// ConfigureTooltip result is not checked here, so that entry is added even when no values
        /// are found.
        /// </summary>
        private void PrepareGroupedSeries(DataToolTipSeriesInfo seriesInfo, DataToolTipLayerFrame f, bool useInterpolation)
        {
            // Writes the backing fields directly, so the ActualGroupedPositionMode setters and
            // their change notifications are bypassed. Both modes are re-resolved on every call.
            _actualGroupedPositionModeX = ResolveGroupedPositionModeX();
            _actualGroupedPositionModeY = ResolveGroupedPositionModeY();

            Point rawPosition = seriesInfo.Position;
            Point test = seriesInfo.ActualPosition;
            // We need only a single tooltip for the grouped for the whole layer,
            // Even if there are many series
            // we instead mix the info from the series, which appears in 
            // the data legend 
            var pool = this.DataTooltipView.ContainerPool;
            var container = pool[0];

            this.DataTooltipView.ConfigureTooltip(container, null);
            var dataLegend = this.DataTooltipView.GetDataLegend(container);
            if (!object.Equals(dataLegend.Target, this.SeriesViewer))
            {
                dataLegend.Target = this.SeriesViewer;
            }

            List<string> includedSeries = new List<string>();

            // The included keys come from the series on the auto-target axis. With no such axis,
            // IncludedSeries is set to null.
            var axis = this.GetAutoTargetAxis();
            if (axis != null)
            {
                foreach (Series item in axis.DirectSeries())
                {
                    // A stacked series lists only its sub-series and their layers, not its own
                    // key.
                    if (item.IsStacked)
                    {
                        item.ForSubVisualSeries(s =>
                            {
                                includedSeries.Add(s.DataLegendKey);
                                if (s.HasLayers)
                                {
                                    s.ForLayers(s2 =>
                                        {
                                            includedSeries.Add(s2.DataLegendKey);
                                            return true;
                                        });
                                }
                                return true;
                            });
                    }
                    else if (item.HasLayers)
                    {
                        // A layered series lists its own key first, then each layer's key.
                        includedSeries.Add(item.DataLegendKey);
                        item.ForLayers(s =>
                            {
                                includedSeries.Add(s.DataLegendKey);
                                return true;
                            });
                    }
                    else
                    {
                        includedSeries.Add(item.DataLegendKey);
                    }
                }

                dataLegend.IncludedSeries = includedSeries.ToArray();
            }
            else
            {
                dataLegend.IncludedSeries = null;
            }

            this.OverlayDataLegendProperties(dataLegend);
            dataLegend.TargetCursorPositionX = this.CurrentPosition.X;
            dataLegend.TargetCursorPositionY = this.CurrentPosition.Y;


            var size = this.DataTooltipView.GetTooltipSize(container);

            var validAreaSize = this.DataTooltipView.GetValidAreaSize();

            var validBounds = this.ResolveConstraintBounds();

            // The anchor and the tooltip both use this one resolved point, so RenderFrame computes
            // a zero translation. LeaderBrushes gets null for this entry.
            Point p = this.ResolveTooltipPosition(validBounds, size, test, rawPosition);
            double actualPosX = p.X;
            double actualPosY = p.Y;

            f.TooltipXCoords.Add(actualPosX);
            f.TooltipYCoords.Add(actualPosY);

            f.ActualTooltipXCoords.Add(actualPosX);
            f.ActualTooltipYCoords.Add(actualPosY);


            // width/height
            f.TooltipWidths.Add(size.Width);
            f.TooltipHeights.Add(size.Height);
            f.TooltipContainers.Add(container);
            f.LeaderBrushes.Add(null);
            // Grouped mode uses only container 0, and the pool count is set to match.
            pool.Count = 1;

        }

        private object GetTooltipObject(Series series)
        {
            return series.ToolTip;
        }

        /// <summary>
        /// Called when when it is time for the layer to render itself.
        /// </summary>
        /// <param name="frame">Layer frame.</param>
        /// <param name="view">Layer view.</param>
        /// <remarks>Implementing classes should use the layer frame to realize the view.</remarks>
        protected override void RenderFrame(Frame frame, SeriesView view)
        {
            base.RenderFrame(frame, view);
            DataToolTipLayerFrame f = (DataToolTipLayerFrame)frame;
            // Every frame list has one entry per prepared tooltip, so this count indexes each of
            // them.
            int count = f.TooltipYCoords.Count;

            // HACK: to update the fake rendering of the data tooltip.
            for (var i = 0; i < count; i++)
            {
                // A NaN in any of the four coordinates hides the tooltip instead of moving it.
                if (
                    double.IsNaN(f.TooltipXCoords[i]) || 
                    double.IsNaN(f.TooltipYCoords[i]) ||
                    double.IsNaN(f.ActualTooltipXCoords[i]) ||
                    double.IsNaN(f.ActualTooltipYCoords[i])
                )
                {
                     this.DataTooltipView.HideContainer(f.TooltipContainers[i]);
                }
                else
                {
                    var container = f.TooltipContainers[i];
                    
                    // Positions the box spanning the tooltip and its anchor at its top-left
                    // corner, together with the translation from tooltip to anchor. Example:
                    // anchor X 780 and tooltip X 650 give newX 650 and translateX 130. In grouped
                    // mode both coordinates are equal, so the translation is 0.
                    var newX = Math.Min(f.ActualTooltipXCoords[i], f.TooltipXCoords[i]);
                    var newY = Math.Min(f.ActualTooltipYCoords[i], f.TooltipYCoords[i]);
                    var translateX = f.TooltipXCoords[i] - f.ActualTooltipXCoords[i];
                    var translateY = f.TooltipYCoords[i] - f.ActualTooltipYCoords[i];
                    if (container != null)
                    {
                        this.DataTooltipView.MoveTooltip(container, newX, newY, translateX, translateY);
                    }
                }
            }
        }

        /// <summary>
        /// Gets a value indicating whether this legend layer recalculates its frame before refreshing.
        /// </summary>
        /// <value>true when the legend layer recalculates its frame before refreshing; false otherwise.</value>
        protected override bool RequiresPrepare()
        {
            // Always true, so the frame is rebuilt before every refresh.
            return true;
        }

        /// <summary>
        /// Gets or sets the spacing between the cursor position and the x-coordinate of the tooltip's position.
        /// This value ony applies if the GroupedPositionModeX is set to AutoCursor.
        /// </summary>
        public double PositionOffsetX
        {
            get
            {
                return (double)this.GetValue(PositionOffsetXProperty);
            }
            set
            {
                this.SetValue(PositionOffsetXProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the spacing between the cursor position and the y-coordinate of the tooltip's position.
        /// This value ony applies if the GroupedPositionModeY is set to AutoCursor.
        /// </summary>
        public double PositionOffsetY
        {
            get
            {
                return (double)GetValue(PositionOffsetYProperty);
            }

            set
            {
                SetValue(PositionOffsetYProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the spacing between the cursor position and the x-coordinate of the tooltip's position.
        /// This value ony applies if the GroupedPositionModeX is set to AutoCursor.
        /// </summary>
        [WidgetDefaultNumber(10)]
        public double DefaultPositionOffsetX
        {
            get
            {
                return (double)this.GetValue(DefaultPositionOffsetXProperty);
            }
            set
            {
                this.SetValue(DefaultPositionOffsetXProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the spacing between the cursor position and the y-coordinate of the tooltip's position.
        /// This value ony applies if the GroupedPositionModeY is set to AutoCursor.
        /// </summary>
        [WidgetDefaultNumber(10)]
        public double DefaultPositionOffsetY
        {
            get
            {
                return (double)GetValue(DefaultPositionOffsetYProperty);
            }

            set
            {
                SetValue(DefaultPositionOffsetYProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets a value that indicates where the x-coordinate of the tooltip's position should be set to.
        /// If the value is set to TargetAxis, it tries to find the first vertical axis applicable for the data tooltip.
        /// If such axis is found, the x-coordinate is set to the base/start of the axis and aligned vertically with it.
        /// </summary>
        public DataTooltipGroupedPositionX GroupedPositionModeX
        {
            get
            {
                return (DataTooltipGroupedPositionX)GetValue(GroupedPositionModeXProperty);
            }

            set
            {
                SetValue(GroupedPositionModeXProperty, value);
            }
        }

        /// <summary>
        /// Gets the resolved value for the GroupedPositionModeX property.
        /// </summary>
        public DataTooltipGroupedPositionX ActualGroupedPositionModeX
        {
            get { return _actualGroupedPositionModeX; }

            private set
            {
                // The change is raised only when the resolved value differs from the previous one,
                // and it carries both values.
                var old = _actualGroupedPositionModeX;
                _actualGroupedPositionModeX = value;
                if (old != _actualGroupedPositionModeX)
                {
                    this.RaisePropertyChanged(ActualGroupedPositionModeXPropertyName, old, _actualGroupedPositionModeX);
                }
            }
        }

        /// <summary>
        /// Turns GroupedPositionModeX into the mode actually used. Without a viewer or a target
        /// axis, the result is HorizontalMiddle.
        /// </summary>
        private DataTooltipGroupedPositionX ResolveGroupedPositionModeX()
        {
            if (this.SeriesViewer == null)
                return DataTooltipGroupedPositionX.HorizontalMiddle;
            bool hasColumnSeries = false;
            bool hasVertSeries = false;
            bool hasPropSeries = false;
            bool hasScatterSeries = false;
            var axis = this.GetAutoTargetAxis();
            if (axis == null)
                return DataTooltipGroupedPositionX.HorizontalMiddle;
            // A single matching series sets its flag, so the order of series does not matter.
            foreach (Series item in axis.Series)
            {
                if (item.IsColumn)
                    hasColumnSeries = true;
                if (item.IsVertical)
                    hasVertSeries = true;
                if (item.IsPolar)
                    hasPropSeries = true;
                if (item.IsScatter)
                    hasScatterSeries = true;
            }

            bool isHorzAlign = (new HashSet<DataTooltipGroupedPositionX>()
            {
                DataTooltipGroupedPositionX.HorizontalLeft,
                DataTooltipGroupedPositionX.HorizontalMiddle,
                DataTooltipGroupedPositionX.HorizontalRight,
                DataTooltipGroupedPositionX.Left,
                DataTooltipGroupedPositionX.Center,
                DataTooltipGroupedPositionX.Right,
                DataTooltipGroupedPositionX.StartEdge,
                DataTooltipGroupedPositionX.MiddleEdge,
                DataTooltipGroupedPositionX.EndEdge
            }).Contains(this.GroupedPositionModeX);
            // With Default, polar or scatter series and vertical series all resolve to AutoCursor;
            // everything else resolves to MiddleEdge.
            if (GroupedPositionModeX == DataTooltipGroupedPositionX.Default)
            {
                if (hasPropSeries || hasScatterSeries)
                {
                    return DataTooltipGroupedPositionX.AutoCursor;
                }
                else if (hasVertSeries)
                {
                    // currently horizontal position defaults to the auto cursor, unless a horizontal position has already been selected.
                    return DataTooltipGroupedPositionX.AutoCursor;
                }
                else
                {
                    // if only non-cartesian series, or only horz series, then it might as well be position at the middle (because vertical part of position is ignored).
                    return DataTooltipGroupedPositionX.MiddleEdge;
                }
            }
            else
            {
                // An explicit horizontal-alignment or edge value becomes AutoCursor when a
                // vertical series is present. Every other explicit value passes through unchanged.
                if (isHorzAlign && hasVertSeries)
                {
                    return DataTooltipGroupedPositionX.AutoCursor;
                }
                return GroupedPositionModeX;
            }
        }

        /// <summary>
        /// Gets or sets a value that indicates where the y-coordinate of the tooltip's position should be set to.
        /// If the value is set to TargetAxis, it tries to find the first vertical axis applicable for the data tooltip.
        /// If such axis is found, the y-coordinate is set to the base/start of the axis and aligned horizontally with it.
        /// </summary>
        public DataTooltipGroupedPositionY GroupedPositionModeY
        {
            get
            {
                return (DataTooltipGroupedPositionY)GetValue(GroupedPositionModeYProperty);
            }

            set
            {
                SetValue(GroupedPositionModeYProperty, value);
            }
        }

        /// <summary>
        /// Gets the resolved value for the GroupedPositionModeYProperty.
        /// </summary>
        public DataTooltipGroupedPositionY ActualGroupedPositionModeY
        {
            get { return _actualGroupedPositionModeY; }

            private set
            {
                // The change is raised only when the resolved value differs from the previous one,
                // and it carries both values.
                var old = _actualGroupedPositionModeY;
                _actualGroupedPositionModeY = value;
                if (old != _actualGroupedPositionModeY)
                {
                    this.RaisePropertyChanged(ActualGroupedPositionModeYPropertyName, old, _actualGroupedPositionModeY);
                }
            }
        }

        /// <summary>
        /// Turns GroupedPositionModeY into the mode actually used. Without a viewer or a target
        /// axis, the result is AutoCursor.
        /// </summary>
        private DataTooltipGroupedPositionY ResolveGroupedPositionModeY()
        {
            if (this.SeriesViewer == null)
                return DataTooltipGroupedPositionY.AutoCursor;
            bool hasVertSeries = false;
            bool hasPropSeries = false;
            bool hasScatterSeries = false;
            var axis = this.GetAutoTargetAxis();
            if (axis == null)
                return DataTooltipGroupedPositionY.AutoCursor;
            foreach (Series item in axis.DirectSeries())
            {
                if (item.IsVertical)
                    hasVertSeries = true;
                if (item.IsPolar)
                    hasPropSeries = true;
                if (item.IsScatter)
                    hasScatterSeries = true;
            }

            bool isVertAlign = (new HashSet<DataTooltipGroupedPositionY>()
            {
                DataTooltipGroupedPositionY.VerticalTop,
                DataTooltipGroupedPositionY.VerticalMiddle,
                DataTooltipGroupedPositionY.VerticalBottom,
                DataTooltipGroupedPositionY.Top,
                DataTooltipGroupedPositionY.Middle,
                DataTooltipGroupedPositionY.Bottom,
                DataTooltipGroupedPositionY.StartEdge,
                DataTooltipGroupedPositionY.MiddleEdge,
                DataTooltipGroupedPositionY.EndEdge
            }).Contains(this.GroupedPositionModeY);
            // With Default, polar or scatter series give AutoCursor, vertical series alone give
            // MiddleEdge, and everything else gives AutoCursor.
            if (GroupedPositionModeY == DataTooltipGroupedPositionY.Default)
            {
                if (hasPropSeries || hasScatterSeries)
                {
                    return DataTooltipGroupedPositionY.AutoCursor;
                }
                else if (hasVertSeries)
                {
                    // if only vertical layout series, then you might as well position tooltip at the middle edge (because horizontal position is ignored).
                    return DataTooltipGroupedPositionY.MiddleEdge;
                }
                else
                {
                    // currently vertical position defaults to the auto cursor, unless a vertical position has already been selected.
                    return DataTooltipGroupedPositionY.AutoCursor;
                }
            }
            else
            {
                // This mirrors the X rule: an explicit vertical-alignment or edge value is kept
                // only when a vertical series is present, and becomes AutoCursor otherwise.
                if (isVertAlign && !hasVertSeries)
                {
                    return DataTooltipGroupedPositionY.AutoCursor;
                }
                return GroupedPositionModeY;
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether the tooltip should be updated to reflect the data used in the current tooltip.
        /// If this value is false, then the data will not refresh when new data causes the chart to update. The tooltip will update
        /// only when the data tip layer gets new positions (such as when the user moves the data tooltip).
        /// </summary>
        [WidgetDefaultBoolean(true)]
        public bool ShouldUpdateWhenSeriesDataChanges
        {
            get
            {
                return (bool)this.GetValue(ShouldUpdateWhenSeriesDataChangesProperty);
            }
            set
            {
                this.SetValue(ShouldUpdateWhenSeriesDataChangesProperty, value);
            }
        }


        /// <summary>
        /// Returns or sets the included series to display in the tooltip.
        /// </summary>
        [TypeConverter(typeof(Infragistics.Controls.StringArrayConverter))]
        public string[] IncludedSeries
        {
            get
            {
                return (string[])GetValue(IncludedSeriesProperty);
            }
            set
            {
                this.SetValue(IncludedSeriesProperty, value);
            }
        }

        /// <summary>
        /// Returns or sets the excluded series to display in the tooltip.
        /// </summary>
        [TypeConverter(typeof(Infragistics.Controls.StringArrayConverter))]
        public string[] ExcludedSeries
        {
            get
            {
                return (string[])GetValue(ExcludedSeriesProperty);
            }
            set
            {
                this.SetValue(ExcludedSeriesProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the included columns, from the TargetDataSource.
        /// </summary>
        [TypeConverter(typeof(Infragistics.Controls.StringArrayConverter))]
        public string[] IncludedColumns
        {
            get
            {
                return (string[])GetValue(IncludedColumnsProperty);
            }
            set { SetValue(IncludedColumnsProperty, value); }
        }

        /// <summary>
        /// Gets or sets the excluded columns, from the TargetDataSource.
        /// </summary>
        [TypeConverter(typeof(Infragistics.Controls.StringArrayConverter))]
        public string[] ExcludedColumns
        {
            get
            {
                return (string[])GetValue(ExcludedColumnsProperty);
            }
            set { SetValue(ExcludedColumnsProperty, value); }
        }

        /// <summary>
        /// Gets or sets the level of abbreviation to perform on values when they are formatted.
        /// </summary>
        [WidgetDefaultString("auto")]
        public DataAbbreviationMode ValueFormatAbbreviation
        {
            get
            {
                return (DataAbbreviationMode)GetValue(ValueFormatAbbreviationProperty);
            }
            set
            {
                SetValue(ValueFormatAbbreviationProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the maximum number of fractional digits to allow when formatting values.
        /// </summary>
        [WidgetDefaultNumber(-1)]
        public int ValueFormatMaxFractions
        {
            get
            {
                return (int)GetValue(ValueFormatMaxFractionsProperty);
            }
            set
            {
                SetValue(ValueFormatMaxFractionsProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the minimum number of fractional digits to allow when formatting values.
        /// </summary>
        [WidgetDefaultNumber(-1)]
        public int ValueFormatMinFractions
        {
            get
            {
                return (int)GetValue(ValueFormatMinFractionsProperty);
            }
            set
            {
                SetValue(ValueFormatMinFractionsProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the type of formatting to use on values.
        /// </summary>
        [WidgetDefaultString("auto")]
        public DataLegendValueMode ValueFormatMode
        {
            get
            {
                return (DataLegendValueMode)GetValue(ValueFormatModeProperty);
            }
            set
            {
                SetValue(ValueFormatModeProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the culture to use when formatting values. If specified and the <see cref="ValueFormatMode" /> mode is not set
        /// to <see cref="DataLegendValueMode.Custom" />, the <see cref="ValueFormatMode" /> mode will default to <see cref="DataLegendValueMode.Number" />.
        /// </summary>
        public string ValueFormatCulture
        {
            get
            {
                return (string)GetValue(ValueFormatCultureProperty);
            }
            set
            {
                SetValue(ValueFormatCultureProperty, value);
            }
        }

        /// <summary>
        /// Whether to use grouping characters ";" comma, "." comma, space, etc. when formatting values of type number, currency, or percent.
        /// </summary>
        [WidgetDefaultBoolean(true)]
        public bool ValueFormatUseGrouping
        {
            get
            {
                return (bool)GetValue(ValueFormatUseGroupingProperty);
            }
            set
            {
                SetValue(ValueFormatUseGroupingProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the format string to use to format NumericValues data. This must be a standard or custom numeric format.
        /// To format by specifying a culture, use <see cref="ValueFormatMode" /> and <see cref="ValueFormatCulture" /> mode instead.
        /// </summary>
        public string ValueFormatString
        {
            get
            {
                return (string)GetValue(ValueFormatStringProperty);
            }
            set
            {
                SetValue(ValueFormatStringProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the placeholder/pattern values to be substituted into the tooltip's Value.
        /// </summary>
        [JsonAPITreatAsCollection("FormatSpecifier")]
        [JsonAPIMustSetInCodePlatforms("WebComponents;Blazor;React;WPF;Angular")] // HACK - WebComponent Element Typing
        public object[] ValueFormatSpecifiers
        {
            get
            {
                return (object[])GetValue(ValueFormatSpecifiersProperty);
            }
            set
            {
                SetValue(ValueFormatSpecifiersProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the row margin around the value text.
        /// </summary>
        [WidgetPropertyToFlatten("ValueRowMargin")]
        [JSSuppressWidgetMember]
        public Thickness ValueRowMargin
        {
            get
            {
                return (Thickness)GetValue(ValueRowMarginProperty);
            }
            set
            {
                SetValue(ValueRowMarginProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets whether the row with the value text should be displayed at all.
        /// </summary>
        [WidgetDefaultBooleanAttribute(true)]
        public bool ValueRowVisible
        {
            get
            {
                return (bool)GetValue(ValueRowVisibleProperty);
            }
            set
            {
                SetValue(ValueRowVisibleProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the text displayed in place of the value when the value is not available.
        /// </summary>
        [WidgetDefaultString("N/A")]
        public string ValueTextWhenMissingData
        {
            get
            {
                return (string)GetValue(ValueTextWhenMissingDataProperty);
            }
            set
            {
                SetValue(ValueTextWhenMissingDataProperty, value);
            }
        }


        /// <summary>
        /// Gets or sets whether to render the value text in a color that matches the associated series.
        /// </summary>
        public bool ValueTextUseSeriesColors
        {
            get
            {
                return (bool)GetValue(ValueTextUseSeriesColorsProperty);
            }
            set
            {
                SetValue(ValueTextUseSeriesColorsProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the margins of the value text.
        /// </summary>
        [WidgetPropertyToFlatten("ValueTextMargin")]
        [JSSuppressWidgetMember]
        public Thickness ValueTextMargin
        {
            get
            {
                return (Thickness)GetValue(ValueTextMarginProperty);
            }
            set
            {
                SetValue(ValueTextMarginProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the Brush to use to draw the value text.
        /// </summary>
        public Brush ValueTextColor
        {
            get
            {
                return (Brush)GetValue(ValueTextColorProperty);
            }
            set
            {
                SetValue(ValueTextColorProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the font family of the value text.
        /// </summary>
        public FontFamily ValueTextFontFamily
        {
            get
            {
                return (FontFamily)GetValue(ValueTextFontFamilyProperty);
            }
            set
            {
                SetValue(ValueTextFontFamilyProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the font size of the value text.
        /// </summary>
        public double ValueTextFontSize
        {
            get
            {
                return (double)GetValue(ValueTextFontSizeProperty);
            }
            set
            {
                SetValue(ValueTextFontSizeProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the font stretch of the value text.
        /// </summary>
        public FontStretch ValueTextFontStretch
        {
            get
            {
                return (FontStretch)GetValue(ValueTextFontStretchProperty);
            }
            set
            {
                SetValue(ValueTextFontStretchProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the font style of the value text.
        /// </summary>
        public FontStyle ValueTextFontStyle
        {
            get
            {
                return (FontStyle)GetValue(ValueTextFontStyleProperty);
            }
            set
            {
                SetValue(ValueTextFontStyleProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the font weight of the value text.
        /// </summary>
        public FontWeight ValueTextFontWeight
        {
            get
            {
                return (FontWeight)GetValue(ValueTextFontWeightProperty);
            }
            set
            {
                SetValue(ValueTextFontWeightProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the format string to use to format the DateTime property of the data legend.
        /// </summary>
        public string HeaderFormatString
        {
            get
            {
                return (string)GetValue(HeaderFormatStringProperty);
            }
            set
            {
                SetValue(HeaderFormatStringProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the specifier to use when formatting the data legend header value.
        /// </summary>
        [JsonAPITreatAsCollection("FormatSpecifier")]
        [JsonAPIMustSetInCodePlatforms("WebComponents;Blazor;React;WPF;Angular")] // HACK - WebComponent Element Typing
        public object[] HeaderFormatSpecifiers
        {
            get
            {
                return (object[])GetValue(HeaderFormatSpecifiersProperty);
            }
            set
            {
                SetValue(HeaderFormatSpecifiersProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the culture to use when formatting the data legend header value.
        /// </summary>
        public string HeaderFormatCulture
        {
            get
            {
                return (string)GetValue(HeaderFormatCultureProperty);
            }
            set
            {
                SetValue(HeaderFormatCultureProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the date mode this formatter uses for formatting the data legend header value.
        /// </summary>
        [WidgetDefaultString("auto")]
        public DataLegendHeaderDateMode HeaderFormatDate
        {
            get
            {
                return (DataLegendHeaderDateMode)GetValue(HeaderFormatDateProperty);
            }
            set
            {
                SetValue(HeaderFormatDateProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the time mode this formatter uses for formatting the data legend header value.
        /// </summary>
        [WidgetDefaultString("auto")]
        public DataLegendHeaderTimeMode HeaderFormatTime
        {
            get
            {
                return (DataLegendHeaderTimeMode)GetValue(HeaderFormatTimeProperty);
            }
            set
            {
                SetValue(HeaderFormatTimeProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the text displayed in the header.
        /// </summary>
        public string HeaderText
        {
            get
            {
                return (string)GetValue(HeaderTextProperty);
            }
            set
            {
                SetValue(HeaderTextProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the Brush to use to draw the header text.
        /// </summary>
        public Brush HeaderTextColor
        {
            get
            {
                return (Brush)GetValue(HeaderTextColorProperty);
            }
            set
            {
                SetValue(HeaderTextColorProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the margins of the header text.
        /// </summary>
        [WidgetPropertyToFlatten("HeaderTextMargin")]
        [JSSuppressWidgetMember]
        public Thickness HeaderTextMargin
        {
            get
            {
                return (Thickness)GetValue(HeaderTextMarginProperty);
            }
            set
            {
                SetValue(HeaderTextMarginProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the margins of the header row.
        /// </summary>
        [WidgetPropertyToFlatten("HeaderRowMargin")]
        [JSSuppressWidgetMember]
        public Thickness HeaderRowMargin
        {
            get
            {
                return (Thickness)GetValue(HeaderRowMarginProperty);
            }
            set
            {
                SetValue(HeaderRowMarginProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets whether the header row should be displayed at all.
        /// </summary>
        [WidgetDefaultBoolean(true)]
        public bool HeaderRowVisible
        {
            get
            {
                return (bool)GetValue(HeaderRowVisibleProperty);
            }
            set
            {
                SetValue(HeaderRowVisibleProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the font family of the header text.
        /// </summary>
        public FontFamily HeaderTextFontFamily
        {
            get
            {
                return (FontFamily)GetValue(HeaderTextFontFamilyProperty);
            }
            set
            {
                SetValue(HeaderTextFontFamilyProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the font size of the header text.
        /// </summary>
        public double HeaderTextFontSize
        {
            get
            {
                return (double)GetValue(HeaderTextFontSizeProperty);
            }
            set
            {
                SetValue(HeaderTextFontSizeProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the font stretch of the header text.
        /// </summary>
        public FontStretch HeaderTextFontStretch
        {
            get
            {
                return (FontStretch)GetValue(HeaderTextFontStretchProperty);
            }
            set
            {
                SetValue(HeaderTextFontStretchProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the font style of the header text.
        /// </summary>
        public FontStyle HeaderTextFontStyle
        {
            get
            {
                return (FontStyle)GetValue(HeaderTextFontStyleProperty);
            }
            set
            {
                SetValue(HeaderTextFontStyleProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the font weight of the header text.
        /// </summary>
        public FontWeight HeaderTextFontWeight
        {
            get
            {
                return (FontWeight)GetValue(HeaderTextFontWeightProperty);
            }
            set
            {
                SetValue(HeaderTextFontWeightProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the Brush to use to draw the title text.
        /// </summary>
        public Brush SummaryTitleTextColor
        {
            get
            {
                return (Brush)GetValue(SummaryTitleTextColorProperty);
            }
            set
            {
                SetValue(SummaryTitleTextColorProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the font family of the title text.
        /// </summary>
        public FontFamily SummaryTitleTextFontFamily
        {
            get
            {
                return (FontFamily)GetValue(SummaryTitleTextFontFamilyProperty);
            }
            set
            {
                SetValue(SummaryTitleTextFontFamilyProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the font size of the title text.
        /// </summary>
        public double SummaryTitleTextFontSize
        {
            get
            {
                return (double)GetValue(SummaryTitleTextFontSizeProperty);
            }
            set
            {
                SetValue(SummaryTitleTextFontSizeProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the font stretch of the title text.
        /// </summary>
        public FontStretch SummaryTitleTextFontStretch
        {
            get
            {
                return (FontStretch)GetValue(SummaryTitleTextFontStretchProperty);
            }
            set
            {
                SetValue(SummaryTitleTextFontStretchProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the font style of the title text.
        /// </summary>
        public FontStyle SummaryTitleTextFontStyle
        {
            get
            {
                return (FontStyle)GetValue(SummaryTitleTextFontStyleProperty);
            }
            set
            {
                SetValue(SummaryTitleTextFontStyleProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the font weight of the title text.
        /// </summary>
        public FontWeight SummaryTitleTextFontWeight
        {
            get
            {
                return (FontWeight)GetValue(SummaryTitleTextFontWeightProperty);
            }
            set
            {
                SetValue(SummaryTitleTextFontWeightProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the type of summary information to show in the tooltip.
        /// </summary>
        [WidgetDefaultString("auto")]
        public DataLegendSummaryType SummaryType
        {
            get
            {
                return (DataLegendSummaryType)GetValue(SummaryTypeProperty);
            }
            set
            {
                SetValue(SummaryTypeProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the text displayed in the title.
        /// </summary>
        public string SummaryTitleText
        {
            get
            {
                return (string)GetValue(SummaryTitleTextProperty);
            }
            set
            {
                SetValue(SummaryTitleTextProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the margins of the title text.
        /// </summary>
        [WidgetPropertyToFlatten("SummaryTitleTextMargin")]
        [JSSuppressWidgetMember]
        public Thickness SummaryTitleTextMargin
        {
            get
            {
                return (Thickness)GetValue(SummaryTitleTextMarginProperty);
            }
            set
            {
                SetValue(SummaryTitleTextMarginProperty, value);
            }
        }
    }
}
