/*
 * Shows the snapshot's formatted value as one label centred in the area, and puts a small status
 * shape in the top-right corner chosen by the snapshot's shape. RenderLayer calls RenderGauge
 * first, which sets the shared instruction's font and colour and then sizes the label through
 * CalcFontSize. RenderLayer then derives one padding value from the smaller side and the minimum
 * font size, and uses it as both the icon size and its distance from the top and right edges.
 */
using System;

namespace Infragistics
{
    public class RPLabelGaugeLayer : CalculatedLayer
    {
        private TextInstructions _textInstructions;
        /// <summary>
        /// The size chosen for the value label in the latest render.
        /// </summary>
        private float _fontSize;

        public RPLabelGaugeLayer() { this._textInstructions = new TextInstructions(); }

        public override void RenderLayer(ChartCanvasView canvas, System.CanvasContext ctx, SnapshotBase info, float x, float y, float w, float h)
        {
            RPGaugeSnapshot snapshot = (RPGaugeSnapshot)info;
            // gwidth is the smaller side. RenderGauge gets the corner of a gwidth square centred
            // in the area but the full size for fitting. For example, w 300 and h 100 give the
            // corner (100, 0) and a label centre of (150, 50).
            float gwidth = (float)Math.Min(w, h);
            RenderGauge(canvas, ctx, w / 2 - gwidth / 2, h / 2 - gwidth / 2, w, h, snapshot);
            // Half the minimum font size in pixels or 5% of the smaller side, whichever is larger,
            // each truncated. For example, minimum 10 at density 2 and a side of 100 give max(10,
            // 5) = 10.
            float padding = (float)(Math.Max((int)((snapshot.minFontSize * NativeUtility.Utility().GetScreenDensity()) * 0.5), (int)(gwidth * 0.05)));
            float iconPadding = padding;
            // The circle fills a padding-sized square placed padding in from the top and right
            // edges. For example, padding 10 and w 300 give centre (285, 15) and radius 5.
            if (snapshot.shape == GaugeShape.Circle)
                canvas.DrawCircle(ctx, (w - (padding / 2 + iconPadding)), (0 + padding / 2 + iconPadding), padding / 2, snapshot.valueColor, 0, 0);
            else if (snapshot.shape == GaugeShape.ArrowUp || snapshot.shape == GaugeShape.ArrowDown || snapshot.shape == GaugeShape.ArrowLeft || snapshot.shape == GaugeShape.ArrowRight)
                DrawArrow(canvas, ctx, snapshot.shape, w, padding, iconPadding, snapshot.valueColor);
            else if (snapshot.shape == GaugeShape.Dash)
            {
                float[] rX = new float[4] { 0, 0, 0, 0 };
                float[] rY = new float[4] { 0, 0, 0, 0 };
                // The dash starts 2 × padding from the right edge and ends padding from it. Its
                // height is 30% of padding, truncated, so padding 10 gives a bar 10 by 3.
                float innerX = (w - (padding + iconPadding));
                float height = (int)(padding * 0.3);
                float innerY = height / 2 + iconPadding;
                rX[0] = innerX;                         //topLeft X
                rY[0] = innerY;                         //topLeft Y
                rX[1] = w - iconPadding;                //topRight X
                rY[1] = innerY;                         //topRight Y
                rX[2] = w - iconPadding;                //bottomRight X
                rY[2] = innerY + height;                //bottomRight Y
                rX[3] = innerX;                         //bottomLeft X
                rY[3] = innerY + height;                //bottomLeft Y
                canvas.DrawCustomShape(ctx, rX, rY, true, snapshot.valueColor, 0, 0);
            }
        }

