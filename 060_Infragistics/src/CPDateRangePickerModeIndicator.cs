/*
 * Draws the small marker under the selected mode selector: a triangle through the top-left corner,
 * the top-right corner and the bottom center of the given size, filled and stroked with the theme
 * accent color.
 */
namespace Infragistics
{
    //Class CPDateRangePickerModeIndicator

    public class CPDateRangePickerModeIndicator : DrawingViewBase
    {
        public const int DEFAULT_WIDTH_NORMALIZED = 12;
        public const int DEFAULT_HEIGHT_NORMALIZED = 7;

        public CPDateRangePickerModeIndicator(string contextid)
            : base(contextid)
        {
        }

        public override void Draw(CanvasContext canvas, double w, double h, object info)
        {
            float[] xs = new float[] { 0f, (float)w, (float)(w / 2.0) };
            float[] ys = new float[] { 0f, 0f, (float)h };

            int color = CurrentTheme.AccentColor.Color;
            DrawCustomShape(canvas, xs, ys, true, color, color, 1f);
        }
    }
}
