/*
 * Draws a funnel chart as a stack of four-cornered shapes, one per visible slice, built from the
 * bottom of the frame upward. Each slice takes its own colors and stroke width, or the snapshot's
 * selection colors and width when selected. Its fill and outline colors then pass through the
 * snapshot's highlight resolution before the shape is drawn.
 */
namespace Infragistics
{
    /// <summary>
    /// Defines the layer for the funnel chart.
    /// </summary>
    public class FunnelChartLayer : CalculatedLayer
    {
        public override void RenderLayer(ChartCanvasView canvas, CanvasContext ctx, SnapshotBase snapshot, float x, float y, float w, float h)
        {
            FunnelChartSnapshot info = (FunnelChartSnapshot)snapshot;
            if (info.visibleSliceCount == 0)
            {
                return;
            }

            // bottom is the running baseline: each slice starts at the top edge of the slice drawn
            // before it.
            float bottom = y + h;
            float canvasCenterX = x + info.centerX;
            // The same two arrays are refilled for every slice instead of being allocated per
            // slice.
            float[] topXPoints = new float[4];
            float[] topYPoints = new float[4];
            for (int i = 0; i < info.visibleSliceCount; i++)
            {
                FunnelChartSlice slice = (FunnelChartSlice)info.ResolveVisibleSliceAtIndex(i);
                int fillColor = slice.isSelected ? info.selectedSliceColor : slice.fillColor;
                int outlineColor = slice.isSelected ? info.selectedSliceOutlineColor : slice.strokeColor;
                float outlineThickness = slice.isSelected ? info.selectedSliceOutlineStrokeWidth : slice.strokeWidth;

                // Corners go bottom-right, bottom-left, top-left, top-right, so the outline is
                // traced without crossing; e.g. center 100, bottomWidth 40, topWidth 60 gives x
                // values 120, 80, 70, 130.
                topXPoints[1] = canvasCenterX - slice.bottomWidth / 2;
                topXPoints[0] = canvasCenterX + slice.bottomWidth / 2;
                topXPoints[2] = canvasCenterX - slice.topWidth / 2;
                topXPoints[3] = canvasCenterX + slice.topWidth / 2;

                topYPoints[0] = topYPoints[1] = bottom;
                // The chained assignment also moves bottom up; e.g. bottom 300 and height 50 put
                // this slice's top at 250, where the next slice starts.
                topYPoints[2] = topYPoints[3] = bottom = bottom - slice.height;

                fillColor = info.ResolveHighlightColor(fillColor, slice.index);
                outlineColor = info.ResolveHighlightColor(outlineColor, slice.index);

                canvas.DrawCustomShape(ctx, topXPoints, topYPoints, true, fillColor, outlineColor, outlineThickness);
            }
        }
    }
}
