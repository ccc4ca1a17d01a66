using System;

namespace Infragistics
{
    /// <summary>
    /// Draws a horizontal bullet bar: full-range background, value fill, two band markers, an
    /// optional target marker and the value label.
    /// </summary>
    internal class RPBulletGaugeLayer : CalculatedLayer
    {
        private TextInstructions _textInstructions;
        public RPBulletGaugeLayer() { this._textInstructions = new TextInstructions(); }

        public override void RenderLayer(ChartCanvasView canvas, System.CanvasContext ctx, SnapshotBase info, float x, float y, float w, float h)
        {
            RPGaugeSnapshot snapshot = (RPGaugeSnapshot)info;
            // Padding is 10% of the bar height; for h = 30 it is 3 pixels, and it insets both the
            // target marker and the label.
            int padding = (int)(h * 0.1);

            //full range rendering
            canvas.DrawRect(ctx, x, y, w, h, snapshot.nonValueColor, -1, 0);

            //value rendering
            int valueXPoint = snapshot.GetValueX();
            // The value fill starts at x and spans GetValueX() pixels, so that result is a width
            // measured from the bar's left edge, not an absolute X.
            canvas.DrawRect(ctx, x, y, valueXPoint, h, snapshot.valueColor, -1, 0);

            //first band rendering
            double val = (snapshot.firstBandValue - snapshot.min) / (snapshot.max - snapshot.min);
            int point = (int)(x + w * val);
            // Centres the band on its point: with bandWidth 4 the rectangle starts 2 pixels left
            // of it. The point is offset by x so it lines up with the bar.
            canvas.DrawRect(ctx, point - snapshot.bandWidth / 2, y, snapshot.bandWidth, h, snapshot.bandColor, -1, 0);

            //second band rendering
            double val2 = (snapshot.secondBandValue - snapshot.min) / (snapshot.max - snapshot.min);
            point = (int)(x + w * val2);
            canvas.DrawRect(ctx, point - snapshot.bandWidth / 2, y, snapshot.bandWidth, h, snapshot.bandColor, -1, 0);

            //target indicator symbol rendering
            if (snapshot.targetValue != -1)
            {
                double val3 = (snapshot.targetValue - snapshot.min) / (snapshot.max - snapshot.min);
                point = (int)(x + w * val3);
                // The marker is twice the band width, centred on the target point, and starts
                // padding pixels below the top.
                DrawTargetIndicator(canvas, ctx, point - snapshot.bandWidth, y + padding, snapshot.bandWidth * 2, h - padding, snapshot.bandColor);
            }

            //text rendering
            this._textInstructions.fontSize = Math.Max((int)(h * 0.45), 8);
            this._textInstructions.textColor = snapshot.bandColor;
            this._textInstructions.font = snapshot.fontName;
            this._textInstructions.text = ChartsUtility.LabelForValue(snapshot.value, snapshot.valueFormatMKFormatting, snapshot.valueFormatNegativeMode, snapshot.valueFormatType, snapshot.valueFormatFractionDigits,
                snapshot.valueFormattingShowGroupingSeparator, snapshot.valueFormatCurrencySymbol, snapshot.valueFormatLocale);
            this._textInstructions.alignment = TextVerticalAlignment.Center;
            this._textInstructions.hAlignment = TextHorizontalAlignment.Left;
            this._textInstructions.y = (int)(y + h / 2);
            NativeSize mTextSize = NativeUtility.Utility().MeasureText(this._textInstructions.text, this._textInstructions.font, this._textInstructions.fontSize);
            // If the label plus padding is wider than the value fill, it is placed to the right of
            // the fill in the value colour. Otherwise it sits inside the fill's right end on a
            // translucent backing rectangle.
            if (mTextSize.Width + padding > valueXPoint)
            {
                this._textInstructions.x = x + (valueXPoint + padding);
                this._textInstructions.textColor = snapshot.valueColor;
            }
            else
            {
                this._textInstructions.x = x + (valueXPoint - mTextSize.Width - padding);
                // Alpha 150 of 255 lets the fill show through behind the label.
                canvas.DrawRect(ctx, this._textInstructions.x, y, mTextSize.Width, h, ColorUtility.ApplyAlphaToColor(150, snapshot.valueColor), -1, 0);

            }

            this._textInstructions.Draw(canvas, ctx);
        }

        /// <summary>
        /// Draws a five-point pennant: flat top, two sides down to 75% of h, and a tip at h halfway
        /// across. The bottom Y values are measured from y, so they are offset like the top edge.
        /// </summary>
        private void DrawTargetIndicator(ChartCanvasView canvas, System.CanvasContext ctx, float x, float y, float w, float h, int color)
        {
            float[] rX = new float[5] { 0, 0, 0, 0, 0 };
            float[] rY = new float[5] { 0, 0, 0, 0, 0 };
            float pointH = (int)(h * 0.75);
            float indentH = (int)(w * 0.5);
            rX[0] = x;                      //topLeft X
            rY[0] = y;                      //topLeft Y
            rX[1] = x;                      //bottomLeft X
            rY[1] = y + pointH;             //bottomLeft Y
            rX[2] = x + indentH;            //indent X
            rY[2] = y + h;                  //indent Y
            rX[3] = x + w;                  //bottomRight X
            rY[3] = y + pointH;             //bottomRight Y
            rX[4] = x + w;                  //topRight X
            rY[4] = y;                      //topRight Y
            canvas.DrawCustomShape(ctx, rX, rY, true, color, -1, 0);
        }
    }
}
