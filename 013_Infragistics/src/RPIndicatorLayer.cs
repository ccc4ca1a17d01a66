/*
 * Lays out a KPI tile: the formatted value, a variation text with an optional status shape, and an
 * optional notice line. When the value is NaN, it shows a no-data message instead. RenderIndicator
 * measures every piece, fills four reusable instruction objects, and records in four flags which
 * of them were prepared. RenderInstructions then moves each prepared piece down by half the unused
 * height and draws it. A value font of at least 24 density-scaled pixels gives a stacked layout. A
 * smaller positive size gives a compact layout where the variation follows the value on the same
 * row and wraps below when it overflows.
 */
using System;

namespace Infragistics
{
    /// <summary>
    /// KPI layer class
    /// </summary>
    public class RPIndicatorLayer : CalculatedLayer
    {
        /// <summary>
        /// Flags written by RenderIndicator and read by RenderInstructions. They are cleared at the
        /// start of every render, so an instruction left over from an earlier frame is not drawn
        /// again.
        /// </summary>
        private bool _hasValue;
        private bool _hasVariation;
        private bool _hasNoticeLine;
        private bool _hasShape;

        /// <summary>
        /// Instruction objects kept for the layer's lifetime. Each render overwrites the position
        /// and style fields before drawing, so the shift applied in RenderInstructions does not add
        /// up across frames.
        /// </summary>
        TextInstructions _textInstructionValue;
        TextInstructions _textInstructionVariation;
        TextInstructions _textInstructionNoticeLine;
        RPIndicatorShapeInstruction _shapeInstruction;

        public RPIndicatorLayer()
        {
            this._textInstructionValue = new TextInstructions();
            this._textInstructionVariation = new TextInstructions();
            this._textInstructionNoticeLine = new TextInstructions();
            this._shapeInstruction = new RPIndicatorShapeInstruction();
        }

        public override void RenderLayer(ChartCanvasView canvas, System.CanvasContext ctx, SnapshotBase info, float x, float y, float w, float h)
        {
            RPIndicatorSnapshot snapshot = (RPIndicatorSnapshot)info;
            RenderIndicator(canvas, ctx, x, y, w, h, snapshot);
        }

        /// <summary>
        /// A first estimate comes from measuring at size 1 times density and counting how many such
        /// units fit the width and height. The size then steps down by one until the text fits
        /// both. A result of zero or less means it does not fit.
        /// </summary>
        private float CalcFontSize(string font, string text, float w, float h)
        {
            NativeSize mTextSize = NativeUtility.Utility().MeasureText(text, font, 1 * (NativeUtility.Utility().GetScreenDensity()));
            float suitableFontSize = (int)Math.Floor(w / mTextSize.Width);
            float heightFontSize = h == -1 ? suitableFontSize : (int)Math.Floor(h / mTextSize.Height);
            float fontSize = Math.Min(suitableFontSize, heightFontSize) * (NativeUtility.Utility().GetScreenDensity());
            for (; fontSize > 0; fontSize--)
            {
                mTextSize = NativeUtility.Utility().MeasureText(text, font, fontSize);
                if (mTextSize.Width <= w && mTextSize.Height <= h)
                    break;
            }
            return fontSize;
        }

        /// <summary>
        /// Anchors the text at its top-left corner, so the y set here is the top of its row and can
        /// later be shifted by a gap.
        /// </summary>
        private void PrepareDrawText(TextInstructions instruction, string text, float x, float y, float w, float h, float fontSize, int color, string font)
        {
            instruction.text = text;
            instruction.fontSize = fontSize;
            instruction.textColor = color;
            instruction.font = font;
            instruction.x = x;
            instruction.y = y;
            instruction.alignment = TextVerticalAlignment.Top;
            instruction.hAlignment = TextHorizontalAlignment.Left;
        }

