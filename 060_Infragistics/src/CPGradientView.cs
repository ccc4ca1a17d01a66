/*
 * Fills its whole bounds with the linear gradient in Gradient, and draws nothing of its own while
 * that field is null.
 */
namespace Infragistics
{
    public class CPGradientView : DrawingViewBase
    {
        public CPLinearGradientBrush Gradient;

        public CPGradientView(string contetId)
            : base(contetId)
        {

        }

        public override void Draw(CanvasContext canvas, double w, double h, object info)
        {
            base.Draw(canvas, w, h, info);

            if (Gradient != null)
            {
                float fullWidth = (float)w;
                float fullHeight = (float)h;
                // The path is the full rectangle from 0,0 to w,h, and the canvas state is saved
                // before the fill and restored after it.
                SaveCanvas(canvas);
                ResetPath(canvas);
                MoveTo(canvas, 0, 0);
                LineTo(canvas, 0, fullHeight);
                LineTo(canvas, fullWidth, fullHeight);
                LineTo(canvas, fullWidth, 0);
                ClosePath(canvas);
                FillGradientShape(canvas, Gradient, fullWidth, fullHeight);
                RestoreCanvas(canvas);
            }
        }
    }


}
