using Infragistics.Portable.Graphics.Media;

namespace Infragistics.Controls.Charts
{
	/// <summary>
	/// Appearance settings for the pointer tooltip. NaN for thickness or radius, and null for a
	/// colour, mean that a renderer default applies.
	/// </summary>
	internal class PointerTooltipStyle
	{
		/// <summary>
		/// Creates and initializes a new instance of the <see cref="PointerTooltipStyle"/> class.
		/// </summary>
		public PointerTooltipStyle()
		{
			this.StrokeThickness = double.NaN;
			this.CornerRadius = double.NaN;
		}

		public double StrokeThickness { get; set; }
		public double CornerRadius { get; set; }
		public Brush StrokeColor { get; set; }
		public Brush FillColor { get; set; }
	}
}
