/*
 * Draws numeric tick labels along a horizontal axis at the top or bottom, chosen in the
 * constructor. The frame methods return the matching axis frame, and clipping is off so labels can
 * overflow it. Rendering fills one TextInstructions, reused for every label, with the font
 * settings. It then produces tick values, either linearly from a step-aligned start or as powers
 * of the log base. Each value is mapped to an x position, and its label is drawn if that position
 * lies within the canvas's horizontal range.
 */
using System;

namespace Infragistics
{
    public class NumericXAxisLayer : CalculatedLayer
    {
        /// <summary>
        /// Set once at construction; every method uses it to choose between the top and bottom
        /// fields.
        /// </summary>
        private XAxisLocation _location;

        public NumericXAxisLayer(XAxisLocation location)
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
            return _location == XAxisLocation.Bottom ? info.xAxisBottomFrameX : info.xAxisTopFrameX;
        }

        public override float frameY(SnapshotBase snapshot)
        {
            SeriesSnapshot info = (SeriesSnapshot)snapshot;
            return _location == XAxisLocation.Bottom ? info.xAxisBottomFrameY : info.xAxisTopFrameY;
        }

        public override float frameWidth(SnapshotBase snapshot)
        {
            SeriesSnapshot info = (SeriesSnapshot)snapshot;
            return _location == XAxisLocation.Bottom ? info.xAxisBottomFrameWidth : info.xAxisTopFrameWidth;
        }

        public override float frameHeight(SnapshotBase snapshot)
        {
            SeriesSnapshot info = (SeriesSnapshot)snapshot;
            return _location == XAxisLocation.Bottom ? info.xAxisBottomFrameHeight : info.xAxisTopFrameHeight;
        }

        public override void RenderLayer(ChartCanvasView canvas, CanvasContext ctx, SnapshotBase snapshot, float x, float y, float w, float h)
        {
            SeriesSnapshot info = (SeriesSnapshot)snapshot;

            // Nothing is drawn when the chosen axis is absent or its labels are hidden.
            if (_location == XAxisLocation.Top)
            {
                if (!info.hasTopAxis || info.resolvedXAxisTopLabelsHidden)
                {
                    return;
                }
            }

            if (_location == XAxisLocation.Bottom)
            {
                if (!info.hasBottomAxis || info.resolvedXAxisBottomLabelsHidden)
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

            var maxOfHorizontal = info.numberOfMaxHorizontalNumericLabels;
            var stepSize = _location == XAxisLocation.Top ? info.numericTopAxisStepSize : info.numericBottomAxisStepSize;
            instructions.y = y;
            // The first linear value is the visible minimum truncated toward zero to a multiple of
            // the step: min 23 with step 10 gives 20, and min -23 gives -20.
            double originalValue = ((int)((_location == XAxisLocation.Top ? info.visibleTopMin : info.visibleBottomMin) / stepSize)) * stepSize;
            // -1 means a linear scale. A log base is used only for a logarithmic axis while
            // stack-100 mode is off.
            float logBase = -1;
            if (info.resolvedXAxisTopIsLogarithmic && _location == XAxisLocation.Top && !info.actualStack100ModeEnabled)
            {
                logBase = info.xAxisTopLogBase;
            }
            else if (info.resolvedXAxisBottomIsLogarithmic && _location == XAxisLocation.Bottom && !info.actualStack100ModeEnabled)
            {
                logBase = info.xAxisBottomLogBase;
            }

            // Only the top axis can use the secondary value format.
            bool useSecondaryAxisValueFormat = (_location == XAxisLocation.Top && info.useSecondaryAxisValueFormat);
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
            // Up to maxOfHorizontal + 1 values. With a log scale, value = logBase^(i·max(1,
            // step)), e.g. base 10 and step 1 give 1, 10, 100. Otherwise value = start + i·step,
            // e.g. 20, 30, 40.
            for (int i = 0; i <= maxOfHorizontal; ++i)
            {
                if (logBase != -1)
                {
                    value = (float)Math.Pow(logBase, (i * Math.Max(1.0f, stepSize)));
                }
                else
                {
                    value = (float)(originalValue + i * stepSize);
                }
                float position = info.CalculateHorizontalValuePosition(value, _location);
                // Positions are compared after scaling by 1000 and rounding, so tiny float
                // differences at the edges do not matter. The first position past the right edge
                // ends the loop, and positions left of the canvas are skipped.
                if (Math.Round(position * 1000) > Math.Round((info.canvasFrameX + info.canvasFrameWidth) * 1000))
                {
                    break;
                }
                if (Math.Round(position * 1000) < Math.Round(info.canvasFrameX * 1000))
                {
                    continue;
                }
                instructions.text = ChartsUtility.LabelForValue(value, valueFormatMKFormatting, valueFormatNegativeMode, valueFormatType, valueFormatFractionDigits, valueFormatShowGroupingSeparator, valueFormatCurrencySymbol, valueFormatLocale);
                // Each label's x is its mapped position; y stays at the top of the layer frame.
                instructions.x = position;
                instructions.Draw(canvas, ctx);
            }
        }
    }
}
