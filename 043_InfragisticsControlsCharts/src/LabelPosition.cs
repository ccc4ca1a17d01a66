/*
 * Holds a number with overlay flag, padding and reset flag; only the constructor sets the number.
 */
using System.Windows;

namespace Infragistics.Controls.Charts
{
	internal class LabelPosition
	{
		public LabelPosition(double value)
		{
			this.Value = value;
		}

		public double Value { get; set; }
		public bool IsOverlay { get; set; }
		/// <summary>
		/// Defaults to zero thickness until assigned.
		/// </summary>
		public Thickness OverlayPadding { get; set; }
		public bool ResetOverlayExtent { get; set; }
	}
}