        /// <summary>
        /// x and y are the top-left corner of the square, shapeSize on each side, that
        /// RPIndicatorShapeInstruction.Draw fills.
        /// </summary>
        private void PrepareDrawShape(RPIndicatorShapeInstruction instruction, GaugeShape shape, float x, float y, float shapeSize, int fillColor)
        {
            instruction.shape = shape;
            instruction.x = x;
            instruction.y = y;
            instruction.shapeSize = shapeSize;
            instruction.fillColor = fillColor;
        }

        /// <summary>
        /// Builds the strings, then picks a layout from the value's fitted size: a stacked layout
        /// from 24 density-scaled pixels up, or a compact row for smaller positive sizes. Rows are
        /// placed top to bottom by advancing _curPointerY. A NaN value draws only the no-data text.
        /// </summary>
        private void RenderIndicator(ChartCanvasView canvas, System.CanvasContext ctx, float x, float y, float w, float h, RPIndicatorSnapshot snapshot)
        {
            this._hasValue = false;
            this._hasShape = false;
            this._hasVariation = false;
            this._hasNoticeLine = false;
            string font = snapshot.fontName;
            float ctxDensity = NativeUtility.Utility().GetScreenDensity();
            // Starts as the snapshot's minimum in pixels. Once a notice line is fitted, it becomes
            // the notice size, which then caps the no-data text.
            float minFontSize = snapshot.minFontSize * ctxDensity;
            // The top of the next row. Each laid-out row moves it down by its measured height.
            float _curPointerY = y;

            // Value
            string valStr = Double.IsNaN(snapshot.value) ? "NaN" : ChartsUtility.LabelForValue(snapshot.value, snapshot.valueFormatMKFormatting, snapshot.valueFormatNegativeMode, snapshot.valueFormatType, snapshot.valueFormatFractionDigits,
                snapshot.valueFormattingShowGroupingSeparator, snapshot.valueFormatCurrencySymbol, snapshot.valueFormatLocale);

            // Variation
            string variationStr = Double.IsNaN(snapshot.variation) ? "N/A" :
                FormatVariationValue(snapshot.variation, snapshot.value - snapshot.prevValue, snapshot.differenceMode, snapshot.valueFormatMKFormatting, snapshot.valueFormattingShowGroupingSeparator);

            // Notice Line
            string noticeStr = snapshot.noticeTextFirstLine;
            // The two notice lines are joined with " / " only when both exist. A null first line
            // means no notice is drawn, even if a second line exists.
            if (noticeStr != null && snapshot.noticeTextSecondLine != null)
                noticeStr = noticeStr + " / " + snapshot.noticeTextSecondLine;

            // The value may take up to half the height, and its size is then capped by the
            // snapshot's maximum.
            float valHeight = (float)(h * 0.5);
            float maxFontSize = snapshot.maxFontSize * ctxDensity;
            float valFontSize = Math.Min(CalcFontSize(font, valStr, w, valHeight), maxFontSize);
            if (valFontSize >= 24 * ctxDensity)
            {
                float valX, valY, valWidth, valHeight2, varX, varY, varWidth, varHeight2, shapeX = 0f, shapeY, noticeX, noticeY, noticeWidth, noticeHeight;

                //calculate value 
                NativeSize mTextSize = NativeUtility.Utility().MeasureText(valStr, font, valFontSize);
                valHeight2 = mTextSize.Height;
                // Centres the text within the span from 0 to x + w. For example, with x 0, w 200
                // and a width of 80, valX is 60.
                valX = (x + w - mTextSize.Width) / 2;
                valY = (float)_curPointerY;
                _curPointerY += valHeight2;

                //calculate variation 
                float varHeight = (float)((h - _curPointerY) * 0.6);
                // The variation font is limited to half the value font, and at 316 to 40 pixels
                // times density.
                float varMaxFontSize = (valFontSize * 0.5f);
                float varFontSize = Math.Min(CalcFontSize(font, variationStr, w, varHeight), varMaxFontSize);
                varFontSize = Math.Min(varFontSize, 40 * ctxDensity);
                if (varFontSize > 0)
                {
                    NativeSize mVTextSize = NativeUtility.Utility().MeasureText(variationStr, font, varFontSize);
                    varWidth = mVTextSize.Width;
                    varHeight2 = mVTextSize.Height;
                    varX = (x + w - varWidth) / 2;
                    varY = (float)_curPointerY;

                    // The shape's side is half the variation height, but at least 8 pixels times
                    // density. For example, a height of 30 at density 2 gives max(15, 16) = 16.
                    float shapePadding = (float)Math.Max(varHeight2 * 0.5, 8 * ctxDensity);
                    // 30% of the variation height. The shape sits a third of this to the right of
                    // the text and this far below the row top. For example, a height of 30 gives a
                    // 3 pixel gap and a 9 pixel drop.
                    double maxVariationShapeOffset = (varHeight2 * 0.3);
                    shapeX = x + varWidth + (float)(maxVariationShapeOffset / 3);
                    shapeY = (float)(_curPointerY + maxVariationShapeOffset);

                    // A Dash shape gets no icon in this layer, because _hasShape stays false.
                    if (snapshot.shape != GaugeShape.Dash)
                    {
                        this._hasShape = true;

                        // The variation is refitted in the width left after reserving the shape
                        // and its gap, so text and shape fit on one line.
                        varFontSize = Math.Min(CalcFontSize(font, variationStr, w - (shapePadding + (float)(maxVariationShapeOffset / 3)), varHeight), varMaxFontSize);
                        varFontSize = Math.Min(varFontSize, 40 * ctxDensity);
                        NativeSize mVTextSize2 = NativeUtility.Utility().MeasureText(variationStr, font, varFontSize);
                        varWidth = mVTextSize2.Width;
                        varHeight2 = mVTextSize2.Height;

                        //recalculate
                        varX -= (float)((maxVariationShapeOffset + shapePadding) / 2);
                        shapeX = x + varWidth + (float)(maxVariationShapeOffset / 3);
                        shapeY = (float)(_curPointerY + maxVariationShapeOffset);
                    }

                    // The next row starts below the variation row, using the refitted height when
                    // a shape is present.
                    _curPointerY = varY + varHeight2;

                    float noticeFontSize = 0f;
                    // Zeroed so the shared left edge and the drawn box are defined when no notice
                    // line is fitted.
                    noticeX = noticeY = noticeWidth = noticeHeight = 0;
                    //calculate notice line 
                    if (noticeStr != null)
                    {
                        float offsetToTheBottom = h - _curPointerY;
                        // The notice font is at most half the variation size, raised to 12 pixels
                        // times density, and at 356 capped at 20 pixels times density.
                        float noticeMaxFontSize = (float)Math.Max(varFontSize * 0.5, 12 * ctxDensity);
                        noticeFontSize = Math.Min(CalcFontSize(font, noticeStr, w, offsetToTheBottom), noticeMaxFontSize);
                        noticeFontSize = Math.Min(noticeFontSize, 20 * ctxDensity);
                        if (noticeFontSize > 0)
                        {
                            NativeSize mNTextSize = NativeUtility.Utility().MeasureText(noticeStr, font, noticeFontSize);
                            noticeWidth = mNTextSize.Width;
                            noticeHeight = mNTextSize.Height;
                            noticeX = (x + w - noticeWidth) / 2;
                            noticeY = (float)_curPointerY;
                            this._hasNoticeLine = true;
                            _curPointerY = noticeY + noticeHeight;
                            minFontSize = noticeFontSize;
                        }
                    }

                    // Every row is left-aligned at the smallest of the centred starts, clamped to
                    // 0. For example, starts 60, 40 and 50 give 40. Without a notice line, noticeX
                    // stays 0, so the edge is 0 whenever the other starts are non-negative.
                    float newX = (float)Math.Max(Math.Min(Math.Min(valX, varX), noticeX), 0);
                    // Value and variation are prepared only for a numeric value. The variation is
                    // drawn in the text colour when it is NaN ("N/A"), otherwise in the value
                    // colour.
                    if (!Double.IsNaN(snapshot.value))
                    {
                        this.PrepareDrawText(this._textInstructionValue, valStr, newX, valY, w, valHeight2, valFontSize, snapshot.textColor, font);
                        this._hasValue = true;

                        int textColor = Double.IsNaN(snapshot.variation) ? snapshot.textColor : snapshot.valueColor;
                        this.PrepareDrawText(this._textInstructionVariation, variationStr, newX, varY, varWidth, varHeight2, varFontSize, textColor, font);
                        this._hasVariation = true;
                    }
                    if (this._hasShape)
                    {
                        // The shape follows the variation text again, now measured from the shared
                        // left edge.
                        shapeX = newX + varWidth + (float)(maxVariationShapeOffset / 3);
                        this.PrepareDrawShape(this._shapeInstruction, snapshot.shape, shapeX, shapeY, shapePadding, snapshot.valueColor);
                    }
                    if (this._hasNoticeLine)
                    {
                        this.PrepareDrawText(this._textInstructionNoticeLine, noticeStr, newX, noticeY, noticeWidth, noticeHeight, noticeFontSize, snapshot.noticeColor, font);
                    }
                }

                // For a NaN value, only the no-data text is drawn. It is sized to fit the whole
                // area, capped by minFontSize, and centred vertically at (h - height) / 2. If it
                // cannot fit, nothing is drawn.
                if (Double.IsNaN(snapshot.value))
                {
                    string noDataText = snapshot.noDataText;
                    float temp = minFontSize;
                    minFontSize = Math.Min(CalcFontSize(font, noDataText, w, h), temp);
                    if (minFontSize > 0)
                    {
                        float noDataTH = NativeUtility.Utility().MeasureText(noDataText, font, minFontSize).Height;
                        float noDataY = (float)((h - noDataTH) / 2);
                        this.PrepareDrawText(this._textInstructionNoticeLine, noDataText, x, noDataY, w, noDataTH, minFontSize, snapshot.noticeColor, font);
                        this._textInstructionNoticeLine.Draw(canvas, ctx);
                        return;
                    }
                }
                else
                {
                    // Half the unused height is added to every row, which centres the block. For
                    // example, with h 200 and rows ending at 140, each row moves down 30.
                    float gapY = (float)((h - _curPointerY) / 2);
                    this.RenderInstructions(canvas, ctx, gapY);
                    return;
                }
            }
            else if (valFontSize > 0)
            {
                //set up vertical stacking
                float padding = (float)ThemeManager.Theme(snapshot.ContextId).Padding10;
                // Value and variation are fitted together on one line, less the theme padding,
                // then raised to at least 14 pixels times density even if that no longer fits.
                valFontSize = Math.Min(CalcFontSize(font, valStr + variationStr, w - padding, valHeight), maxFontSize);
                valFontSize = Math.Max(valFontSize, 14 * ctxDensity);
                NativeSize mValTextSize = NativeUtility.Utility().MeasureText(valStr, font, valFontSize);
                float valW = mValTextSize.Width, valH = mValTextSize.Height;
                //draw value
                if (!Double.IsNaN(snapshot.value))
                {
                    this.PrepareDrawText(this._textInstructionValue, valStr, x, _curPointerY, w, valH, valFontSize, snapshot.textColor, font);
                    this._hasValue = true;
                }
                //draw variation
                float varHeight = valH;
                // The variation may use up to 70% of the value size. It is then clamped to between
                // 14 and 16 pixels times density, which keeps it positive whenever density is
                // positive.
                float varMaxFontSize = (float)(valFontSize * 0.7);
                float varFontSize = Math.Min(CalcFontSize(font, variationStr, w, varHeight), varMaxFontSize);
                varFontSize = Math.Max(Math.Min(varFontSize, 16 * ctxDensity), 14 * ctxDensity);
                if (varFontSize > 0)
                {
                    NativeSize mVarTextSize = NativeUtility.Utility().MeasureText(variationStr, font, varFontSize);
                    float varW = mVarTextSize.Width, varH = mVarTextSize.Height;
                    // The variation starts after the value plus padding and is centred vertically
                    // in the value row. For example, a value height of 40 and a variation height
                    // of 24 move it 8 pixels down.
                    float varX = x + padding + valW, varY = _curPointerY + (valH - varH) / 2;
                    // The shape size here is half the variation height with a fixed 8-pixel
                    // minimum, not scaled by density.
                    float variationShapePadding = (float)Math.Max(varH * 0.5, 8);
                    double maxVariationShapeOffset = (varH * 0.3);
                    if (snapshot.shape != GaugeShape.Dash)
                    {
                        this._hasShape = true;

                        varFontSize = Math.Min(CalcFontSize(font, variationStr, w - (variationShapePadding + (float)(maxVariationShapeOffset / 3)), varHeight), varMaxFontSize);
                        varFontSize = Math.Max(Math.Min(varFontSize, 16 * ctxDensity), 14 * ctxDensity);
                        NativeSize mVarRecalcSize = NativeUtility.Utility().MeasureText(variationStr, font, varFontSize);
                        varW = mVarRecalcSize.Width; varH = mVarRecalcSize.Height;
                    }
                    // The pointer moves below the value row. Only a wrapped variation or a notice
                    // line moves it further.
                    _curPointerY = _curPointerY + valH;
                    if (!Double.IsNaN(snapshot.value))
                    {
                        //if overflow - to second line
                        if (varX + varW + (maxVariationShapeOffset / 3) + variationShapePadding > w)
                        {
                            varX = x;
                            varY = _curPointerY;
                            _curPointerY = _curPointerY + varH;
                        }
                        this.PrepareDrawText(
                            this._textInstructionVariation, variationStr, varX, varY, varW, varH,
                            varFontSize, Double.IsNaN(snapshot.variation) ? snapshot.textColor : snapshot.valueColor, font);
                        this._hasVariation = true;
                    }
                    //calc shape postion
                    if (this._hasShape)
                    {
                        // The shape sits a third of the offset after the variation text and is
                        // centred on the variation row's height.
                        float shapeX = varX + varW + (float)(maxVariationShapeOffset / 3);
                        float shapeY = varY + (varH - variationShapePadding) / 2;
                        this.PrepareDrawShape(this._shapeInstruction, snapshot.shape, shapeX, shapeY, variationShapePadding, snapshot.valueColor);
                    }
                    if (noticeStr != null)
                    {
                        float offsetToTheBottom = h - _curPointerY;
                        // The notice font may be at most 75% of the variation size and is fitted
                        // to the room left below.
                        float noticeMaxFontSize = (float)(varFontSize * 0.75);
                        float noticeFontSize = Math.Min(CalcFontSize(font, noticeStr, w, offsetToTheBottom), noticeMaxFontSize);
                        if (noticeFontSize > 0)
                        {
                            NativeSize mNoticeTextSize = NativeUtility.Utility().MeasureText(noticeStr, font, noticeFontSize);
                            float noticeWidth = mNoticeTextSize.Width, noticeHeight = mNoticeTextSize.Height;
                            float noticeX = x, noticeY = _curPointerY;
                            this.PrepareDrawText(
                                this._textInstructionNoticeLine, noticeStr, noticeX, noticeY, noticeWidth, noticeHeight,
                                noticeFontSize, snapshot.noticeColor, font);
                            this._hasNoticeLine = true;
                            _curPointerY = noticeY + noticeHeight;
                            minFontSize = noticeFontSize;
                        }
                    }
                }
                //write no data
                if (Double.IsNaN(snapshot.value))
                {
                    string noDataText = snapshot.noDataText;
                    float temp = minFontSize;
                    minFontSize = Math.Min(CalcFontSize(font, noDataText, w, h), temp);
                    if (minFontSize > 0)
                    {
                        float noDataTH = NativeUtility.Utility().MeasureText(noDataText, font, minFontSize).Height;
                        float noDataY = (float)((h - noDataTH) / 2);
                        this.PrepareDrawText(this._textInstructionNoticeLine, noDataText, x, noDataY, w, noDataTH, minFontSize, snapshot.noticeColor, font);
                        this._textInstructionNoticeLine.Draw(canvas, ctx);
                        return;
                    }
                }
                else
                {
                    // This is the same vertical centring as the stacked layout: every prepared row
                    // moves down by half the leftover height.
                    float gapY = (float)((h - _curPointerY) / 2);
                    this.RenderInstructions(canvas, ctx, gapY);
                }
            }
        }

