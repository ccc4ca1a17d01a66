/*
 * Draws the labels around the angle axis of a polar chart from values read off the
 * PolarSeriesSnapshot passed to RenderLayer. Category mode labels each shown item from the
 * snapshot's item labels. Numeric mode formats evenly stepped or logarithmic axis values with the
 * primary or secondary number format. Each label is placed on a circle just outside the radius
 * axis maximum and drawn flat, rotated along its spoke, or bent along an arc.
 */
namespace Infragistics
{
    public class AngleAxisLabelLayer : CalculatedLayer
    {
        /// <summary>
        /// Reused for every label; the constructor sets vertical centring once, so each label's y
        /// is its vertical middle.
        /// </summary>
        private TextInstructions _textInstructions;

        public AngleAxisLabelLayer() : base()
        {
            this._textInstructions = new TextInstructions();
            this._textInstructions.alignment = TextVerticalAlignment.Center;
        }
        public override void RenderLayer(ChartCanvasView canvas, System.CanvasContext ctx, SnapshotBase snapshot, float x, float y, float w, float h)
        {
            var polar = snapshot as PolarSeriesSnapshot;
            if (polar.angleAxisLabelOrientation == AngleAxisLabelOrientation.NoLabels)
            {
                return;
            }
            // In category mode, a missing or empty item label list means there is nothing to draw.
            if (polar.mode == ChartAxisMode.NumericRadiusCategoryValue)
            {
                if (polar.labels == null || polar.labels.Count == 0)
                {
                    return;
                }
            }
            this._textInstructions.textColor = polar.fontColor;
            this._textInstructions.font = polar.fontName;
            this._textInstructions.fontSize = polar.fontSize;
            this._textInstructions.degrees = 0;
            float stepSize = 1;
            double startValue = 0;
            float logBase = -1;
            // Scales the pixel gap of labelExtent plus half the text height into radius-axis units
            // by (max - min) / radius, then adds it beyond radiusAxisMax so labels sit outside the
            // plot circle.
            float labelRadius = polar.radiusAxisMax + (polar.radiusAxisMax - polar.radiusAxisMin) * (polar.labelExtent + polar.labelTextHeight / 2) / polar.radius;
            var offset = 0.5f;
            double minimum = 0;
            var labelCount = 0;
            var useSecondary = polar.useSecondaryAxisValueFormat;
            var mkFormatting = useSecondary ? polar.secondaryAxisValueFormatMKFormatting : polar.primaryAxisValueFormatMKFormatting;
            var negativeMode = useSecondary ? polar.secondaryAxisValueFormatNegativeMode : polar.primaryAxisValueFormatNegativeMode;
            var numberType = useSecondary ? polar.secondaryAxisValueFormatType : polar.primaryAxisValueFormatType;
            var fractionDigits = useSecondary ? polar.secondaryAxisValueFormatFractionDigits : polar.primaryAxisValueFormatFractionDigits;
            var currencySymbol = useSecondary ? polar.secondaryAxisValueFormatCurrencySymbol : polar.primaryAxisValueFormatCurrencySymbol;
            var showGroupingSeparator = useSecondary ? polar.secondaryAxisValueFormatShowGroupingSeparator : polar.primaryAxisValueFormatShowGroupingSeparator;
            var locale = useSecondary ? polar.secondaryAxisValueFormatLocale : polar.primaryAxisValueFormatLocale;
            if (polar.mode == ChartAxisMode.NumericRadiusCategoryValue)
            {
                // Integer division: items 0 to 11 with valueInterval 2 give 6 labels, for items 0,
                // 2, 4, 6, 8 and 10.
                labelCount = (polar.endIndex - polar.startIndex + 1) / polar.valueInterval;
            }
            else
            {
                stepSize = polar.angleAxisStepSize;
                // Truncated count of whole steps; min 0, max 360 and step 45 give 8 labels.
                var steps = (int) ((polar.angleAxisMax - polar.angleAxisMin) / stepSize);
                offset = 0;
                labelCount = steps;
                minimum = polar.angleAxisMin;
                if (polar.angleAxisIsLogarithmic)
                {
                    logBase = polar.angleAxisLogBase;
                }
            }
            // Rounds minimum toward zero to a multiple of stepSize, so minimum 25 with step 10
            // gives 20; in category mode the defaults leave 0.
            startValue = ((int) (minimum / stepSize)) * stepSize;
            if (startValue < 0 && logBase != -1)
            {
                startValue = 0;
            }
            for (var i = 0; i < labelCount; i++)
            {
                var value = (float) (startValue + i * stepSize);
                if (logBase != -1)
                {
                    // Logarithmic labels add powers of the base to the start, so base 10 from 0
                    // gives 1, 10, 100 and so on.
                    value = (float) (startValue + System.Math.Pow(logBase, i));
                }
                string label;
                if (polar.mode != ChartAxisMode.NumericRadiusCategoryValue)
                {
                    label = ChartsUtility.LabelForValue(value, mkFormatting, negativeMode, numberType, fractionDigits, showGroupingSeparator, currencySymbol, locale);
                }
                else
                {
                    // Adds half a step so a category label sits midway through its item's sector
                    // instead of on its edge.
                    value += offset;
                    label = polar.LabelForItem(i * polar.valueInterval);
                }
                var labelSize = NativeUtility.Utility().MeasureText(label, this._textInstructions.font, this._textInstructions.fontSize);
                if (polar.angleAxisLabelOrientation == AngleAxisLabelOrientation.Spoke)
                {
                    // Spoke labels push their radius out by a further half label width, so the
                    // rotated text starts past the axis edge instead of straddling it.
                    labelRadius = polar.radiusAxisMax + (polar.radiusAxisMax - polar.radiusAxisMin) * (polar.labelExtent + polar.labelTextHeight / 2 + labelSize.Width / 2) / polar.radius;
                }
                var position = polar.CalculateXYPosition(labelRadius, value);
                this._textInstructions.text = label;
                switch (polar.angleAxisLabelOrientation)
                {
                    case AngleAxisLabelOrientation.NoLabels:
                    {
                        break;
                    }

                    case AngleAxisLabelOrientation.Horizontal:
                    {
                        // Text is centred on x, so shifting by half the width puts the label's
                        // near end at the computed point, extending right on the right of the
                        // centre and left on the left.
                        this._textInstructions.x = position.X > polar.centerX ? position.X + labelSize.Width / 2 : position.X - labelSize.Width / 2;
                        this._textInstructions.y = position.Y;
                        this._textInstructions.Draw(canvas, ctx);
                        break;
                    }

                    case AngleAxisLabelOrientation.Spoke:
                    {
                        this._textInstructions.x = position.X;
                        this._textInstructions.y = position.Y;
                        // Spoke and arc angles spread labels evenly over the full circle by
                        // labelCount; with 8 labels and no offset, label 3 is at 135 degrees.
                        var angle = (i + offset) * 360f / labelCount;
                        // Labels between 90 and 270 degrees turn a further 180 so they don't read
                        // upside down; 135 becomes 315.
                        this._textInstructions.degrees = angle > 90 && angle < 270 ? angle + 180 : angle;
                        this._textInstructions.Draw(canvas, ctx);
                        break;
                    }

                    case AngleAxisLabelOrientation.Arc:
                    {
                        // The arc angle is 360 minus the spoke angle, in radians, and the last
                        // argument passes whether position.Y is less than centerY.
                        canvas.DrawCenteredArcText(ctx, polar.centerX, polar.centerY, label, polar.DistanceFromCenter(labelRadius), CPMathUtility.ConvertDegreesToRadians(360f - (i + offset) * 360f / labelCount), this._textInstructions.textColor, this._textInstructions.font, this._textInstructions.fontSize, position.Y < polar.centerY);
                        break;
                    }

                }
            }
        }
    }
    
}
