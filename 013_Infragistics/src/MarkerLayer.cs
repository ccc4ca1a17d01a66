/*
 * Draws circular markers at the data points of line, area, scatter-line and scatter series. Series
 * with hidden markers and points whose value is NaN are skipped. The frame reaches
 * innerAxisPadding beyond the canvas above and below. While a highlight fades in or out, each
 * marker's alpha and radius are changed, scaled by delta.
 */
using System;

namespace Infragistics
{
    public class MarkerLayer : CalculatedLayer
    {
        /// <summary>
        /// The frame starts padding above the canvas, and frameHeight adds the padding twice so the
        /// frame covers both edges.
        /// </summary>
        public override float frameY(SnapshotBase snapshot)
        {
            return ((SeriesSnapshotBase)snapshot).canvasFrameY - ((SeriesSnapshotBase)snapshot).innerAxisPadding;
        }

        public override float frameHeight(SnapshotBase snapshot)
        {
            return ((SeriesSnapshotBase)snapshot).canvasFrameHeight + ((SeriesSnapshotBase)snapshot).innerAxisPadding*2;
        }

        public override void RenderLayer(ChartCanvasView canvas, CanvasContext ctx, SnapshotBase snapshot, float x, float y, float w, float h)
        {
            SeriesSnapshotBase info = (SeriesSnapshotBase)snapshot;
            ItemLayoutInfo info2 = new ItemLayoutInfo();
            float b = info.markerRadius;
            // delta measures how far nonHighlightedAlpha lies below 255, relative to the span down
            // to 51 (click adorners) or 128. For example, 191 without adorners gives 64/127, about
            // 0.5, and an alpha of 128 gives 1.
            float delta = (255f - info.nonHighlightedAlpha) / (255f - (info.usingClickAdorners ? 51 : 128));
            // No markers are drawn when values are grouped by an interval and clustered values are
            // combined.
            if (info.valueInterval != 1 && info.combineClusteredValues)
            {
                return;
            }

            // In polar mode x is zeroed, so valueLocationX is used as is. y is never added to
            // marker positions.
            if (info.IsPolar())
            {
                x = y = 0;
            }
            for (int i = 0; i < info.seriesCount; i++)
            {
                SeriesObject object2 = (SeriesObject)info.seriesList[i];
                if (object2.hideMarkers)
                {
                    continue;
                }

                CombinedDataItemType type = object2.type;
                int[] colors = object2.colors;
                CPList stackKeys = object2.stackKeys;
                for (int j = 0; j < stackKeys.Count; j++)
                {
                    int color = colors[j];
                    // Only indices that are multiples of valueInterval draw.
                    // AdjustIndexForInterval maps k to the data index used for the bounds and the
                    // highlight comparisons, while the NaN check uses k itself.
                    for (int k = info.startIndex; k <= info.endIndex; k += info.valueInterval)
                    {
                        if ((k % info.valueInterval) != 0)
                        {
                            continue;
                        }

                        int dataIndex = info.AdjustIndexForInterval(k);
                        switch (type)
                        {
                            case CombinedDataItemType.Line:
                            case CombinedDataItemType.Area:
                            case CombinedDataItemType.ScatterLine:
                            case CombinedDataItemType.Scatter:
                                {
                                    if (Double.IsNaN(info.ValueForItem(k, i)))
                                    {
                                        continue;
                                    }
                                    info.CalculateValueBounds(info2, dataIndex, i, j, -1, object2);
                                    // The radius is capped both at three quarters of the item's
                                    // bounds width, truncated to an int, and at markerRadius; e.g.
                                    // width 10 gives 7, so a markerRadius of 5 wins.
                                    float radius = Math.Min((int)(info2.boundsWidth * 0.75f), b);
                                    int fillColor = color;
                                    int stroke = info.markerStrokeColor;
                                    // Scaling with delta 1: the item fading in grows to 1.15
                                    // times, the item fading out goes to 0.75 times, and every
                                    // other item shrinks to 0.75 times and takes
                                    // nonHighlightedAlpha.
                                    if (info.highlightFadeInDataIndex >= 0)
                                    {
                                        if (info.highlightFadeInDataIndex / info.valueInterval == dataIndex)
                                        {
                                            fillColor = ColorUtility.TransitionAlpha(fillColor, info.highlightFadeInAlpha / 255f);
                                            radius = (float)(radius * (1 + (delta * 0.15f)));
                                        }
                                        else if (info.highlightFadeOutDataIndex != -1 && info.highlightFadeOutDataIndex / info.valueInterval == dataIndex)
                                        {
                                            fillColor = ColorUtility.TransitionAlpha(fillColor, info.highlightFadeOutAlpha / 255f);
                                            radius = (float)(radius * (1.15 - (delta * 0.4f)));
                                        }
                                        else if (info.highlightFadeInDataIndex / info.valueInterval != dataIndex)
                                        {
                                            fillColor = ColorUtility.TransitionAlpha(fillColor, info.nonHighlightedAlpha / 255f);
                                            radius = (float)(radius * (1 - (delta * 0.25f)));
                                        }
                                    }

                                    // Only the x offset is applied to the marker position; the
                                    // stroke width is 1.
                                    canvas.DrawCircle(ctx, info2.valueLocationX + x, info2.valueLocationY, radius, fillColor, stroke, 1);
                                    break;
                                }
                        }
                    }
                }
            }
        }
    }
}
