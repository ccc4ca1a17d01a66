/*
 * Draws straight axis lines on the edges of a series chart's axis-line frame, whose position and
 * size the four frame overrides read from the SeriesSnapshot. RenderLayer draws nothing when
 * axisLineThickness is zero or less. Otherwise it draws a line on each side the snapshot marks as
 * having an axis, all in the primary axis line colour.
 */
namespace Infragistics
{
    public class AxisLineLayer : CalculatedLayer
    {
        public override float frameX(SnapshotBase snapshot)
        {
            return (snapshot as Infragistics.SeriesSnapshot).axisLinesFrameX;
        }

        public override float frameY(SnapshotBase snapshot)
        {
            return (snapshot as Infragistics.SeriesSnapshot).axisLinesFrameY;
        }

        public override float frameWidth(SnapshotBase snapshot)
        {
            return (snapshot as Infragistics.SeriesSnapshot).axisLinesFrameWidth;
        }

        public override float frameHeight(SnapshotBase snapshot)
        {
            return (snapshot as Infragistics.SeriesSnapshot).axisLinesFrameHeight;
        }
        public override void RenderLayer(ChartCanvasView canvas, System.CanvasContext ctx, SnapshotBase snapshot, float x, float y, float w, float h)
        {
            var series = snapshot as Infragistics.SeriesSnapshot;
            if (series.axisLineThickness > 0)
            {
                var color = series.primaryAxisLineColor;
                var thickness = series.axisLineThickness;
                if (series.hasLeftAxis)
                {
                    canvas.DrawLine(ctx, x, y, x, y + h, color, thickness);
                }
                if (series.hasRightAxis)
                {
                    // The right line is moved in by the thickness to stay inside the frame: x 0,
                    // width 100 and thickness 2 give 98.
                    var rightX = x + w - series.axisLineThickness;
                    canvas.DrawLine(ctx, rightX, y, rightX, y + h, color, thickness);
                }
                if (series.hasTopAxis)
                {
                    canvas.DrawLine(ctx, x, y, x + w, y, color, thickness);
                }
                if (series.hasBottomAxis)
                {
                    // Moved up by the thickness for the same reason as the right line.
                    var bottomY = y + h - series.axisLineThickness;
                    canvas.DrawLine(ctx, x, bottomY, x + w, bottomY, color, thickness);
                }
            }
        }

        public AxisLineLayer() : base()
        {
        }
    }
    
}
