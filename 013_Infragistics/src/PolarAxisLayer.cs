/*
 * Draws polar axes. Grid circles are drawn at radius-axis steps and an outer circle at the full
 * radius. Spokes are drawn at angle-axis steps, and a free-standing radius axis line is drawn when
 * enabled. Clipping is off, and the layer's x, y, w and h are not used; all geometry comes from
 * the snapshot's center, radius and position methods.
 */
using System;

namespace Infragistics
{
    public class PolarAxisLayer : CalculatedLayer
    {
        public override bool shouldClip()
        {
            return false;
        }

        public override void RenderLayer(ChartCanvasView canvas, CanvasContext ctx, SnapshotBase snapshot, float x, float y, float w, float h)
        {
            PolarSeriesSnapshot info = (PolarSeriesSnapshot)snapshot;
            int primaryAxisColor = info.primaryAxisLineColor;
            float axisThickness = info.axisLineThickness;
            float centerX = info.centerX;
            float centerY = info.centerY;
            // Radius of the inner hole; grid circles smaller than it are not drawn.
            float innerRatioRadius = info.radius * info.innerExtent;
            if (info.majorAxisLineThickness > 0)
            {
                var maxRadiusAxisLabels = info.numberOfMaxRadiusAxisLabels;
                var radiusStepSize = info.radiusAxisStepSize;
                // The start value is the radius minimum truncated toward zero to a multiple of the
                // step; e.g. min 7 with step 5 gives 5. A negative start is clamped to 0 for a log
                // axis.
                double radiusValue = ((int)((double)info.radiusAxisMin / radiusStepSize)) * radiusStepSize;
                float radiusValueLogBase = -1;
                if (info.radiusAxisIsLogarithmic)
                {
                    radiusValueLogBase = info.radiusAxisLogBase;
                }

                float b = 0;
                if (radiusValue < 0 && radiusValueLogBase != -1)
                {
                    radiusValue = 0;
                }

                for (int i = 0; i <= maxRadiusAxisLabels; i++)
                {
                    // Log axis: start + base^i, e.g. 1, 10, 100 from a start of 0 with base 10.
                    // Linear axis: start + i·step.
                    if (radiusValueLogBase != -1)
                    {
                        b = (float)(radiusValue + Math.Pow(radiusValueLogBase, i));
                    }
                    else
                    {
                        b = (float)(radiusValue + i * radiusStepSize);
                    }
                    float radius = info.DistanceFromCenter(b);
                    // The first circle beyond the outer radius ends the loop.
                    if (radius > info.radius)
                    {
                        break;
                    }
                    if (radius >= innerRatioRadius && radius <= info.radius)
                    {
                        canvas.DrawCircle(ctx, centerX, centerY, radius, 0, info.majorAxisLineColor, info.majorAxisLineThickness);
                    }
                }
            }

            if (info.axisLineThickness > 0)
            {
                canvas.DrawCircle(ctx, centerX, centerY, info.radius, 0, primaryAxisColor, axisThickness);
                if (info.angleAxisLabelOrientation != Orientation.None)
                {
                    var step = info.angleAxisStepSize;
                    double angleMinimum = info.angleAxisMin;
                    double angleMaximum = info.angleAxisMax;
                    int numLabels = 0;
                    // Category mode draws one spoke per category step: e.g. indices 0–11 with
                    // interval 2 give 6 spokes, starting from startIndex.
                    if (info.mode == ChartAxisMode.NumericRadiusCategoryValue)
                    {
                        step = 1;
                        angleMinimum = info.startIndex;
                        angleMaximum = info.endIndex;
                        numLabels = (info.endIndex - info.startIndex + 1) / info.valueInterval;
                    }
                    else
                    {
                        // Numeric mode uses the span divided by the step, truncated; e.g. 0–360
                        // with step 45 gives 8 spokes, at 0 through 315.
                        numLabels = (int)((info.angleAxisMax - info.angleAxisMin) / step);
                    }

                    double angleValue  = ((int)(angleMinimum / step)) * step;
                    float angleValueLogBase = -1;
                    if (info.angleAxisIsLogarithmic)
                    {
                        angleValueLogBase = info.angleAxisLogBase;
                    }

                    float value = 0;
                    if (angleValue < 0 && angleValueLogBase != -1)
                    {
                        angleValue = 0;
                    }

                    for (int i = 0; i < numLabels; ++i)
                    {
                        if (angleValueLogBase != -1)
                        {
                            value = (float)(angleValue + Math.Pow(angleValueLogBase, i));
                        }
                        else
                        {
                            value = (float)(angleValue + i * step);
                        }
                        // Values past the angle maximum end the loop.
                        if (value > angleMaximum)
                        {
                            break;
                        }

                        // Each spoke runs from the position at the radius minimum to the position
                        // at the radius maximum, both at this angle value.
                        var start = info.CalculateXYPosition(info.radiusAxisMin, value);
                        var end = info.CalculateXYPosition(info.radiusAxisMax, value);
                        canvas.DrawLine(ctx, start.X, start.Y, end.X, end.Y, primaryAxisColor, axisThickness);
                    }
                }

                // This line is drawn only when axis lines are drawn at all. With Horizontal
                // orientation it runs down the frame height at x1; otherwise it runs across the
                // frame width at y1.
                if (info.resolvedFreeStandingRadiusAxisVisible)
                {
                    float x1 = info.radiusAxisFrameX;
                    float y1 = info.radiusAxisFrameY;
                    float x2 = info.freeStandingRadiusAxisOrientation == Orientation.Horizontal ? x1 : (x1 + info.radiusAxisFrameWidth);
                    float y2 = info.freeStandingRadiusAxisOrientation == Orientation.Horizontal ? (y1 + info.radiusAxisFrameHeight) : y1;

                    canvas.DrawLine(ctx, x1, y1, x2, y2, primaryAxisColor, axisThickness);
                }
            }
        }
    }
}
