/*
 * Draws polar scatter, scatter-line and bubble series. For each series, each item's first two
 * values are mapped through CalculateXYPosition to a point, and a circle marker is drawn there in
 * the series' first color. Scatter-line series join consecutive drawn points. Bubble series take
 * the marker radius from a third value, optionally rescaled.
 */
using System;

namespace Infragistics
{
    public class PolarScatterChartLayer : CalculatedLayer
    {
        private ItemLayoutInfo _info;
        public const float LINE_THICKNESS = 2;
        public const float MARKER_STROKE_THICKNESS = 0.3f;

        public PolarScatterChartLayer()
        {
            _info = new ItemLayoutInfo();
        }

        public override void RenderLayer(ChartCanvasView canvas, CanvasContext ctx, SnapshotBase snapshot, float x, float y, float w, float h)
        {
            PolarSeriesSnapshot info = (PolarSeriesSnapshot)snapshot;
            float markerRadius = info.markerRadius;
            for (int seriesIndex = 0; seriesIndex < info.seriesCount; seriesIndex++)
            {
                SeriesObject seriesInfo = (SeriesObject)info.seriesList[seriesIndex];
                CombinedDataItemType type = seriesInfo.type;
                // Only the first color of each series is used, for both lines and markers.
                int color = seriesInfo.colors[0];
                float lastX = 0;
                float lastY = 0;
                bool hasLast = false;
                for (int i = 0; i < info.itemCount; i++)
                {
                    float value = (float)info.ValueForItem(i, seriesIndex, 0);
                    float value2 = (float)info.ValueForItem(i, seriesIndex, 1);
                    // float.Equals treats NaN as equal to NaN, unlike ==, so items missing either
                    // value are skipped.
                    if (value.Equals((float)double.NaN) || value2.Equals((float)double.NaN))
                    {
                        continue;
                    }

                    float radius = markerRadius;
                    if (type == CombinedDataItemType.Bubble)
                    {
                        // A bubble whose size value is NaN is skipped entirely.
                        float value3 = (float)info.ValueForItem(i, seriesIndex, 2);
                        if (value3.Equals((float)double.NaN))
                        {
                            continue;
                        }
                        if (info.useRadiusScale)
                        {
                            // With the radius scale on, GetLinearSize maps the size using the
                            // marker radius value range and the bubble radius range. Otherwise the
                            // raw value is used as the radius.
                            value3 = (float)CPMathUtility.GetLinearSize(info.minMarkerRadiusValue, info.maxMarkerRadiusValue, info.minBubbleRadius, info.maxBubbleRadius, value3);
                        }
                        radius = value3;
                    }

                    NativePoint position = info.CalculateXYPosition(value, value2);
                    if (type == CombinedDataItemType.ScatterLine)
                    {
                        // Connecting lines start from the second drawn item; skipped items are not
                        // connected.
                        if (hasLast)
                        {
                            // The line is drawn before this item's marker, so the marker is
                            // painted over the line's end.
                            canvas.DrawLine(ctx, lastX, lastY, position.X, position.Y, color, 2);
                        }

                        lastX = position.X;
                        lastY = position.Y;
                        hasLast = true;

                    }

                    // Markers use the snapshot's stroke color with a fixed stroke width of 0.3.
                    canvas.DrawCircle(ctx, position.X, position.Y, radius, color, info.markerStrokeColor, PolarScatterChartLayer.MARKER_STROKE_THICKNESS);

                }
            }
        }
    }
}
