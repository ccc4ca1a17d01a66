/*
 * Draws numeric tick labels along a vertical axis on the left or right, chosen in the constructor.
 * The frame methods return the matching axis frame, and clipping is off. One TextInstructions is
 * filled once and reused for every label. Tick values come either linearly from a step-aligned
 * start or as powers of the log base. Each value is mapped to a y position, and labels within the
 * canvas's vertical range are drawn centered on their tick.
 */
using System;

namespace Infragistics
{
    public class NumericYAxisLayer : CalculatedLayer
    {
        /// <summary>
        /// Set once at construction; every method uses it to choose between the left and right
        /// fields.
        /// </summary>
        private YAxisLocation _location;

        public NumericYAxisLayer(YAxisLocation location)
        {
            _location = location;
        }

        public override bool shouldClip()
        {
            return false;
        }

        public override float frameX(SnapshotBase snapshot)
        {
            SeriesSnapshot info = (SeriesSnapshot)snapshot;
            return _location == YAxisLocation.Left ? info.yAxisLeftFrameX : info.yAxisRightFrameX;
        }

        public override float frameY(SnapshotBase snapshot)
        {
            SeriesSnapshot info = (SeriesSnapshot)snapshot;
            return _location == YAxisLocation.Left ? info.yAxisLeftFrameY : info.yAxisRightFrameY;
        }

        public override float frameWidth(SnapshotBase snapshot)
        {
            SeriesSnapshot info = (SeriesSnapshot)snapshot;
            return _location == YAxisLocation.Left ? info.yAxisLeftFrameWidth : info.yAxisRightFrameWidth;
        }

        public override float frameHeight(SnapshotBase snapshot)
        {
            SeriesSnapshot info = (SeriesSnapshot)snapshot;
            return _location == YAxisLocation.Left ? info.yAxisLeftFrameHeight : info.yAxisRightFrameHeight;
        }

        public override void RenderLayer(ChartCanvasView canvas, CanvasContext ctx, SnapshotBase snapshot, float x, float y, float w, float h)
        {
            SeriesSnapshot info = (SeriesSnapshot)snapshot;

            // Nothing is drawn when the chosen axis is absent or its labels are hidden.
            if (_location == YAxisLocation.Left)
            {
                if (!info.hasLeftAxis || info.resolvedYAxisLeftLabelsHidden)
                {
                    return;
                }
            }

            if (_location == YAxisLocation.Right)
            {
                if (!info.hasRightAxis || info.resolvedYAxisRightLabelsHidden)
                {
                    return;
                }
            }

            TextInstructions instructions = new TextInstructions();
            instructions.textColor = info.fontColor;
            instructions.font = info.fontName;
            instructions.fontSize = info.fontSize;
            instructions.alignment = TextVerticalAlignment.Top;
            instructions.degrees = 0;

            var numberOfMaxVerticalLabels = info.numberOfMaxVerticalNumericLabels;
            var stepSize = _location == YAxisLocation.Left ? info.numericLeftAxisStepSize : info.numericRightAxisStepSize;
            // Every label shares one x, the horizontal middle of the layer frame.
            instructions.x = x + w / 2;
            double currentMinimum = _location == YAxisLocation.Left ? info.visibleLeftMin : info.visibleRightMin;
            float logBase = -1;
            // -1 means a linear scale. A log base is used only for a logarithmic axis while
            // stack-100 mode is off.
            if (info.resolvedYAxisLeftIsLogarithmic && _location == YAxisLocation.Left && !info.actualStack100ModeEnabled)
            {
                logBase = info.yAxisLeftLogBase;
            }
            else if (info.resolvedYAxisRightIsLogarithmic && _location == YAxisLocation.Right && !info.actualStack100ModeEnabled)
            {
                logBase = info.yAxisRightLogBase;
            }

            // The visible minimum is truncated toward zero to a multiple of the step: min 23 with
            // step 10 gives 20. A negative start is clamped to 0 when a log base is set.
            double originalValue = ((int)(currentMinimum / stepSize)) * stepSize;
            if (originalValue < 0 && logBase != -1)
            {
                originalValue = 0;
            }

            // Only the right axis may use the secondary value format.
            bool useSecondaryAxisValueFormat = (_location == YAxisLocation.Right && info.useSecondaryAxisValueFormat);
            var valueFormatMKFormatting = useSecondaryAxisValueFormat ? info.secondaryAxisValueFormatMKFormatting : info.primaryAxisValueFormatMKFormatting;
            var valueFormatNegativeMode = useSecondaryAxisValueFormat ? info.secondaryAxisValueFormatNegativeMode : info.primaryAxisValueFormatNegativeMode;
            var valueFormatType = useSecondaryAxisValueFormat ? info.secondaryAxisValueFormatType : info.primaryAxisValueFormatType;
            var valueFormatFractionDigits = useSecondaryAxisValueFormat ? info.secondaryAxisValueFormatFractionDigits : info.primaryAxisValueFormatFractionDigits;
            var valueFormatCurrencySymbol = useSecondaryAxisValueFormat ? info.secondaryAxisValueFormatCurrencySymbol : info.primaryAxisValueFormatCurrencySymbol;
            var valueFormatShowGroupingSeparator = useSecondaryAxisValueFormat ? info.secondaryAxisValueFormatShowGroupingSeparator : info.primaryAxisValueFormatShowGroupingSeparator;
            var valueFormatLocale = useSecondaryAxisValueFormat ? info.secondaryAxisValueFormatLocale : info.primaryAxisValueFormatLocale;
            // Stack-100 mode replaces the format: no fraction digits, no M/K formatting, no
            // grouping separator, and the currency number type.
            if (info.actualStack100ModeEnabled)
            {
                valueFormatFractionDigits = 0;
                valueFormatMKFormatting = CPMKFormattingType.None;
                valueFormatShowGroupingSeparator = false;
                valueFormatType = FormatSettingsNumberType.Currency;
            }

            float value = 0;
            // Up to numberOfMaxVerticalLabels + 1 values. With a log scale, value =
            // logBase^(i·max(1, step)), e.g. 1, 10, 100 for base 10. Otherwise value = start +
            // i·step.
            for (int i = 0; i <= numberOfMaxVerticalLabels; ++i)
            {
                if (logBase != -1)
                {
                    value = (float)Math.Pow(logBase, (i * Math.Max(1.0f, stepSize)));
                }
                else
                {
                    value = (float)(originalValue + i * stepSize);
                }
                float y1 = info.CalculateVerticalValuePosition(value, _location);
                // Larger values sit higher on screen, so the first position above the frame top
                // ends the loop.
                if (y1 < y)
                {
                    break;
                }

                // Only positions within the canvas's vertical range get a label.
                if (y1 >= info.canvasFrameY && y1 <= info.canvasFrameY + info.canvasFrameHeight)
                {
                    // The label is moved up by half the text height so it is centered on the tick;
                    // e.g. y1 200 with height 14 gives 193.
                    instructions.y = y1 - info.labelTextHeight / 2;
                    instructions.text = ChartsUtility.LabelForValue(value, valueFormatMKFormatting, valueFormatNegativeMode, valueFormatType, valueFormatFractionDigits, valueFormatShowGroupingSeparator, valueFormatCurrencySymbol, valueFormatLocale);
                    instructions.Draw(canvas, ctx);
                }
            }
        }
    }
}
