/*
 * Draws pie slice labels in the style chosen by resolvedLabelLocation; NoLabels draws nothing.
 * Slices whose label is hidden are skipped. Each remaining label's font color goes through
 * highlight resolution by slice index, and the text is measured once. The text is then either
 * curved along the slice arc, set at the slice's outer mid angle with a leader line, or placed at
 * a precomputed position with one or two leader lines.
 */
using System;

namespace Infragistics
{
    public class PieChartLabelLayer : CalculatedLayer
    {
        public override void RenderLayer(ChartCanvasView canvas, CanvasContext ctx, SnapshotBase snapshot, float x, float y, float w, float h)
        {
            PieChartSnapshot info = (PieChartSnapshot)snapshot;
            if (info.resolvedLabelLocation == PieChartLabelLocation.NoLabels)
            {
                return;
            }

            int count = info.visibleSliceCount;
            string fontName = info.fontName;
            float fontSize = info.fontSizeToUse;
            float innerExtent = info.innerExtent;
            float extent = info.actualRadiusFactor;
            float centerX = info.centerX;
            float centerY = info.centerY;
            for (int i = 0; i < count; i++)
            {
                PieChartSlice slice = (PieChartSlice)info.ResolveVisibleSliceAtIndex(i);
                if (!slice.isLabelVisible)
                {
                    continue;
                }

                int fontColor = info.ResolveHighlightColor(info.fontColor, slice.index);
                float startAngle = slice.startAngle;
                float endAngle = slice.endAngle;
                string label = slice.label;
                // The measured size is used by the OutsideCenter leader length and by the corner
                // and column placement.
                NativeSize measureSize = NativeUtility.Utility().MeasureText(label, fontName, fontSize);
                switch (info.resolvedLabelLocation)
                {
                    case PieChartLabelLocation.Inside:
                    case PieChartLabelLocation.InsideEdge:
                    case PieChartLabelLocation.OutsideEdge:
                    {
                        // The three inside and edge styles share this path. The angle from the
                        // center to the slice's outer midpoint sets where the curved text is
                        // centered, at the slice's labelExtent. The angle is passed as 360 minus
                        // it, in radians.
                        NativePoint sliceMid = ChartsUtility.SliceOuterMidPoint(startAngle, endAngle, x, y, w, h, innerExtent, extent);
                        float midAngle = ChartsUtility.GetAngleFromCenter(centerX, centerY, sliceMid.X, sliceMid.Y);

                        canvas.DrawCenteredArcText(ctx, centerX, centerY, slice.label, slice.labelExtent, CPMathUtility.ConvertDegreesToRadians(360 - midAngle), fontColor, fontName, fontSize, slice.isClockwise);
                        break;
                    }
                    case PieChartLabelLocation.OutsideCenter:
                    {
                        // OutsideCenter places the text at the slice's outer mid angle, then draws
                        // a leader line from the outer midpoint to a point pulled inward by the
                        // label's size.
                        canvas.DrawCenteredCharacter(ctx, centerX, centerY, label, slice.labelExtent, CPMathUtility.ConvertDegreesToRadians(360 - slice.outerMidAngle), fontColor, fontName, fontSize, 0);
                        double midAngle = ((slice.startAngle + slice.endAngle) / 2) * (Math.PI/180.0);
                        // The label box is projected onto the slice direction: at 0° this gives
                        // its width, at 90° its height. Dividing by availableSize turns it into
                        // the same units as the label radius.
                        double xOffset = Math.Abs(Math.Cos(midAngle) * measureSize.Width) + Math.Abs(Math.Sin(midAngle) * measureSize.Height);
                        float labelRadius = slice.outerMidLabelRadius - (float)xOffset/info.availableSize;
                        NativePoint labelPoint = ChartsUtility.SliceOuterMidPoint(startAngle, endAngle, x, y, w, h, innerExtent, labelRadius);
                        canvas.DrawLine(ctx, slice.outerMidPointX, slice.outerMidPointY, labelPoint.X, labelPoint.Y, fontColor, 1);
                        break;
                    }
                    case PieChartLabelLocation.OutsideCorner:
                    {
                        // The text is centered on the precomputed label position by subtracting
                        // half its measured size; the measured height is passed as the last
                        // argument.
                        canvas.DrawText(ctx, slice.labelPositionX - measureSize.Width/2, slice.labelPositionY - measureSize.Height/2, 0, label, fontColor, fontSize, fontName, measureSize.Height);
                        // One leader line runs from the slice's outer midpoint to the point at
                        // outerMidLabelRadius along the slice.
                        NativePoint outerMidPoint = ChartsUtility.SliceOuterMidPoint(startAngle, endAngle, x, y, w, h, innerExtent, slice.outerMidLabelRadius);
                        canvas.DrawLine(ctx, slice.outerMidPointX, slice.outerMidPointY, outerMidPoint.X, outerMidPoint.Y, fontColor, 1);
                        break;
                    }
                    case PieChartLabelLocation.OutsideColumn:
                    {
                        canvas.DrawText(ctx, slice.labelPositionX - measureSize.Width/2, slice.labelPositionY - measureSize.Height/2, 0, label, fontColor, fontSize, fontName, measureSize.Height);
                        // The leader has two segments: label terminus to branch point, then branch
                        // point to the slice's outer midpoint.
                        canvas.DrawLine(ctx, slice.labelTerminusPointX, slice.labelTerminusPointY, slice.outerMidPointBranchX, slice.outerMidPointBranchY, fontColor, 1);
                        canvas.DrawLine(ctx, slice.outerMidPointBranchX, slice.outerMidPointBranchY, slice.outerMidPointX, slice.outerMidPointY, fontColor, 1);
                        break;
                    }
                }
            }
        }
    }
}