        /// <summary>
        /// Shifts and draws only the pieces prepared in this render. Each y is moved in place, and
        /// the next render's Prepare calls reset it. The calls set the paint order: notice, value,
        /// shape, variation.
        /// </summary>
        private void RenderInstructions(ChartCanvasView canvas, System.CanvasContext ctx, float gapY)
        {
            if (this._hasNoticeLine)
            {
                this._textInstructionNoticeLine.y = this._textInstructionNoticeLine.y + gapY;
                this._textInstructionNoticeLine.Draw(canvas, ctx);
            }
            if (this._hasValue)
            {
                this._textInstructionValue.y = this._textInstructionValue.y + gapY;
                this._textInstructionValue.Draw(canvas, ctx);
            }
            if (this._hasShape)
            {
                this._shapeInstruction.y = this._shapeInstruction.y + gapY;
                this._shapeInstruction.Draw(canvas, ctx);
            }
            if (this._hasVariation)
            {
                this._textInstructionVariation.y = this._textInstructionVariation.y + gapY;
                this._textInstructionVariation.Draw(canvas, ctx);
            }
        }

        private string FormatVariationValue(double variation, double valueDifference, IndicatorDifferenceMode displayMode, CPMKFormattingType mKFormatting, bool showGroupingSeparator)
        {
            // Percentages get no decimals when the absolute variation is above 1 or exactly 0,
            // otherwise two. For example, 0.053 shows 2 digits and 1.5 shows none.
            int prcPrec = Math.Abs(variation) > 1 || variation == 0 ? 0 : 2;
            switch (displayMode)
            {
                case IndicatorDifferenceMode.Value:
                    // Shows the raw difference with no decimals, a forced sign for positive
                    // values, and parentheses for negative ones.
                    return ChartsUtility.LabelForValue(valueDifference, mKFormatting, FormatSettingsNegativeNumberMode.WrapWithParenthases, FormatSettingsPositiveNumberMode.Show, FormatSettingsNumberType.Numeral, 0, showGroupingSeparator, null, null);
                case IndicatorDifferenceMode.ValueAndPercentage:
                    // Shows the signed difference, then the absolute percentage in parentheses, so
                    // the sign appears only once.
                    return ChartsUtility.LabelForValue(valueDifference, mKFormatting, FormatSettingsNegativeNumberMode.WrapWithParenthases, FormatSettingsPositiveNumberMode.Show, FormatSettingsNumberType.Numeral, 0, showGroupingSeparator, null, null) +
                           " (" +
                           ChartsUtility.LabelForValue(Math.Abs(variation), CPMKFormattingType.AsIs, FormatSettingsNegativeNumberMode.WrapWithParenthases, FormatSettingsNumberType.Percentage, prcPrec, showGroupingSeparator, null, null) +
                           ")";
                case IndicatorDifferenceMode.Percentage:
                // Percentage and any other mode show the variation itself as a signed percentage.
                default:
                    return ChartsUtility.LabelForValue(variation, CPMKFormattingType.AsIs, FormatSettingsNegativeNumberMode.WrapWithParenthases, FormatSettingsPositiveNumberMode.Show, FormatSettingsNumberType.Percentage, prcPrec, showGroupingSeparator, null, null);
            }
        }
    }