        /// <summary>
        /// shapeSize is the icon size and padding its distance from the top and right edges. Up and
        /// down triangles are shapeSize wide and 75% tall. Left and right triangles are 75% wide
        /// and shapeSize tall. For example, size 10 and w 300 give an up arrow with its apex at
        /// (285, 10) and its base from 280 to 290 at y 17.
        /// </summary>
        void DrawArrow(ChartCanvasView canvas, System.CanvasContext ctx, GaugeShape shape, float vizWidth, float shapeSize, float padding, int fillColor)
        {
            float[] x = new float[3] { 0, 0, 0 };
            float[] y = new float[3] { 0, 0, 0 };
            float iconX, height;
            if (shape == GaugeShape.ArrowUp)
            {
                iconX = vizWidth - (shapeSize + padding);
                height = (int)(shapeSize * 0.75);
                x[0] = iconX + shapeSize / 2; y[0] = padding;
                x[1] = iconX; y[1] = padding + height;
                x[2] = vizWidth - padding; y[2] = padding + height;
            }
            else if (shape == GaugeShape.ArrowDown)
            {
                iconX = vizWidth - (shapeSize + padding);
                height = (int)(shapeSize * 0.75);
                x[0] = iconX; y[0] = padding;
                x[1] = vizWidth - padding; y[1] = padding;
                x[2] = iconX + shapeSize / 2; y[2] = padding + height;
            }
            else if (shape == GaugeShape.ArrowLeft)
            {
                iconX = vizWidth - ((int)(shapeSize * 0.75) + padding);
                x[0] = iconX; y[0] = padding + shapeSize / 2;
                x[1] = vizWidth - padding; y[1] = padding;
                x[2] = vizWidth - padding; y[2] = padding + shapeSize;
            }
            else if (shape == GaugeShape.ArrowRight)
            {
                iconX = vizWidth - ((int)(shapeSize * 0.75) + padding);
                x[0] = iconX; y[0] = padding;
                x[1] = iconX; y[1] = padding + shapeSize;
                x[2] = vizWidth - padding; y[2] = padding + shapeSize / 2;
            }
            canvas.DrawCustomShape(ctx, x, y, true, fillColor, 0, 0);
        }

        /// <summary>
        /// Finds the appopriate fontsize
        /// </summary>
        private float CalcFontSize(string text, float w, float h, float fontSizePercent)
        {
            NativeSize mTextSize = NativeUtility.Utility().MeasureText(text, this._textInstructions.font, 1 * (NativeUtility.Utility().GetScreenDensity()));
            float suitableFontSize = (int)Math.Floor(w / mTextSize.Width);
            float heightFontSize = h == -1 ? suitableFontSize : (int)Math.Floor(h / mTextSize.Height);
            float fontSize = Math.Min(suitableFontSize, heightFontSize) * NativeUtility.Utility().GetScreenDensity();

            if (fontSizePercent != 0)
                fontSize = (Math.Min(w, h)) * fontSizePercent;

            for (; fontSize > 0; fontSize--)
            {
                mTextSize = NativeUtility.Utility().MeasureText(text, this._textInstructions.font, fontSize);
                if (mTextSize.Width <= w && mTextSize.Height <= h)
                    break;
            }
            return fontSize;
        }

        /// <summary>
        /// Centres the label in the box, with vertical centre alignment.
        /// </summary>
        private void DrawText(ChartCanvasView canvas, System.CanvasContext ctx, string text, float x, float y, float w, float h, float fontSize)
        {
            this._textInstructions.text = text;
            this._textInstructions.fontSize = fontSize;
            this._textInstructions.x = (int)(x + w / 2);
            this._textInstructions.y = (int)(y + h / 2);
            this._textInstructions.alignment = TextVerticalAlignment.Center;
            this._textInstructions.Draw(canvas, ctx);
        }

        private void RenderGauge(ChartCanvasView canvas, System.CanvasContext ctx, float x, float y, float w, float h, RPGaugeSnapshot snapshot)
        {
            // These are set first because CalcFontSize measures with the shared instruction's
            // font.
            this._textInstructions.textColor = snapshot.textColor;
            this._textInstructions.font = snapshot.fontName;

            float minVizSize = Math.Min(w, h);
            string gwidthText = ChartsUtility.LabelForValue(snapshot.value, snapshot.valueFormatMKFormatting, snapshot.valueFormatNegativeMode, snapshot.valueFormatType, snapshot.valueFormatFractionDigits,
                snapshot.valueFormattingShowGroupingSeparator, snapshot.valueFormatCurrencySymbol, snapshot.valueFormatLocale);
            // The fitted size is capped at the snapshot's maximum times density. A result of zero
            // or less skips drawing.
            this._fontSize = Math.Min(this.CalcFontSize(gwidthText, w, h, snapshot.fontSizePercent), snapshot.maxFontSize * NativeUtility.Utility().GetScreenDensity());
            if (this._fontSize > 0)
                this.DrawText(canvas, ctx, gwidthText, x, y, minVizSize, minVizSize, this._fontSize);
        }
    }
}
