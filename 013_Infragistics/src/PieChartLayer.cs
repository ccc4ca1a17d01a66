/*
 * Draws pie slices from the snapshot's visible slices, skipping slices whose value is 0. With
 * exactly one visible slice, a full disc or ring is drawn and the method returns. Otherwise each
 * slice that is not selected is lightened according to its index and the palette length. Colors
 * then go through highlight resolution, with index -2 for the others slice. Each slice is drawn
 * shifted by its exploded origin.
 */
namespace Infragistics
{
    /// <summary>
    /// Defines the layer for the pie chart.
    /// </summary>
    public class PieChartLayer : CalculatedLayer
    {
        public override void RenderLayer(ChartCanvasView canvas, CanvasContext ctx, SnapshotBase snapshot, float x, float y, float w, float h)
        {
            PieChartSnapshot info = (PieChartSnapshot)snapshot;
            int slices = info.visibleSliceCount;
            CPList slicePoints = new CPList();
            if (slices == 0)
            {
                return;
            }

            // These centers and the radius are passed to CalculateSlice, which also receives the
            // shared slicePoints list.
            float canvasCenterX = info.centerX - info.canvasFrameWidth / 2;
            float canvasCenterY = info.centerY - info.canvasFrameHeight / 2;
            float drawingRadius = info.availableSize / 2;
            for (int i = 0; i < slices; i++)
            {
                PieChartSlice slice = (PieChartSlice)info.ResolveVisibleSliceAtIndex(i);
                if (slice.value == 0)
                {
                    continue;
                }

                int fillColor = slice.isSelected ? info.selectedSliceColor : slice.fillColor;
                int outlineColor = slice.isSelected ? info.selectedSliceOutlineColor : slice.strokeColor;
                float outlineThickness = slice.isSelected ? info.selectedSliceOutlineStrokeWidth : slice.strokeWidth;
                info.CalculateSlice(slice, canvasCenterX, canvasCenterY, drawingRadius, slicePoints);
                // This checks the visible slice count, not the count of slices with a non-zero
                // value.
                if (slices == 1)
                {
                    if (slice.isOthersSlice)
                    {
                        fillColor = info.ResolveHighlightColor(fillColor, -2);
                        outlineColor = info.ResolveHighlightColor(outlineColor, -2);
                    }
                    else
                    {
                        fillColor = info.ResolveHighlightColor(fillColor, slice.index);
                        outlineColor = info.ResolveHighlightColor(outlineColor, slice.index);
                    }
                    // A slice with an inner extent is drawn as a ring, with an inner radius factor
                    // of innerExtent·outerExtent.
                    if (slice.innerExtent > 0)
                    {
                        canvas.DrawHollowCircle(ctx, info.centerX, info.centerY, drawingRadius, slice.innerExtent * slice.outerExtent, slice.outerExtent, fillColor, outlineColor, outlineThickness);
                        return;
                    }

                    // The full disc uses info.radius, while the ring above uses drawingRadius.
                    canvas.DrawCircle(ctx, info.centerX, info.centerY, info.radius, fillColor, outlineColor, outlineThickness);
                    return;
                }

                if (!slice.isSelected)
                {
                    // With one palette color, slice i is lightened i + 1 times. Otherwise it is
                    // lightened i / (palette length − 1) times, using integer division; e.g. with
                    // 5 colors, slices 0–3 get 0 passes and slices 8–11 get 2.
                    int adjustAmount = info.fillColors.Length == 1 ? (i + 1) : (i/(info.fillColors.Length - 1));
                    for (int j = 0; j < adjustAmount; j++)
                    {
                        if (adjustAmount == 0)
                        {
                            break;
                        }
                        // Each pass lightens the fill by 0.1.
                        fillColor = ColorUtility.LightenColor(fillColor, 0.1f);
                    }
                }
                // The others slice is resolved with index -2 rather than its own index.
                if (slice.isOthersSlice)
                {
                    fillColor = info.ResolveHighlightColor(fillColor, -2);
                    outlineColor = info.ResolveHighlightColor(outlineColor, -2);
                }
                else
                {
                    fillColor = info.ResolveHighlightColor(fillColor, slice.index);
                    outlineColor = info.ResolveHighlightColor(outlineColor, slice.index);
                }

                // The drawing origin is shifted by the exploded origin's offset from the center,
                // so exploded slices are drawn away from the others.
                canvas.DrawSlice(ctx, x + (slice.explodedOriginX - info.centerX), y + (slice.explodedOriginY - info.centerY), w, h, slice.startAngle, slice.endAngle, slice.innerExtent * slice.outerExtent, slice.outerExtent, fillColor, outlineColor, outlineThickness);
            }
        }
    }
}