    /// <summary>
    /// Holds one status shape's kind, the top-left corner of its shapeSize box, and its fill
    /// colour. Draw turns these into canvas calls.
    /// </summary>
    public class RPIndicatorShapeInstruction
    {
        public GaugeShape shape;
        public float x;
        public float y;
        public float shapeSize;
        public int fillColor;
        public void Draw(ChartCanvasView canvas, System.CanvasContext ctx)
        {
            if (this.shape == GaugeShape.Circle)
            {
                // The circle is inscribed in the box, so its centre is half the size in from the
                // corner.
                float rad = shapeSize / 2;
                canvas.DrawCircle(ctx, x + rad, y + rad, rad, fillColor, 0, 0);
            }
            else if (this.shape == GaugeShape.ArrowUp || this.shape == GaugeShape.ArrowDown || this.shape == GaugeShape.ArrowLeft || this.shape == GaugeShape.ArrowRight)
            {
                DrawArrow(canvas, ctx);
            }
            else if (this.shape == GaugeShape.Dash)
            {
                float[] rX = new float[4] { 0, 0, 0, 0 };
                float[] rY = new float[4] { 0, 0, 0, 0 };

                // The dash spans the full width and 30% of the height, truncated. For example, a
                // size of 16 gives a bar 16 by 4.
                float height = (int)(shapeSize * 0.3);
                float innerX = x;
                float innerY = y;
                rX[0] = innerX;                         //topLeft X
                rY[0] = innerY;                         //topLeft Y
                rX[1] = innerX + shapeSize;             //topRight X
                rY[1] = innerY;                         //topRight Y
                rX[2] = innerX + shapeSize;             //bottomRight X
                rY[2] = innerY + height;                //bottomRight Y
                rX[3] = innerX;                         //bottomLeft X
                rY[3] = innerY + height;                //bottomLeft Y
                canvas.DrawCustomShape(ctx, rX, rY, true, fillColor, 0, 0);
            }
        }

