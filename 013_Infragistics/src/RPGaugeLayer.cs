/*
 * Draws a half-circle gauge with a background arc, a value arc with a short marker at its end, the
 * formatted value inside the arc, and min and max labels under the two ends. RenderLayer fits a
 * square into the given area and keeps the original height. RenderGauge places the arcs, and
 * builds text boxes from points on the slice rings. CalcFontSize and DrawText then size and centre
 * each label through one shared TextInstructions instance, whose font and colour RenderGauge sets
 * before any label is measured.
 */
using System;

namespace Infragistics
{
    /// <summary>
    /// Radial Gauis layer. Drawing values in a radial axis way
    /// </summary>
    public class RPGaugeLayer : CalculatedLayer
    {
        /// <summary>
        /// One instruction object is shared by every label. Font and colour are set once per
        /// render, and CalcFontSize measures with this font, so they must be set before any sizing
        /// call.
        /// </summary>
        private TextInstructions _textInstructions;
        /// <summary>
        /// The height passed to RenderLayer, kept so the min and max labels can use the space below
        /// the arc.
        /// </summary>
        private float _actualHeight;

        /// <summary>
        /// Ctor
        /// </summary>
        public RPGaugeLayer() { this._textInstructions = new TextInstructions(); }

        /// <summary>
        /// Render layer
        /// </summary>
        public override void RenderLayer(ChartCanvasView canvas, System.CanvasContext ctx, SnapshotBase info, float x, float y, float w, float h)
        {
            RPGaugeSnapshot snapshot = (RPGaugeSnapshot)info;
            // The gauge is drawn in a square whose side is at most 1.4 times the height, centred
            // in the area. For example, with w 300 and h 100 the side is 140, the square starts 80
            // to the right and 20 above y, and RenderGauge later moves the arc centre down by a
            // quarter of the side.
            float actualWidth = Math.Min(w, h * 1.4f);
            this._actualHeight = h;
            RenderGauge(canvas, ctx, x + (w - actualWidth) / 2, y + (h - actualWidth) / 2, actualWidth, actualWidth, snapshot);
        }

        /// <summary>
        /// Finds the appropriate fontsize
        /// </summary>
        private float CalcFontSize(string text, float w, float h)
        {
            // The text is measured at size 1 times the density, and the number of such units that
            // fit the box gives a first estimate. For example, a 20 by 5 measure in a 100 by 30
            // box gives min(5, 6) = 5, times density. A height of -1 means the height is not
            // limited.
            NativeSize mTextSize = NativeUtility.Utility().MeasureText(text, this._textInstructions.font, 1 * (NativeUtility.Utility().GetScreenDensity()));
            float suitableFontSize = (int)Math.Floor(w / mTextSize.Width);
            float heightFontSize = h == -1 ? suitableFontSize : (int)Math.Floor(h / mTextSize.Height);
            float fontSize = Math.Min(suitableFontSize, heightFontSize) * NativeUtility.Utility().GetScreenDensity();
            // The size steps down by one until the measured text fits. If nothing fits, the loop
            // ends at zero or below, which callers treat as "do not draw".
            for (; fontSize > 0; fontSize--)
            {
                mTextSize = NativeUtility.Utility().MeasureText(text, this._textInstructions.font, fontSize);
                if (mTextSize.Width <= w && (h == -1 || mTextSize.Height <= h))
                    break;
            }
            return fontSize;
        }

        /// <summary>
        /// The label is anchored at the centre of the box, with vertical centre alignment.
        /// Horizontal alignment is left as the shared instruction already holds it.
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
            // The value's position in the range maps onto the top half-circle, from 180 to 360
            // degrees. For example, min 0, max 100 and value 25 give val 0.25, valAngle 45 and
            // valEndAngle 225.
            float val = (float)((snapshot.value - snapshot.min) / (snapshot.max - snapshot.min));
            float valAngle = 180 * val;
            float valEndAngle = 180 + valAngle;
            float radialY = y + h / 4;

            //value rendering
            canvas.DrawSlice(ctx, x, radialY, w, h, 180, 360, 0.75f, 0.9f, snapshot.nonValueColor);
            // Out-of-range values leave only the grey background arc, with no value arc and no
            // marker.
            if (snapshot.value >= snapshot.min && snapshot.value <= snapshot.max)
            {
                canvas.DrawSlice(ctx, x, radialY, w, h, 180, valEndAngle, 0.75f, 0.9f, snapshot.valueColor);
                // A 2-degree sliver on the inner 0.6 to 0.7 ring marks the value's end angle below
                // the main 0.75 to 0.9 band.
                canvas.DrawSlice(ctx, x, radialY, w, h, valEndAngle - 1f, valEndAngle + 1f, 0.6f, 0.7f, snapshot.valueColor);
            }

