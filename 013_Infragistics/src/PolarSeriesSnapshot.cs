using System;
using System.Collections.Generic;
namespace Infragistics
{
/// <summary>
/// Series snapshot for polar chart (radius axis vs. angle axis).
/// Inherits all the general properties from base series snapshot.
/// <seealso cref="SeriesSnapshotBase"/>
/// </summary>
public class PolarSeriesSnapshot : SeriesSnapshotBase
{
/// <summary>
/// Padding around the free-standing radius axis.
/// </summary>
public const int FreeStandingAxisPadding = 5;
/// <summary>
/// Center of drawn circle on X-axis.
/// </summary>
public float centerX;
/// <summary>
/// Center of drawn circle on Y-axis.
/// </summary>
public float centerY;
/// <summary>
/// Area available for drawing (minimum of canvasFrameWidth and canvasFrameHeight).
/// </summary>
public float availableSize;
/// <summary>
/// Radius of drawn circle.
/// </summary>
public float radius;
/// <summary>
/// Radius factor (0.0 through 1.0) used to calculate space reserved for axis labels.
/// </summary>
public float radiusFactor;
/// <summary>
/// Actual radius factor used taking into account free-standing radius axis.
/// </summary>
public float actualRadiusFactor;
/// <summary>
/// Area represented by inner circle described as percentage of real radius (0.0 through 1.0).
/// </summary>
public float innerExtent;
/// <summary>
/// Minimum angle axis value.
/// </summary>
public float angleAxisMin;
/// <summary>
/// Maximum angle axis value.
/// </summary>
public float angleAxisMax;
/// <summary>
/// Minimum radius axis value.
/// </summary>
public float radiusAxisMin;
/// <summary>
/// Maximum radius axis value.
/// </summary>
public float radiusAxisMax;
/// <summary>
/// User-supplied minimum angle axis value.
/// </summary>
public float userAngleAxisMin;
/// <summary>
/// User-supplied maximum angle axis value.
/// </summary>
public float userAngleAxisMax;
/// <summary>
/// User-supplied minimum radius axis value.
/// </summary>
public float userRadiusAxisMin;
/// <summary>
/// User-supplied maximum radius axis value.
/// </summary>
public float userRadiusAxisMax;
/// <summary>
/// True if minimum angle axis value has been overriden by user.
/// </summary>
public bool angleAxisMinFixed;
/// <summary>
/// True if maximum angle axis value has been overriden by user.
/// </summary>
public bool angleAxisMaxFixed;
/// <summary>
/// True if minimum radius axis value has been overriden by user.
/// </summary>
public bool radiusAxisMinFixed;
/// <summary>
/// True if maximum radius axis value has been overriden by user.
/// </summary>
public bool radiusAxisMaxFixed;
/// <summary>
/// True if angle axis is logarithmic.
/// </summary>
public bool angleAxisIsLogarithmic;
/// <summary>
/// True if radius axis is logarithmic.
/// </summary>
public bool radiusAxisIsLogarithmic;
/// <summary>
/// Logarithm base in case angle axis is logarithmic.
/// </summary>
public int angleAxisLogBase;
/// <summary>
/// Logarithm base in case radius axis is logarithmic.
/// </summary>
public int radiusAxisLogBase;
/// <summary>
/// True if bubbles should be drawn in relative size to the maximum value.
/// </summary>
public bool useRadiusScale;
/// <summary>
/// Minimum bubble radius.
/// </summary>
public float minBubbleRadius;
/// <summary>
/// Maximum bubble radius.
/// </summary>
public float maxBubbleRadius;
/// <summary>
/// Minimum marker radius value.
/// </summary>
public float minMarkerRadiusValue;
/// <summary>
/// Maximum marker radius value.
/// </summary>
public float maxMarkerRadiusValue;
/// <summary>
/// Maximum number of labels on radius axis calculated based on series area.
/// </summary>
public int numberOfMaxRadiusAxisLabels;
/// <summary>
/// Maximum number of labels on angle axis calculated based on series area.
/// </summary>
public int numberOfMaxAngleAxisLabels;
/// <summary>
/// Step size (interval) used to draw radius axis labels and calculate actual radius axis values.
/// </summary>
public float radiusAxisStepSize;
/// <summary>
/// Step size (interval) used to draw angle axis labels and calculate actual angle axis values.
/// </summary>
public float angleAxisStepSize;
/// <summary>
/// Orientation of angle axis labels relative to spokes.
/// </summary>
public AngleAxisLabelOrientation angleAxisLabelOrientation;
/// <summary>
/// Offset between axis labels and the axis (labelTextHeight / 8)
/// and offset between radius axis labels and the circle frame (labelTextHeight).
/// </summary>
public float labelExtent;
/// <summary>
/// Maximum text width of radius axis labels.
/// </summary>
public float radiusAxisTextWidth;
/// <summary>
/// Maximum text height of radius axis labels.
/// </summary>
public float radiusAxisTextHeight;
/// <summary>
/// Maximum text width of angle axis labels.
/// </summary>
public float angleAxisTextWidth;
/// <summary>
/// Maximum text height of angle axis labels.
/// </summary>
public float angleAxisTextHeight;
/// <summary>
/// Resolved visibility of free-standing radius axis based on available height/width and location.
/// </summary>
public bool resolvedFreeStandingRadiusAxisVisible;
/// <summary>
/// Location of free-standing radius axis.
/// </summary>
public RadiusAxisLocation freeStandingRadiusAxisLocation;
/// <summary>
/// Orientation of free-standing radius axis.
/// </summary>
public Orientation freeStandingRadiusAxisOrientation;
/// <summary>
/// Free-standing radius axis frame X.
/// </summary>
public float radiusAxisFrameX;
/// <summary>
/// Free-standing radius axis frame Y.
/// </summary>
public float radiusAxisFrameY;
/// <summary>
/// Free-standing radius axis frame width.
/// </summary>
public float radiusAxisFrameWidth;
/// <summary>
/// Free-standing radius axis frame height.
/// </summary>
public float radiusAxisFrameHeight;
#region Snapshot Copy/Transition
/// <summary>
/// Creates a new instance of PolarSeriesSnapshot.
/// </summary>
/// <param name="contextId">Snapshot context ID.</param>
/// <param name="setDefaults">True if default values should be set. Used in case this object
/// will be recycled to avoid overhead of setting too many values.</param>
public PolarSeriesSnapshot(string contextId, bool setDefaults)
: base(contextId, setDefaults)
{
// When recycling (setDefaults false), every field keeps its previous contents until the Calculate*
// steps overwrite it.
if (setDefaults)
{
radiusFactor = 1.0f;
innerExtent = 0.2f;
useRadiusScale = false;
// NaN means the value has not been set. The user axis limits below follow the same rule and are
// tested with IsNaN in CalculateStructInfo.
minBubbleRadius = maxBubbleRadius = float.NaN;

userAngleAxisMin = userAngleAxisMax = userRadiusAxisMin = userRadiusAxisMax = float.NaN;
radiusAxisIsLogarithmic = angleAxisIsLogarithmic = false;
radiusAxisLogBase = angleAxisLogBase = 10;
// Scaled by screen density so the gap between labels and axis looks the same on any DPI.
labelExtent = 10 * density;
resolvedFreeStandingRadiusAxisVisible = true;
freeStandingRadiusAxisLocation = RadiusAxisLocation.TopRight;
freeStandingRadiusAxisOrientation = Orientation.Vertical;
}
}
/// <summary>
/// Copies all properties from this instance to another snapshot instance in case transition animation is needed.
/// </summary>
/// <param name="snapshot">Snapshot object to copy all our properties to.</param>
public override void CopyTo(SnapshotBase snapshot)
{
base.CopyTo(snapshot);
// The target must be a PolarSeriesSnapshot; any other type throws InvalidCastException here.
PolarSeriesSnapshot polarSnapshot = (PolarSeriesSnapshot)snapshot;
polarSnapshot.centerX = centerX;
polarSnapshot.centerY = centerY;
polarSnapshot.radius = radius;
polarSnapshot.availableSize = availableSize;
polarSnapshot.radiusFactor = radiusFactor;

polarSnapshot.actualRadiusFactor = actualRadiusFactor;
polarSnapshot.innerExtent = innerExtent;
polarSnapshot.radiusAxisMin = radiusAxisMin;
polarSnapshot.radiusAxisMax = radiusAxisMax;
polarSnapshot.angleAxisMin = angleAxisMin;
polarSnapshot.angleAxisMax = angleAxisMax;
polarSnapshot.userRadiusAxisMin = userRadiusAxisMin;
polarSnapshot.userRadiusAxisMax = userRadiusAxisMax;
polarSnapshot.userAngleAxisMin = userAngleAxisMin;
polarSnapshot.userAngleAxisMax = userAngleAxisMax;
polarSnapshot.useRadiusScale = useRadiusScale;
polarSnapshot.minBubbleRadius = minBubbleRadius;
polarSnapshot.maxBubbleRadius = maxBubbleRadius;
polarSnapshot.minMarkerRadiusValue = minMarkerRadiusValue;
polarSnapshot.maxMarkerRadiusValue = maxMarkerRadiusValue;
polarSnapshot.numberOfMaxRadiusAxisLabels = numberOfMaxRadiusAxisLabels;
polarSnapshot.numberOfMaxAngleAxisLabels = numberOfMaxAngleAxisLabels;

polarSnapshot.radiusAxisStepSize = radiusAxisStepSize;
polarSnapshot.angleAxisStepSize = angleAxisStepSize;
polarSnapshot.angleAxisIsLogarithmic = angleAxisIsLogarithmic;
polarSnapshot.radiusAxisIsLogarithmic = radiusAxisIsLogarithmic;
polarSnapshot.angleAxisLogBase = angleAxisLogBase;
polarSnapshot.radiusAxisLogBase = radiusAxisLogBase;
polarSnapshot.angleAxisLabelOrientation = angleAxisLabelOrientation;
polarSnapshot.labelExtent = labelExtent;
polarSnapshot.radiusAxisTextWidth = radiusAxisTextWidth;
polarSnapshot.radiusAxisTextHeight = radiusAxisTextHeight;
polarSnapshot.angleAxisTextWidth = angleAxisTextWidth;
polarSnapshot.angleAxisTextHeight = angleAxisTextHeight;
polarSnapshot.resolvedFreeStandingRadiusAxisVisible = resolvedFreeStandingRadiusAxisVisible;
polarSnapshot.freeStandingRadiusAxisLocation = freeStandingRadiusAxisLocation;
polarSnapshot.freeStandingRadiusAxisOrientation = freeStandingRadiusAxisOrientation;
polarSnapshot.radiusAxisFrameX = radiusAxisFrameX;
polarSnapshot.radiusAxisFrameY = radiusAxisFrameY;
polarSnapshot.radiusAxisFrameWidth = radiusAxisFrameWidth;
polarSnapshot.radiusAxisFrameHeight = radiusAxisFrameHeight;
}
/// <summary>
/// Transitions one set of properties to another.
/// </summary>
/// <param name="newSnapshot">Snapshot object to transition to.</param>
/// <param name="percent">Percentage to transition (0.0 through 1.0).</param>
public override void Transition(SnapshotBase newSnapshot, double percent)
{
base.Transition(newSnapshot, percent);
PolarSeriesSnapshot polarSnapshot = (PolarSeriesSnapshot)newSnapshot;
// Only these continuous values are interpolated. Centre, radius, step sizes, label counts and
// flags are taken straight from the new snapshot, as set by the base Transition or a later
// recalculation.
polarSnapshot.radiusFactor = CPMathUtility.TransitionNativeNumber(radiusFactor, polarSnapshot.radiusFactor, percent);
// we need to take exactly where we are, right now
// as a "from"
// and transition from there to the new one
polarSnapshot.innerExtent = CPMathUtility.TransitionNativeNumber(innerExtent, polarSnapshot.innerExtent, percent);
polarSnapshot.radiusAxisMin = CPMathUtility.TransitionNativeNumber(radiusAxisMin,polarSnapshot.radiusAxisMin, percent);

polarSnapshot.radiusAxisMax = CPMathUtility.TransitionNativeNumber(radiusAxisMax,polarSnapshot.radiusAxisMax, percent);
polarSnapshot.angleAxisMin = CPMathUtility.TransitionNativeNumber(angleAxisMin,polarSnapshot.angleAxisMin, percent);
polarSnapshot.angleAxisMax = CPMathUtility.TransitionNativeNumber(angleAxisMax,polarSnapshot.angleAxisMax, percent);
polarSnapshot.userRadiusAxisMin = CPMathUtility.TransitionNativeNumber(userRadiusAxisMin, polarSnapshot.userRadiusAxisMin, percent);
polarSnapshot.userRadiusAxisMax = CPMathUtility.TransitionNativeNumber(userRadiusAxisMax, polarSnapshot.userRadiusAxisMax, percent);
polarSnapshot.userAngleAxisMin = CPMathUtility.TransitionNativeNumber(userAngleAxisMin, polarSnapshot.userAngleAxisMin, percent);
polarSnapshot.userAngleAxisMax = CPMathUtility.TransitionNativeNumber(userAngleAxisMax, polarSnapshot.userAngleAxisMax, percent);
polarSnapshot.minBubbleRadius = CPMathUtility.TransitionNativeNumber(minBubbleRadius, polarSnapshot.minBubbleRadius, percent);
polarSnapshot.maxBubbleRadius = CPMathUtility.TransitionNativeNumber(maxBubbleRadius, polarSnapshot.maxBubbleRadius, percent);

polarSnapshot.labelExtent = CPMathUtility.TransitionNativeNumber(labelExtent, polarSnapshot.labelExtent, percent);
}
#endregion // Snapshot Copy/Transition
#region Snapshot Calculations
/// <summary>
/// Calculates structure-related values that are not related to size of chart.
/// </summary>
protected override void CalculateStructInfo()
{
base.CalculateStructInfo();
if (seriesCount > 0)
{
maxMarkerRadiusValue = 0;
minMarkerRadiusValue = float.MaxValue;
// The min and max are set to opposite extremes so the first series processed in
// CalculateAxisMinMax replaces them.
radiusAxisMin = angleAxisMin = float.MaxValue;
radiusAxisMax = angleAxisMax = float.MinValue;
// The lowest value of itemCount across all series and stacks wins. If every series has no stack
// keys, it stays at int.MaxValue.
itemCount = int.MaxValue;
sideBySideSeriesCount = 0;
for (int i = 0; i < seriesCount; i++)
{
SeriesObject series = (SeriesObject)seriesList[i];
if (series.labels != null)
{
labels = series.labels;
longestLabel = series.longestLabel;
}
for (int j = 0; j < series.stackKeys.Count; j++)
{
double[] data = (double[])series.data[j];
// we need to work with the shortest series available
itemCount = Math.Min(itemCount, data.Length);
}
CalculateAxisMinMax(series);
}
}
// radial chart needs some min-max adjustments
if (angleAxisMin == angleAxisMax)
{
// A zero-width range would make the (max - min) divisions in DistanceFromCenter and
// CalculateXYPosition divide by zero, so a flat range is widened by one on each side.
angleAxisMin--;
angleAxisMax++;
}
if (radiusAxisMin == radiusAxisMax)
{
radiusAxisMin--;
radiusAxisMax++;
}

// In 100% stack mode the computed range wins, and user limits are ignored.
if (!actualStack100ModeEnabled)
{
// user has requested custom axis range
if (!double.IsNaN(userAngleAxisMin))
{
angleAxisMinFixed = true;
angleAxisMin = userAngleAxisMin;
}
if (!double.IsNaN(userAngleAxisMax))
{
angleAxisMaxFixed = true;
angleAxisMax = userAngleAxisMax;
}
if (!double.IsNaN(userRadiusAxisMin))
{
radiusAxisMinFixed = true;
radiusAxisMin = userRadiusAxisMin;
}
if (!double.IsNaN(userRadiusAxisMax))
{
radiusAxisMaxFixed = true;
radiusAxisMax = userRadiusAxisMax;
}
}
}
/// <summary>
/// Calculates text-related values that are not related to size of chart.
/// </summary>
protected override void CalculateFontInfo()
{
base.CalculateFontInfo();
// create a new value format from measure axis value format
bool useSecondary = useSecondaryAxisValueFormat;
CPMKFormattingType measureValueFormat = useSecondary
? secondaryAxisValueFormatMKFormatting
: primaryAxisValueFormatMKFormatting;
FormatSettingsNegativeNumberMode measureValueFormatNegativeMode = useSecondary
? secondaryAxisValueFormatNegativeMode
: primaryAxisValueFormatNegativeMode;
FormatSettingsNumberType measureValueFormatType = useSecondary
? secondaryAxisValueFormatType
: primaryAxisValueFormatType;
int measureValueFormatFractionDigits = useSecondary
? secondaryAxisValueFormatFractionDigits
: primaryAxisValueFormatFractionDigits;
string measureValueFormatCurrencySymbol = useSecondary
? secondaryAxisValueFormatCurrencySymbol
: primaryAxisValueFormatCurrencySymbol;
bool measureValueFormatShowGroupingSeparator = useSecondary
? secondaryAxisValueFormatShowGroupingSeparator
: primaryAxisValueFormatShowGroupingSeparator;
string measureValueFormatLocale = useSecondary
? secondaryAxisValueFormatLocale
: primaryAxisValueFormatLocale;
//if there were no values in the range provided by the data source
//just put a temporary label there to make sure none of the calculation fail
string longestText = longestLabel == null ? "temp" : longestLabel;
NativeSize sz = NativeUtility.Utility().MeasureText(longestText, fontName, fontSize);
labelTextHeight = sz.Height;
maxLabelWidth = sz.Width;
radiusAxisTextWidth = radiusAxisTextHeight = 0;
// Radius labels are always formatted with the primary axis format. Only the angle labels below
// switch to the secondary format.
string formattedText = ChartsUtility.LabelForValue(radiusAxisMax, primaryAxisValueFormatMKFormatting,
primaryAxisValueFormatNegativeMode, primaryAxisValueFormatType, primaryAxisValueFormatFractionDigits,
primaryAxisValueFormatShowGroupingSeparator, primaryAxisValueFormatCurrencySymbol, measureValueFormatLocale);
string formattedText2 = ChartsUtility.LabelForValue(radiusAxisMin, primaryAxisValueFormatMKFormatting,
primaryAxisValueFormatNegativeMode, primaryAxisValueFormatType, primaryAxisValueFormatFractionDigits,
primaryAxisValueFormatShowGroupingSeparator, primaryAxisValueFormatCurrencySymbol, measureValueFormatLocale);
NativeSize radiusSz = NativeUtility.Utility().MeasureText(formattedText, fontName, fontSize);
NativeSize radiusSz2 = NativeUtility.Utility().MeasureText(formattedText2, fontName, fontSize);
radiusAxisTextWidth = Math.Max(radiusSz.Width, radiusSz2.Width);
radiusAxisTextHeight = labelTextHeight;
angleAxisTextWidth = angleAxisTextHeight = 0;
formattedText = ChartsUtility.LabelForValue(angleAxisMax, measureValueFormat,
measureValueFormatNegativeMode, measureValueFormatType, measureValueFormatFractionDigits,
measureValueFormatShowGroupingSeparator, measureValueFormatCurrencySymbol, measureValueFormatLocale);
formattedText2 = ChartsUtility.LabelForValue(angleAxisMin, measureValueFormat,
measureValueFormatNegativeMode, measureValueFormatType, measureValueFormatFractionDigits,
measureValueFormatShowGroupingSeparator, measureValueFormatCurrencySymbol, measureValueFormatLocale);
NativeSize angleSz = NativeUtility.Utility().MeasureText(formattedText, fontName, fontSize);
NativeSize angleSz2 = NativeUtility.Utility().MeasureText(formattedText2, fontName, fontSize);
angleAxisTextWidth = Math.Max(angleSz.Width, angleSz2.Width);
angleAxisTextHeight = labelTextHeight;
// For a polar chart the longest angle label stands in for the category label width used in the
// layout.
if (mode == ChartAxisMode.NumericRadiusNumericValue)
{
longestLabel = (angleSz.Width > angleSz2.Width) ? formattedText : formattedText2;
maxLabelWidth = angleAxisTextWidth;
}
}
/// <summary>
/// Calculates size-related values.
/// </summary>
protected override void CalculateSizeInfo()
{
base.CalculateSizeInfo();
// The centre is the midpoint of the area to the right of and below the legend offsets. It is fixed
// before the free-standing axis trims the frame, so the circle stays centred in that area.
centerX = legendLeftOffset + ((Width - legendLeftOffset) / 2);
centerY = legendTopOffset + ((Height - legendTopOffset) / 2);
float canvasFrameX0 = legendLeftOffset;
float canvasFrameY0 = legendTopOffset;
float canvasFrameX1 = Width - legendLeftOffset;
float canvasFrameY1 = Height - legendTopOffset;
int length = itemCount;
float spacing = 0f;
float categoryLength = 0f;
float centerRadius = 0f;
radiusAxisFrameX = 0f;
radiusAxisFrameY = 0f;
radiusAxisFrameWidth = 0f;
radiusAxisFrameHeight = 0f;
// radius axis is displayed as frame around the canvas area
resolvedFreeStandingRadiusAxisVisible = true;
// A wide area puts the free-standing axis beside the circle, vertically. A tall area puts it above
// or below, horizontally. Its thickness is the radius label width either way.
if (canvasFrameX1 > canvasFrameY1)
{
freeStandingRadiusAxisOrientation = Orientation.Vertical;
radiusAxisFrameWidth = radiusAxisTextWidth + FreeStandingAxisPadding;
// The axis is dropped if it would take more than a quarter of the span, then trimmed twice to keep
// the circle centred. With a span of 400, an axis wider than 100 is hidden.
if (radiusAxisFrameWidth > canvasFrameX1 / 4)
{
resolvedFreeStandingRadiusAxisVisible = false;
radiusAxisFrameWidth = 0;
}
else
{
canvasFrameX1 -= 2 * radiusAxisFrameWidth;
canvasFrameX0 += radiusAxisFrameWidth;
}
}
else
{
freeStandingRadiusAxisOrientation = Orientation.Horizontal;
radiusAxisFrameHeight = radiusAxisTextWidth + FreeStandingAxisPadding;
if (radiusAxisFrameHeight > canvasFrameY1 / 4)
{
resolvedFreeStandingRadiusAxisVisible = false;
radiusAxisFrameHeight = 0;
}
else
{
canvasFrameY1 -= 2 * radiusAxisFrameHeight;
canvasFrameY0 += radiusAxisFrameHeight;
}
}
bool isFreeStanadingVerticalAxis = freeStandingRadiusAxisOrientation == Orientation.Vertical;
float canvasSize = Math.Min(canvasFrameX1, canvasFrameY1);
float radiusCalc = canvasSize / 2;
float lengthCalc = 0;
float lengthHoriz = 0;
float lengthVert = 0;
switch (mode)
{
case ChartAxisMode.NumericRadiusCategoryValue:
{
categoryLength = 360;
// This is the circumference left after label space is reserved; each item gets an equal arc. If
// arc per item is wider than the widest label, labels follow the arc.
float circlePerimiter = (float)Math.PI * (radiusFactor * canvasSize - labelTextHeight * 2);
float autoSize = circlePerimiter / (itemCount);
float autoSizeHoriz = maxLabelWidth;
// The sagitta of one item's angular slot at half the canvas size. When it is taller than the label
// text, horizontal labels fit between neighbours; otherwise labels run along the spokes.
double theta = (Math.Sin(Math.PI / 2) * (canvasSize / 2)) - (Math.Sin(Math.PI / 2 - 360d / itemCount * Math.PI / 180) * (canvasSize / 2));
// Labels are dropped when there are none or when they would use more than 75% of the half-size.
if (labels == null || labels.Count == 0 || (maxLabelWidth + labelExtent) / (canvasSize / 2) > 0.75f)
{
angleAxisLabelOrientation = AngleAxisLabelOrientation.NoLabels;
actualRadiusFactor = radiusFactor;
if (radiusFactor == 1.0
&& (resolvedFreeStandingRadiusAxisVisible || Height <= Width))
{
// give some room for the free-standing radius axis (ASSOC-19736)
// or if we have short and wide chart without labels (ASSOC-21829)
actualRadiusFactor = 0.9f;
}
lengthCalc = canvasSize / 2 * actualRadiusFactor;
}
else if (autoSize > autoSizeHoriz)
{
angleAxisLabelOrientation = AngleAxisLabelOrientation.Arc;
lengthCalc = Math.Min(canvasFrameY1 / 2 - labelTextHeight, canvasFrameX1 / 2 - labelTextHeight) - labelExtent;
actualRadiusFactor = (radiusFactor - (labelTextHeight + labelExtent) / (canvasSize / 2));
lengthHoriz = lengthVert = labelTextHeight + labelExtent;
}
else if (theta > labelTextHeight)
{
angleAxisLabelOrientation = AngleAxisLabelOrientation.Horizontal;
lengthCalc = Math.Min(canvasFrameY1 / 2 - labelTextHeight, (canvasFrameX1 / 2) - maxLabelWidth) - labelExtent;
lengthHoriz = maxLabelWidth + labelExtent;
lengthVert = labelTextHeight + labelExtent;
actualRadiusFactor = (radiusFactor - (float)(1.0f - (lengthCalc) / (canvasSize / 2)));
}
else
{
angleAxisLabelOrientation = AngleAxisLabelOrientation.Spoke;
lengthCalc = Math.Min(canvasFrameY1 / 2 - maxLabelWidth, (canvasFrameX1 / 2) - maxLabelWidth) - labelExtent;
lengthHoriz = lengthVert = maxLabelWidth + labelExtent;
actualRadiusFactor = (radiusFactor - (maxLabelWidth + labelExtent) / (canvasSize / 2));
}
// The label height is converted to degrees on the category circle. It sets how many categories
// each label spans when itemSize is smaller.
spacing = (labelTextHeight / ((float)Math.PI * canvasSize * actualRadiusFactor)) * 360;
radius = canvasSize / 2 * actualRadiusFactor;
}
break;
case ChartAxisMode.NumericRadiusNumericValue:
case ChartAxisMode.CategoryRadiusNumericValue:
{
if ((maxLabelWidth + labelExtent) / (canvasSize / 2) > 0.75f)
{
angleAxisLabelOrientation = AngleAxisLabelOrientation.NoLabels;
actualRadiusFactor = radiusFactor;
if (radiusFactor == 1.0
&& (resolvedFreeStandingRadiusAxisVisible || Height <= Width))
{
// give some room for the free-standing radius axis (ASSOC-19736)
// or if we have short and wide chart without labels (ASSOC-21829)
actualRadiusFactor = 0.9f;
}
lengthCalc = canvasSize / 2 * actualRadiusFactor;
}
else
{
angleAxisLabelOrientation = AngleAxisLabelOrientation.Horizontal;
// moving axis labels for sure, so that we save some space
lengthCalc = Math.Min(canvasFrameY1 / 2 - labelTextHeight, (canvasFrameX1 / 2) - maxLabelWidth) - labelExtent;
lengthHoriz = angleAxisTextWidth + (labelExtent * 1.5f);
// This keeps the circle plus horizontal label margin within half of the canvas.
if (lengthCalc + lengthHoriz > (canvasSize / 2)) lengthCalc = (canvasSize / 2) - lengthHoriz;
lengthVert = labelTextHeight + labelExtent;
actualRadiusFactor = (radiusFactor - (float)(1.0f - (lengthCalc) / (canvasSize / 2)));
}
radius = canvasSize / 2 * actualRadiusFactor;
spacing = labelTextHeight;
categoryLength = radius;
}
break;
case ChartAxisMode.NumericYCategoryX:
case ChartAxisMode.CategoryYNumericX:
case ChartAxisMode.NumericYNumericX:
// not valid for radial chart
break;
}
// Here the frame is recentred on the circle plus the label margins, replacing the trimmed frame
// used above.
canvasFrameX = centerX - lengthCalc - lengthHoriz;
canvasFrameY = centerY - lengthCalc - lengthVert;
canvasFrameWidth = 2 * (lengthCalc + lengthHoriz);
canvasFrameHeight = 2 * (lengthCalc + lengthVert);
availableSize = Math.Min(canvasFrameWidth, canvasFrameHeight);
if (resolvedFreeStandingRadiusAxisVisible)
{
if (isFreeStanadingVerticalAxis)
{
// The free-standing axis covers only the outer part of the radius, outside the inner circle, so it
// lines up with the radius axis values.
radiusAxisFrameHeight = radius * (1.0f - innerExtent);
}
else
{
radiusAxisFrameWidth = radius * (1.0f - innerExtent);
}
switch (freeStandingRadiusAxisLocation)
{
case RadiusAxisLocation.TopRight:
radiusAxisFrameX = isFreeStanadingVerticalAxis ? canvasFrameX + canvasFrameWidth : centerX + (radius * innerExtent);
radiusAxisFrameY = isFreeStanadingVerticalAxis ? centerY - lengthCalc : canvasFrameY - radiusAxisFrameHeight;
break;
case RadiusAxisLocation.TopLeft:
radiusAxisFrameX = isFreeStanadingVerticalAxis ? canvasFrameX - radiusAxisFrameWidth : centerX - lengthCalc;
radiusAxisFrameY = isFreeStanadingVerticalAxis ? centerY - lengthCalc : canvasFrameY - radiusAxisFrameHeight; 
break;
case RadiusAxisLocation.BottomLeft:
radiusAxisFrameX = isFreeStanadingVerticalAxis ? canvasFrameX - radiusAxisFrameWidth : centerX - lengthCalc;
radiusAxisFrameY = isFreeStanadingVerticalAxis ? centerY + (radius * innerExtent) : canvasFrameY + canvasFrameHeight;
break;
case RadiusAxisLocation.BottomRight:
radiusAxisFrameX = isFreeStanadingVerticalAxis ? canvasFrameX + canvasFrameWidth : centerX + (radius * innerExtent);
radiusAxisFrameY = isFreeStanadingVerticalAxis ? centerY + (radius * innerExtent) : canvasFrameY + canvasFrameHeight;
break;
}
}
// For category mode this is degrees per item (360 / items); for the numeric modes it is pixels of
// radius per item.
itemSize = (categoryLength) / (length);
// When items are narrower than a label, valueInterval thins the labels and items are regrouped to
// that interval. With 8 px items and 20 px labels the interval is 3.
if (itemSize < spacing)
{
valueInterval = (int)Math.Ceiling(spacing / itemSize);
if (valueInterval < 0) valueInterval = 0;
if (valueInterval > 1)
{
float size = valueInterval * itemSize;
length = (int)Math.Round(categoryLength / size);
itemSize = (categoryLength) / (length);
}
}
itemSpacing = itemSize * categorySpacingPercent;
spacing = (categoryLength) - (itemSpacing * (length + 1));
itemSizeWithSpacing = (spacing) / length;
// The spacing and size calculations below divide by sideBySideSeriesCount. If it is still 0 from
// CalculateStructInfo, those results are not finite.
if (sideBySideSeriesCount == 1)
{
itemSpacingSideBySide = 0;
itemSizeSideBySide = itemSizeWithSpacing;
}
else
{
itemSpacingSideBySide = (itemSizeWithSpacing / sideBySideSeriesCount) * 0.1f;
float size = (itemSizeWithSpacing) - (itemSpacingSideBySide * (sideBySideSeriesCount + 1));
itemSizeSideBySide = size / sideBySideSeriesCount;
}
}
/// <summary>
/// Calculates position-related values.
/// </summary>
protected override void CalculatePositionInfo()
{
base.CalculatePositionInfo();
}
/// <summary>
/// Calculates data-related values.
/// </summary>
protected override void CalculateDataInfo()
{
base.CalculateDataInfo();
// A zero interval means nothing can be laid out, so the index range is cleared to make the loops
// empty.
if (valueInterval == 0)
{
// skip chart with 0 width/height
startIndex = endIndex = labelInterval = 0;
return;
}
startIndex = 0;
endIndex = itemCount - 1;
}
/// <summary>
/// Calculates data axis min and max values.
/// </summary>
/// <param name="series">Series object currently being processed</param>
protected override void CalculateAxisMinMax(SeriesObject series)
{
// Series outside the stack family would distort the 0–100% range, so they are left out.
if (actualStack100ModeEnabled && !series.IsStackSeries())
{
// in 100% Stack modes don't take into account values if series type is not part of Stack family
return;
}
base.CalculateAxisMinMax(series);
radiusAxisMin = (float)Math.Min(radiusAxisMin, currentAxisMin);
radiusAxisMax = (float)Math.Max(radiusAxisMax, currentAxisMax);
if (mode == ChartAxisMode.NumericRadiusNumericValue)
{
// polar, we have two axis, measure and category
angleAxisMin = (float)Math.Min(angleAxisMin, series.minValues[1]);
angleAxisMax = (float)Math.Max(angleAxisMax, series.maxValues[1]);
if (series.type == CombinedDataItemType.Bubble)
{
minMarkerRadiusValue = Math.Min(minMarkerRadiusValue, (float)(series.minValues[2]));
maxMarkerRadiusValue = Math.Max(maxMarkerRadiusValue, (float)(series.maxValues[2]));
}
}
if (mode == ChartAxisMode.NumericRadiusCategoryValue)
{
// just do from start (0) to item count
angleAxisMin = startIndex;
angleAxisMax = itemCount;
}
}
/// <summary>
/// Calculates snapshot data after VIF core has calculated raw values.

/// </summary>
protected override void CalculateSubsetData()
{
base.CalculateSubsetData();
}

/// <summary>
/// Calculates snapshot data for spline series after VIF core has calculated raw values.
/// </summary>
protected override void CalculateSplineData()
{
base.CalculateSplineData();
}

/// <summary>
/// Calculates number of points for trendline series.
/// </summary>
public override int CalculateNumberOfTrendlinePoints(int trendlineIndex)
{
base.CalculateNumberOfTrendlinePoints(trendlineIndex);

SeriesObject ser = (SeriesObject)seriesList[trendlineIndex];
int beginIndex = startIndex;
int endIndex = this.endIndex;
if (TrendCalculators.IsFitTrendline(ser.trendlineType))
{
// One trendline point per item would look jagged on a large circle. This scale is the item
// distance per point, set so that points fall about every half pixel of arc length. For example,
// 100 items on a radius of 200 gives a step of 0.159 items and about 628 points.
float radScale = 2 * (endIndex - beginIndex) / (2 * (float)Math.PI * radius);
return (int)Math.Ceiling((endIndex - beginIndex) / (radScale * valueInterval));
}
// For non-fit trendlines there is one point per shown interval of items. Integer division drops a
// partial last interval.
return (endIndex - beginIndex + 1) / valueInterval;
}

/// <summary>
/// Calculates data points for trendline series.
/// </summary>
public override void CalculateTrendlineData(int trendlineIndex, float[] trendPointsX, float[] trendPointsY)
{
base.CalculateTrendlineData(trendlineIndex, trendPointsX, trendPointsY);

ItemLayoutInfo itemLayout = new ItemLayoutInfo();
SeriesObject ser = (SeriesObject)seriesList[trendlineIndex];
if (ser.trendlinePeriod == -1)
return;

bool isFit = TrendCalculators.IsFitTrendline(ser.trendlineType);
int beginIndex = startIndex;
int endIndex = this.endIndex;
// Starting one item early, when possible, lets the line enter the visible range from the previous
// item.
if (beginIndex > 0)
beginIndex--;
if (isFit)
{
float radScale = 2 * (endIndex - beginIndex) / (2 * (float)Math.PI * radius);
float i = beginIndex;
for (int index = 0; index < trendPointsX.Length; index++)
{
// The trend is evaluated at the interval-scaled index, and the result is placed at the centre of
// the item's angular slot (+0.5).
float yVal = (float)TrendlineEvaluate(ser.trendlineType, ser.trendlineData, i * valueInterval);
NativePoint p = CalculateXYPosition(yVal, i + 0.5f);
trendPointsX[index] = p.X;
trendPointsY[index] = p.Y;
i += radScale;
}
}
else
{
for (int i = beginIndex, index = 0; index < trendPointsX.Length; i += valueInterval, index++)
{
int labelIndex = AdjustIndexForInterval(i);
double val = TrendValueForItem(i, trendlineIndex);
// The first missing trend value ends the line. Any array slots left after it keep whatever values
// they held before.
if (double.IsNaN(val))
break;
CalculateCategoryBounds(itemLayout, labelIndex, -1, val, ser);
trendPointsX[index] = itemLayout.valueLocationX;
trendPointsY[index] = itemLayout.valueLocationY;
}
}
}

/// <summary>
/// Called last in series snapshot calculations to finish up and override any
/// other calculations.
/// </summary>
protected override void FinishCalculations()
{
base.FinishCalculations();

// Largest bubble or marker radius that spills past the low end (Num) and past the high end (Val)
// of the radius axis, in pixels. These feed the range widening after the loop.
double maxBubbleRadiusNum = 0, maxBubbleRadiusVal = 0;
// One radius label fits in roughly three text heights of the ring between the inner circle and the
// outer edge. With radius 200, innerExtent 0.2 and a text height of 16, that gives (int)(160 / 16
// / 3) = 3 labels.
numberOfMaxRadiusAxisLabels = (int)((radius * (1 - innerExtent)) / (labelTextHeight) / 3d);
numberOfMaxAngleAxisLabels = (int)(Math.PI * availableSize / (labelTextHeight) / 3);
// Kept at one or more, because it becomes a divisor of the radius range when the step size is
// worked out below.
if (numberOfMaxRadiusAxisLabels == 0) numberOfMaxRadiusAxisLabels = 1;
// A category angle axis can show at most one label per item and no more than 360. A numeric angle
// axis is held to 10 labels.
if (mode == ChartAxisMode.NumericRadiusCategoryValue)
numberOfMaxAngleAxisLabels = Math.Min(itemCount, 360);
else numberOfMaxAngleAxisLabels = Math.Min(numberOfMaxAngleAxisLabels, 10);

int seriesCount = seriesList.Count;
for (int i = 0; i < seriesCount; i++)
{
SeriesObject series = (SeriesObject)seriesList[i];
// Axis ends are measured along the positive X direction from the centre. The overhang tests below
// only need to compare distances, so the direction does not matter.
double radiusAxisMinCoord = centerX + DistanceFromCenter(radiusAxisMin);
double radiusAxisMaxCoord = centerX + DistanceFromCenter(radiusAxisMax);
if (series.type == CombinedDataItemType.Bubble)
{
double[] radiusData = (double[])series.data[0];
double[] magnitudes = (double[])series.data[2];
for (int j = 0; j < magnitudes.Length; j++)
{
// calculate overlapping bubble sizes
double xPos = centerX + DistanceFromCenter((float)radiusData[j]);
double bubbleSize = magnitudes[j];
// With radius scaling, the raw magnitude is mapped linearly from the marker value range onto the
// min/max bubble radius range before the overhang test. Otherwise the magnitude is used directly
// as a pixel radius.
if (useRadiusScale)
bubbleSize = CPMathUtility.GetLinearSize(minMarkerRadiusValue, maxMarkerRadiusValue, minBubbleRadius, maxBubbleRadius, bubbleSize);
if (xPos - bubbleSize < radiusAxisMinCoord)
{
maxBubbleRadiusNum = Math.Max(maxBubbleRadiusNum, bubbleSize);
}
if (xPos + bubbleSize > radiusAxisMaxCoord)
{
maxBubbleRadiusVal = Math.Max(maxBubbleRadiusVal, bubbleSize);
}
}
}
if (series.type == CombinedDataItemType.Spline
|| series.type == CombinedDataItemType.SplineArea)
{
// Spline tangents can bulge past the data values, so the radius range is widened to keep the curve
// inside the axis.
radiusAxisMin = Math.Min(radiusAxisMin, series.splineMinTangentValue);
radiusAxisMax = Math.Max(radiusAxisMax, series.splineMaxTangentValue);
}
if (series.type == CombinedDataItemType.Scatter
|| series.type == CombinedDataItemType.ScatterLine
|| series.type == CombinedDataItemType.ScatterOutlier)
{
// Scatter markers overhang both ends by the marker radius, whatever their value.
maxBubbleRadiusNum = Math.Max(maxBubbleRadiusNum, markerRadius);
maxBubbleRadiusVal = Math.Max(maxBubbleRadiusVal, markerRadius);
}
}
// Both the lower and the upper bubble overhang come out of one radius, so the value range is
// widened in proportion. With a range of 100, a radius of 200 and overhangs of 10 and 10, range =
// 100 * 200 / 180 ≈ 111.1, the minimum drops by about 5.6 and the maximum rises by about 5.6. If
// the overhangs add up to the radius or more, the divisor is zero or negative.
double range = (radiusAxisMax - radiusAxisMin) * radius / (radius - (maxBubbleRadiusNum + maxBubbleRadiusVal));
radiusAxisMin -= (float)(maxBubbleRadiusNum / radius * range);
radiusAxisMax += (float)(maxBubbleRadiusVal / radius * range);
// The rounding is done before the step size is derived, so the step is computed from the rounded
// span.
double[] result = CPMathUtility.CalculateRoundRange(radiusAxisMin, radiusAxisMax, false, false);
radiusAxisMin = (float)result[0];
radiusAxisMax = (float)result[1];
result = CPMathUtility.CalculateRoundRange(angleAxisMin, angleAxisMax, false, false);
angleAxisMin = (float)result[0];
angleAxisMax = (float)result[1];
radiusAxisStepSize = (float)CPMathUtility.NiceNumber((radiusAxisMax - radiusAxisMin) / numberOfMaxRadiusAxisLabels, false, primaryAxisValueFormatFractionDigits, actualStack100ModeEnabled);
angleAxisStepSize = (float)CPMathUtility.NiceNumber((angleAxisMax - angleAxisMin) / numberOfMaxAngleAxisLabels, false);
if (radiusAxisStepSize > 0)
{
// make sure the last axis label doesn't go off of the axis
double valExtent = radiusAxisMin / radiusAxisStepSize;
int valExtentInt = (int)valExtent;
if (valExtentInt != valExtent)
{
valExtentInt -= (radiusAxisMin < 0) ? 1 : 0;
radiusAxisMin = valExtentInt * radiusAxisStepSize;
}
// The maximum snaps up to a multiple of the step. Truncation rounds a positive value down, so one
// step is added back; a negative value is already rounded up by truncation.
valExtent = radiusAxisMax / radiusAxisStepSize;
valExtentInt = (int)valExtent;
if (valExtent != valExtentInt)
{
valExtentInt += !(radiusAxisMax < 0) ? 1 : 0;
radiusAxisMax = valExtentInt * radiusAxisStepSize;
}
// Recounted from the snapped range, so each label falls exactly on a step.
numberOfMaxRadiusAxisLabels = (int)((radiusAxisMax - radiusAxisMin) / radiusAxisStepSize);
}
if (angleAxisStepSize > 0)
{
// make sure the last axis label doesn't go off of the axis
double valExtent = angleAxisMin / angleAxisStepSize;
int valExtentInt = (int)valExtent;
if (valExtentInt != valExtent)
{
valExtentInt -= (angleAxisMin < 0) ? 1 : 0;
angleAxisMin = valExtentInt * angleAxisStepSize;
}
valExtent = angleAxisMax / angleAxisStepSize;
valExtentInt = (int)valExtent;
if (valExtent != valExtentInt)
{
valExtentInt += !(angleAxisMax < 0) ? 1 : 0;
angleAxisMax = valExtentInt * angleAxisStepSize;
}
numberOfMaxAngleAxisLabels = (int)((angleAxisMax - angleAxisMin) / angleAxisStepSize);
}
}
/// <summary>
/// Invalidates all calculations.
/// </summary>
public override void Invalidate()
{
//don't calculate a size with width or height of 0, these values mess up the polar chart calculations
if (Width == 0 || Height == 0)
return;
base.Invalidate();
}
#endregion // Snapshot Calculations
#region Snapshot Coordinates Calculation
/// <summary>
/// Returns true if series is polar.
/// </summary>
public override bool IsPolar()
{
return true;
}
/// <summary>
/// Returns distance from center for given value on radius axis.
/// </summary>
/// <param name="value">Radius axis value.</param>
public float DistanceFromCenter(float value)
{
double min = radiusAxisMin;
double max = radiusAxisMax;
double numval = value;
// Log scaling needs a base above 1. Otherwise the values are mapped linearly.
if (radiusAxisIsLogarithmic && radiusAxisLogBase > 1)
{
min = CPMathUtility.ConvertToLogarithmic(radiusAxisMin, radiusAxisLogBase);
max = CPMathUtility.ConvertToLogarithmic(radiusAxisMax, radiusAxisLogBase);
numval = CPMathUtility.ConvertToLogarithmic(value, radiusAxisLogBase);
}
float valuepercent = (float)((numval - min) / (max - min));
// Values map onto the ring between the inner circle and the outer radius. With radius 200 and
// innerExtent 0.2, the axis minimum sits at 40 px and the maximum at 200 px.
return radius * innerExtent + radius * (1.0f - innerExtent) * valuepercent;
}
/// <summary>
/// Returns relative extent (0 to 1) for given value on radius axis.
/// </summary>
/// <param name="value">Radius axis value.</param>
public float GetExtent(float value)
{
double min = radiusAxisMin;
double max = radiusAxisMax;
double numval = value;
if (radiusAxisIsLogarithmic && radiusAxisLogBase > 1)
{
min = CPMathUtility.ConvertToLogarithmic(radiusAxisMin, radiusAxisLogBase);
max = CPMathUtility.ConvertToLogarithmic(radiusAxisMax, radiusAxisLogBase);
numval = CPMathUtility.ConvertToLogarithmic(value, radiusAxisLogBase);
}
float valuepercent = (float)((numval - min) / (max - min));
// This is the same mapping as DistanceFromCenter, given as a fraction of the radius rather than in
// pixels.
return innerExtent + (1.0f - innerExtent) * valuepercent;
}
/// <summary>
/// Returns X/Y position calculated based on given radius axis value and angle axis value.
/// </summary>
/// <param name="radiusAxisValue">Radius axis value.</param>
/// <param name="angleAxisValue">Angle axis value.</param>
public NativePoint CalculateXYPosition(float radiusAxisValue, float angleAxisValue)
{
float xyDistanceFromCenter = DistanceFromCenter(radiusAxisValue);
double min = 0;
double max = 0;
double numval = angleAxisValue;
if (mode == ChartAxisMode.NumericRadiusCategoryValue)
{
min = startIndex;
// Integer division. This angle span has to match the interval-scaled index that trendlines pass
// in.
max = itemCount / valueInterval;
}
if (mode == ChartAxisMode.NumericRadiusNumericValue)
{
min = angleAxisMin;
max = angleAxisMax;
if (angleAxisIsLogarithmic && angleAxisLogBase > 1)
{
min = CPMathUtility.ConvertToLogarithmic(angleAxisMin, angleAxisLogBase);
max = CPMathUtility.ConvertToLogarithmic(angleAxisMax, angleAxisLogBase);
numval = CPMathUtility.ConvertToLogarithmic(angleAxisValue, angleAxisLogBase);
}
}
// Angle zero points along +X and, with Y growing downward on screen, increases clockwise. A full
// turn covers min to max.
double valuePercent = (numval - min) / (max - min);
float angleInRadians = (float)(2 * Math.PI * valuePercent);
float xpos = centerX + xyDistanceFromCenter * (float)Math.Cos(angleInRadians);
float ypos = centerY + xyDistanceFromCenter * (float)Math.Sin(angleInRadians);
return new NativePoint(xpos, ypos);
}
/// <summary>
/// Calculates values shared by all series given radial axis value, side-by-side index, and series.
/// </summary>
public override void CalculateCategoryBounds(ItemLayoutInfo info, int index, int sideBySideIndex, double val, SeriesObject series, double zero)
{
info.value = val;
info.valueIsNegative = val < zero;
if (mode == ChartAxisMode.NumericRadiusCategoryValue)
{
// the length of the category will represent the radial length of the arc
float spacing = sideBySideIndex < 0
? itemSize - itemSpacing / 2
: itemSizeSideBySide;
if (sideBySideIndex < 0)
{
info.startAngle = (itemSize * index) + itemSpacing / 2;
info.endAngle = Math.Min(360, info.startAngle + spacing);
}
else
{
info.startAngle = (itemSize * index) + itemSpacing / 2;
info.startAngle += (itemSpacingSideBySide * (sideBySideIndex + 1)) + (itemSizeSideBySide * sideBySideIndex);
info.endAngle = Math.Min(360, info.startAngle + spacing);
}
// The bar spans from the zero baseline to the value, so a negative value has its start and end
// extents swapped.
if (val < zero)
{
info.startExtent = GetExtent((float)val);
info.endExtent = GetExtent((float)zero);
}
else
{
info.startExtent = GetExtent((float)zero);
info.endExtent = GetExtent((float)val);
}
NativePoint basePos = CalculateXYPosition((float)val, index + 0.5f);
info.valueLocationX = basePos.X;
info.valueLocationY = basePos.Y;
// The hit bounds are a square whose side is one item's share of the circumference at
// availableSize, anchored at the value point.
info.boundsWidth = (float)Math.PI * availableSize / itemCount;
info.boundsHeight = info.boundsWidth;
info.boundsX = basePos.X;
info.boundsY = basePos.Y;
}
}
#endregion // Snapshot Coordinates Calculation
}
}