        void DrawArrow(ChartCanvasView canvas, System.CanvasContext ctx)
        {
            float[] x = new float[3] { 0, 0, 0 };
            float[] y = new float[3] { 0, 0, 0 };
            // The height of an equilateral triangle with side shapeSize, √3/2 × side. For example,
            // 16 gives about 13.86. Up and down arrows use it vertically, left and right arrows
            // horizontally.
            float v = (float)(Math.Sqrt(3) * shapeSize / 2);
            if (this.shape == GaugeShape.ArrowUp)
            {
                x[0] = this.x + shapeSize / 2;
                y[0] = this.y;
                x[1] = this.x;
                y[1] = this.y + v;
                x[2] = this.x + shapeSize;
                y[2] = this.y + v;
            }
            else if (this.shape == GaugeShape.ArrowDown)
            {
                x[0] = this.x;
                y[0] = this.y;
                x[1] = this.x + shapeSize;
                y[1] = this.y;
                x[2] = this.x + shapeSize / 2;
                y[2] = this.y + v;
            }
            else if (this.shape == GaugeShape.ArrowLeft)
            {
                x[0] = this.x;
                y[0] = this.y + shapeSize / 2;
                x[1] = this.x + v;
                y[1] = this.y;
                x[2] = this.x + v;
                y[2] = this.y + shapeSize;
            }
            else if (this.shape == GaugeShape.ArrowRight)
            {
                x[0] = this.x;
                y[0] = this.y;
                x[1] = this.x;
                y[1] = this.y + shapeSize;
                x[2] = this.x + v;
                y[2] = this.y + shapeSize / 2;
            }
            canvas.DrawCustomShape(ctx, x, y, true, fillColor, 0, 0);
        }
    }
}
