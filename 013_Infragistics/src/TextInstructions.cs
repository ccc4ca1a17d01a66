/*
 * Describes one piece of text and draws it. Draw measures the text, turns x, y and the alignments
 * into a top-left render point, and rotates the canvas about the text's centre when degrees is
 * non-zero. It then draws an optional background followed by the text, and the subclass fills that
 * background step with a padded, possibly rounded, rectangle.
 */
using System;
namespace Infragistics
{
    public class TextInstructions
    {

        public int textColor;

        public int strokeColor;

        public string font;

        public System.Object fontResourceStream;

        private RectRotationBounds _bounds;

        public float degrees;

        public float x;

        public float y;

        public float fontSize;

        /// <summary>
        /// renderX, renderY, textHeight and textBaseline are written by Draw and hold the last
        /// computed position and measurements.
        /// </summary>
        public float renderX;

        public float renderY;

        public float textHeight;

        /// <summary>
        /// Right edge used only by right horizontal alignment.
        /// </summary>
        public float maxX;

        public string text;

        public TextVerticalAlignment alignment;

        public TextHorizontalAlignment hAlignment;

        public float strokeWidth;

        public float textBaseline;

        public TextInstructions()
        {
            this._bounds = new RectRotationBounds();
            this.hAlignment = TextHorizontalAlignment.Center;
            this.strokeWidth = 0;
        }

        public void Draw(DrawingViewBase canvas, System.CanvasContext context)
        {
            // -1 means no size limit.
            this.Draw(canvas, context, -1, -1);
        }
        public void Draw(DrawingViewBase canvas, System.CanvasContext context, float restrictedWidth, float restrictedHeight)
        {
            var size = NativeUtility.Utility().MeasureTextIgnoreBaseline(this.text, this.font, this.fontSize);
            float width = size.Width;
            this.textHeight = size.Height;
            this.textBaseline = NativeUtility.Utility().GetTextBaseline(this.text,  this.font, this.fontSize);
            // Text larger than a given limit is not drawn at all, though textHeight and
            // textBaseline have already been updated.
            if (restrictedWidth != -1 && width > restrictedWidth)
            {
                return;
            }
            if (restrictedHeight != -1 && this.textHeight > restrictedHeight)
            {
                return;
            }
            // Right alignment ends at maxX, centre alignment centres on x (x 100 and width 40 give
            // 80), anything else starts at x; vertically, Top starts at y and other values centre
            // on it.
            this.renderX = this.hAlignment == TextHorizontalAlignment.Right ? this.maxX - width : this.hAlignment == TextHorizontalAlignment.Center ? this.x - width / 2 : this.x;
            this.renderY = this.alignment == TextVerticalAlignment.Top ? this.y : this.y - this.textHeight / 2;
            canvas.SaveCanvas(context);
            if (this.degrees != 0)
            {
                var radians = CPMathUtility.ConvertDegreesToRadians(this.degrees);
                ChartsUtility.CalculateBoundsOfRect(this._bounds, this.renderX, this.renderY, width, this.textHeight, radians);
                if (this.alignment == TextVerticalAlignment.Top)
                {
                    // Rotation can lift the box above its unrotated top, so top-aligned text moves
                    // down by the gap between renderY and the rotated bounds' top.
                    this.renderY = this.renderY + this.renderY - this._bounds.minY;
                }
                var centerX = this.renderX + width / 2;
                var centerY = this.renderY + this.textHeight / 2;
                // Translate, rotate and translate back turn the canvas about the text centre;
                // SaveCanvas and RestoreCanvas keep the rotation from reaching later drawing.
                canvas.TranslateCanvas(context, centerX, centerY);
                canvas.RotateCanvas(context, radians);
                canvas.TranslateCanvas(context,  - centerX,  - centerY);
            }
            // Drawn after the rotation, so a background turns with its text.
            this.RenderBackground(canvas, context);
            canvas.DrawText(context, this.text, this.renderX, this.renderY, this.textBaseline, this.textHeight, this.textColor, (int) this.strokeWidth, this.strokeColor, this.font, this.fontSize);
            canvas.RestoreCanvas(context);
        }

        protected virtual void RenderBackground(DrawingViewBase canvas, System.CanvasContext context)
        {
        }
    }


    public class TextInstructionsWithBackground : TextInstructions
    {

        public int backgroundColor;

        public float backgroundPaddingVertical;

        public float backgroundPaddingHorizontal;

        public float roundedCornerRadius;

        public TextInstructionsWithBackground() : base()
        {
            this.backgroundColor = 0;
            this.backgroundPaddingVertical = 3;
            this.backgroundPaddingHorizontal = 3;
            this.roundedCornerRadius = 3;
        }
        protected override void RenderBackground(DrawingViewBase canvas, System.CanvasContext context)
        {
            // A zero background colour means no background.
            if (this.backgroundColor != 0)
            {
                var size = NativeUtility.Utility().MeasureTextIgnoreBaseline(this.text, this.font, this.fontSize);
                if (this.roundedCornerRadius != 0)
                {
                    // The box is the text size plus padding on each side: 50 by 12 text with
                    // padding 3 gives a 56 by 18 box starting 3 left of and above the text.
                    canvas.DrawRoundedRect(context, (float) this.renderX - this.backgroundPaddingHorizontal, (float) this.renderY - this.backgroundPaddingVertical, size.Width +  2 * this.backgroundPaddingHorizontal, size.Height +  2 * this.backgroundPaddingVertical, this.roundedCornerRadius, this.backgroundColor, 0, 0);
                    return;
                }
                canvas.DrawRect(context, (float) this.renderX - this.backgroundPaddingHorizontal, (float) this.renderY - this.backgroundPaddingVertical, size.Width +  2 * this.backgroundPaddingHorizontal, size.Height +  2 * this.backgroundPaddingVertical, this.backgroundColor, 0, 0);
            }
        }
    }
}
