/*
 * Collects trendline property names as string constants, so each can be referenced through one
 * identifier rather than a repeated literal.
 */
namespace Infragistics.Reveal.Controls.Charts
{
	class TrendLineManagerNames
	{
		#region Constants
		public const string TrendLineDashArrayPropertyName = "TrendLineDashArray";
		public const string TrendLineTypePropertyName = "TrendLineType";
		public const string TrendLinePeriodPropertyName = "TrendLinePeriod";
		public const string TrendLineBrushPropertyName = "TrendLineBrush";
		/// <summary>
		/// This value starts with Actual, unlike the TrendLine prefix of the constant's own name.
		/// </summary>
		public const string TrendLineActualBrushPropertyName = "ActualTrendLineBrush";
		public const string TrendLineThicknessPropertyName = "TrendLineThickness";
		public const string TrendLineDashCapPropertyName = "TrendLineDashCap";
		public const string TrendLineZIndexPropertyName = "TrendLineZIndex";
		#endregion
	} 
}