            //text (value) rendering
            float v2 = (int)ChartsUtility.SliceOuterEndPointY(315, 315, x, radialY, w, h, 0.6f, 0.6f);
            // v2 is the Y of the 315-degree point on the 0.6 ring, and v3 is the Y of the arc's
            // baseline at 360 degrees on the 0.9 ring. v4 and v5, the X of the 225 and 315 degree
            // points on the 0.6 ring, complete the box that holds the value label inside the arc.
            float v3 = (int)ChartsUtility.SliceOuterEndPointY(180, 360, x, radialY, w, h, 0.9f, 0.9f);
            float v4 = (int)ChartsUtility.SliceOuterStartPointX(225, 315, x, radialY, w, h, 0.6f, 0.6f);
            float v5 = (int)ChartsUtility.SliceOuterEndPointX(225, 315, x, radialY, w, h, 0.6f, 0.6f);
            float valBoundsW = v5 - v4;
            float valBoundsH = v3 - v2;

            this._textInstructions.textColor = snapshot.textColor;
            this._textInstructions.font = snapshot.fontName;
            string valText = ChartsUtility.LabelForValue(snapshot.value, snapshot.valueFormatMKFormatting, snapshot.valueFormatNegativeMode, snapshot.valueFormatType, snapshot.valueFormatFractionDigits,
                snapshot.valueFormattingShowGroupingSeparator, snapshot.valueFormatCurrencySymbol, snapshot.valueFormatLocale);
            float valFontSize = CalcFontSize(valText, valBoundsW, valBoundsH);
            // A non-positive size means the value text fits nowhere in the box, so it is skipped.
            if (valFontSize > 0)
                DrawText(canvas, ctx, valText, v4, v2, valBoundsW, valBoundsH, valFontSize);

            // The min label box spans horizontally between the 180-degree start points on the
            // outer (0.75/1) and inner (0.6/0.65) rings, so the label sits under the left end of
            // the arc.
            v4 = (int)ChartsUtility.SliceOuterStartPointX(180, 360, x, radialY, w, h, 0.75f, 1f);
            v5 = (int)ChartsUtility.SliceOuterStartPointX(180, 360, x, radialY, w, h, 0.6f, 0.65f);
            valBoundsW = v5 - v4;
            float padding = 2 * (NativeUtility.Utility().GetScreenDensity());
            // The vertical room runs from the arc baseline down to the stored original height,
            // less 2 pixels times density.
            valBoundsH = this._actualHeight - v3 - padding;
            string minValText = ChartsUtility.LabelForValue(snapshot.min, snapshot.valueFormatMKFormatting, snapshot.valueFormatNegativeMode, snapshot.valueFormatType, snapshot.valueFormatFractionDigits,
                snapshot.valueFormattingShowGroupingSeparator, snapshot.valueFormatCurrencySymbol, snapshot.valueFormatLocale);
            string maxValText = ChartsUtility.LabelForValue(snapshot.max, snapshot.valueFormatMKFormatting, snapshot.valueFormatNegativeMode, snapshot.valueFormatType, snapshot.valueFormatFractionDigits,
                snapshot.valueFormattingShowGroupingSeparator, snapshot.valueFormatCurrencySymbol, snapshot.valueFormatLocale);
            float minValFontSize = CalcFontSize(minValText, valBoundsW, valBoundsH);
            float maxValFontSize = CalcFontSize(maxValText, valBoundsW, valBoundsH);
            float generalValFontSize = Math.Min(minValFontSize, maxValFontSize);
            // Both end labels share one size. It is the smaller of their fitted sizes, capped at
            // 60% of the value label's size so they never outgrow it.
            generalValFontSize = Math.Min((valFontSize * 0.6f), generalValFontSize);
            // The end labels are dropped entirely when the shared size falls below the snapshot's
            // minimum.
            if (generalValFontSize >= snapshot.minFontSize)
            {
                // The box height is limited to 1.5 times the font size, so the vertically centred
                // label stays close under the arc.
                valBoundsH = Math.Min(valBoundsH, generalValFontSize * 1.5f);
                DrawText(canvas, ctx, minValText, v4 + (v5 - v4) / 2 - valBoundsW / 2, v3, valBoundsW, valBoundsH, generalValFontSize);
                // The max label uses the same width, centred between the 360-degree end points of
                // the inner and outer rings.
                v4 = (int)ChartsUtility.SliceOuterEndPointX(180, 360, x, radialY, w, h, 0.6f, 0.65f);
                v5 = (int)ChartsUtility.SliceOuterEndPointX(180, 360, x, radialY, w, h, 0.6f, 1f);
                DrawText(canvas, ctx, maxValText, v4 + (v5 - v4) / 2 - valBoundsW / 2, v3, valBoundsW, valBoundsH, generalValFontSize);
            }
        }
    }
}
