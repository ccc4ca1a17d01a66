/*
 * Draws the legend: for each series and each of its stack keys, a colored icon and its label. The
 * four frame methods place the layer at the legend location fields of the snapshot. Entry
 * positions come from each series' legendPositions array, four floats per entry, and are offset by
 * the layer frame's origin. The icon shape and size are looked up once per series, and the label
 * text once per entry.
 */
using System;

namespace Infragistics
{
    public class LegendLayer : CalculatedLayer
    {
        public override float frameX(SnapshotBase snapshot)
        {
            return ((LegendSnapshotBase)snapshot).legendLocationFrameX;
        }

        public override float frameY(SnapshotBase snapshot)
        {
            return ((LegendSnapshotBase)snapshot).legendLocationFrameY;
        }

        public override float frameWidth(SnapshotBase snapshot)
        {
            return ((LegendSnapshotBase)snapshot).legendLocationFrameWidth;
        }

        public override float frameHeight(SnapshotBase snapshot)
        {
            return ((LegendSnapshotBase)snapshot).legendLocationFrameHeight;
        }

        /// <summary>
        /// Vertical offset of 3 units, passed through Densify, that is added to every marker's
        /// center y.
        /// </summary>
        protected float MarkerTop => (float)NativeUIUtility.Utility().Densify(3);

        public override void RenderLayer(ChartCanvasView canvas, CanvasContext ctx, SnapshotBase snapshot, float x, float y, float w, float h)
        {
            SeriesSnapshotBase info = (SeriesSnapshotBase)snapshot;
            float markerHalfSize = info.legendMarkerSize/2;
            // Nothing is drawn when the legend is turned off or the frame has no area.
            if (info.legendLocation == SeriesLegendLocation.NoLegend || w <= 0 || h <= 0)
            {
                return;
            }

            for (int j = 0; j < info.seriesCount; j++)
            {
                SeriesObject currentSeries = (SeriesObject)info.seriesList[j];
                LegendIconShape legendIconShape = info.GetLegendIconShape(j);
                NativeSize iconSize = info.GetLegendIconSize(legendIconShape);
                for (int i = 0; i < currentSeries.stackKeys.Count; i++)
                {
                    // Each entry uses four floats: slot 0 is x, slot 1 is y and slot 3 is opacity;
                    // slot 2 is not read here. For example, i = 2 reads slots 8, 9 and 11.
                    int index = i*4;
                    float iconX = x + currentSeries.legendPositions[index];
                    float iconY = y + currentSeries.legendPositions[index + 1];
                    float opacity = currentSeries.legendPositions[index + 3];
                    // An entry whose x or y is NaN is skipped, and neither its icon nor its label
                    // is drawn.
                    if (double.IsNaN(iconX) || double.IsNaN(iconY))
                    {
                        continue;
                    }

                    int color = currentSeries.colors[i];
                    float iconHalfSize = iconSize.Width/2;
                    // The marker center is shifted from the entry origin by half the legend marker
                    // size, plus MarkerTop on y; e.g. iconX 10 with marker size 8 gives markerX
                    // 14.
                    float markerX = iconX + markerHalfSize;
                    float markerY = iconY + markerHalfSize + MarkerTop;
                    string label = info.GetLabelForLegend(j, i);
                    // Diamond shares the square branch, so it is drawn as an axis-aligned
                    // rectangle. Any other shape value draws no icon, but its label is still
                    // drawn.
                    switch (legendIconShape)
                    {
                        case LegendIconShape.Circle:
                            canvas.DrawCircle(ctx, markerX, markerY, iconHalfSize, color, 0, 0);
                            break;
                        case LegendIconShape.Square:
                        case LegendIconShape.Diamond:
                            // The rectangle's top-left corner is rounded to whole units.
                            canvas.DrawRect(ctx, (float)Math.Round(markerX - iconSize.Width/2.0f), (float)Math.Round(markerY - iconSize.Height / 2.0f), iconSize.Width, iconSize.Height, color, 0, 0);
                            break;
                    }
                    // The label starts to the right of the icon width plus the small padding, at
                    // the entry's y, and uses the entry's opacity.
                    canvas.DrawText(ctx, iconX + iconSize.Width + info.legendSmallPadding, iconY, 0, label, info.legendLabelColor, info.densifiedLegendFontSize, info.legendFontName, opacity);
                }
            }
        }
    }
}
