/*
 * Draws a bar chart as filled rectangles. It covers every series, every stack key of that series,
 * and every category index from startIndex to endIndex in steps of valueInterval. For each one,
 * the snapshot writes the item's bounds into one reused layout object, and a rectangle is drawn
 * only when those bounds are valid. The fill is the series color for the stack key, passed with
 * its faded variant through the snapshot's per-index highlight resolution.
 */
namespace Infragistics
{
    public class BarChartLayer : CalculatedLayer
    {
        public override void RenderLayer(ChartCanvasView canvas, CanvasContext ctx, SnapshotBase snapshot, float x, float y, float w, float h)
        {
            SeriesSnapshot ss = (SeriesSnapshot)snapshot;
            ItemLayoutInfo itemLayoutInfo = new ItemLayoutInfo();
            int seriesRenderIndex = 0;

            for (int i = 0; i < ss.seriesCount; i++)
            {
                SeriesObject seriesObject = (SeriesObject)ss.seriesList[i];
                CPList stackKeys = seriesObject.stackKeys;
                // The flag is 1 only when categories are skipped (valueInterval above 1) and
                // clustered values are combined, and it is passed to the bounds calculation.
                int isStandardSeries = (ss.valueInterval > 1 && ss.combineClusteredValues) ? 1 : 0;
                
                for (int j = 0; j < stackKeys.Count; j++)
                {
                    int baseSeriesColor = seriesObject.colors[j];
                    int baseSeriesStrokeColor = seriesObject.strokeColors[j];
                    int fadedSeriesColor = ss.ResolveFadedColor(baseSeriesColor);

                    for (int k = ss.startIndex; k <= ss.endIndex; k += ss.valueInterval)
                    {
                        // Because k advances by valueInterval, this test passes for all visited
                        // indices or for none, depending on startIndex; with start 0 and interval
                        // 3 it visits 0, 3, 6.
                        if (k % ss.valueInterval == 0)
                        {
                            int index = ss.AdjustIndexForInterval(k);

                            ss.CalculateCategoryValueBounds(itemLayoutInfo, index, i, j, seriesRenderIndex, seriesObject, isStandardSeries);
                            if (itemLayoutInfo.isValid)
                            {
                                int seriesColorToRender = ss.ResolveHighlightColor(baseSeriesColor, fadedSeriesColor, index);
                                canvas.DrawRect(ctx, itemLayoutInfo.boundsX, itemLayoutInfo.boundsY + y, itemLayoutInfo.boundsWidth, itemLayoutInfo.boundsHeight, seriesColorToRender, baseSeriesStrokeColor, seriesObject.strokeWidth);
                            }
                        }
                    }
                }
                
                seriesRenderIndex++;
            }
        }
    }
}
