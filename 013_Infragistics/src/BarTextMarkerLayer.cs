namespace Infragistics
{
    public class BarTextMarkerLayer : CalculatedLayer
    {
        /// <summary>
        /// Reused for every label: font settings are set once per render, and the per-label fields
        /// are overwritten before each draw.
        /// </summary>
        private TextInstructions _textInstructions;
        private const float TEXT_STROKE_THICKNESS = 1;

        public BarTextMarkerLayer()
        {
            _textInstructions = new TextInstructions();
        }

        public override void RenderLayer(ChartCanvasView canvas, CanvasContext ctx, SnapshotBase snapshot, float x, float y, float w, float h)
        {
            SeriesSnapshot ss = (SeriesSnapshot)snapshot;
            if (ss.textMarkersVisible && ss.valueInterval == 1 && ss.labelTextHeight < ss.itemSizeSideBySide)
            {
                // A single unsupported series suppresses labels for the whole chart, not just for
                // that series.
                bool isSupportedSeriesType = true;

                for (int i = 0; i < ss.seriesCount; i++)
                {
                    SeriesObject series = (SeriesObject)ss.seriesList[i];
                    if (series.IsScatterSeries() || series.IsFinancialSeries() || series.IsRangeSeries() || series.IsStackSeries())
                    {
                        isSupportedSeriesType = false;
                        break;
                    }
                }
                if (!isSupportedSeriesType)
                {
                    return;
                }

                ItemLayoutInfo itemLayoutInfo = new ItemLayoutInfo();

                _textInstructions.font = ss.fontName;
                _textInstructions.fontSize = ss.fontSize;
                _textInstructions.alignment = TextVerticalAlignment.Top;
                int defaultStrokeColor = ss.markerStrokeColor;

                int seriesRenderIndex = 0;
                for (int i = 0; i < ss.seriesCount; i++)
                {
                    SeriesObject series = (SeriesObject)ss.seriesList[i];
                    int isStandardSeries = 0;

                    for (int k = ss.startIndex; k <= ss.endIndex; k += ss.valueInterval)
                    {
                        // Reset for each item because the fit check below may swap it with the
                        // stroke color.
                        int seriesTextColor = series.colors[0];

                        if (k % ss.valueInterval == 0)
                        {
                            int index = ss.AdjustIndexForInterval(k);
                            double val = ss.ValueForItem(k, i);

                            ss.CalculateValueBounds(itemLayoutInfo, index, i, isStandardSeries, seriesRenderIndex, series);

                            float heightOffset = itemLayoutInfo.boundsY;
                            float itemSizeSideBySide = itemLayoutInfo.boundsWidth;

                            int strokeColor = defaultStrokeColor;

                            CPMKFormattingType mkFormatting = ss.primaryAxisValueFormatMKFormatting;
                            FormatSettingsNegativeNumberMode negativeNumberMode = ss.primaryAxisValueFormatNegativeMode;
                            FormatSettingsNumberType numberType = ss.primaryAxisValueFormatType;
                            int fractionDigits = ss.primaryAxisValueFormatFractionDigits;
                            string currencySymbol = ss.primaryAxisValueFormatCurrencySymbol;
                            bool showGroupingSeparator = ss.primaryAxisValueFormatShowGroupingSeparator;

                            string labelString = ChartsUtility.LabelForValue(val,
                                mkFormatting,
                                negativeNumberMode,
                                numberType,
                                fractionDigits,
                                showGroupingSeparator,
                                currencySymbol,
                                ss.primaryAxisValueFormatLocale);

                            float textLocationX = 0.0f;
                            // Centers the label vertically on the bar and shifts it by frame y;
                            // e.g. boundsY 10, boundsHeight 20, labelTextHeight 8 and y 5 give 10
                            // + 10 - 4 + 5 = 21.
                            float textLocationY = heightOffset + ((itemLayoutInfo.boundsHeight / 2.0f) - ss.labelTextHeight / 2.0f) + y;

                            float fontWidth = NativeUtility.Utility().MeasureText(labelString, ss.fontName, ss.fontSize).Width;
                            // The padding is 15% of the text width on each side, so a 40-wide
                            // label gets 6 and fits only in a bar wider than 52.
                            float stringOffsetX = fontWidth * 0.15f;

                            bool widthFitsInBar = itemSizeSideBySide > (fontWidth + stringOffsetX * 2);
                            // Inside the bar the colors swap, so the text takes the marker stroke
                            // color and is outlined in the series color; outside, the text is
                            // series-colored with the marker stroke color as its outline.
                            if (widthFitsInBar)
                            {
                                strokeColor = seriesTextColor;
                                seriesTextColor = defaultStrokeColor;
                            }

                            // The branches below set the label's left edge relative to
                            // valueLocationX, and a zero value keeps that edge at 0 before the
                            // half-width shift.
                            if (val < 0)
                            {
                                if (widthFitsInBar)
                                {
                                    textLocationX += itemLayoutInfo.valueLocationX + stringOffsetX;
                                }
                                else
                                {
                                    textLocationX += itemLayoutInfo.valueLocationX - fontWidth - stringOffsetX;
                                    // If the outside label would start left of the frame while the
                                    // bar reaches past the frame's left edge, it moves to just
                                    // right of the bar's far end at valueLocationX plus
                                    // boundsWidth.
                                    if (textLocationX < x && itemLayoutInfo.valueLocationX + itemLayoutInfo.boundsWidth > x)
                                    {
                                        textLocationX = itemLayoutInfo.valueLocationX + itemLayoutInfo.boundsWidth + stringOffsetX;
                                    }
                                }
                            }
                            else if (val > 0)
                            {
                                if (widthFitsInBar)
                                {
                                    // A fitting positive label ends one padding short of
                                    // valueLocationX, inside the bar; otherwise it starts one
                                    // padding beyond it.
                                    textLocationX += itemLayoutInfo.valueLocationX - fontWidth - stringOffsetX;
                                }
                                else
                                {
                                    textLocationX += itemLayoutInfo.valueLocationX + stringOffsetX;
                                }
                            }
                            // Turns the computed left edge into the label's horizontal middle.
                            textLocationX += fontWidth / 2.0f;

                            _textInstructions.text = labelString;
                            _textInstructions.textColor = seriesTextColor;
                            _textInstructions.strokeColor = strokeColor;
                            _textInstructions.x = textLocationX;
                            _textInstructions.y = textLocationY;
                            _textInstructions.alignment = TextVerticalAlignment.Top;
                            _textInstructions.strokeWidth = TEXT_STROKE_THICKNESS;
                            _textInstructions.Draw(canvas, ctx);
                        }
                    }

                    seriesRenderIndex++;
                }
            }
        }
    }
}
