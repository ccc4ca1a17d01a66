/*
 * Plain property bag carrying a tooltip's type text, index, position and data context.
 */
using System.Windows;

namespace Infragistics.Reveal.Controls.Gauges
{
	internal class ToolTipInfo
	{
		public string Type { get; set; }

		public int Index { get; set; }

		public Point Point { get; set; }

		public LinearGraphTooltipDataContext DataContext { get; set; }
	}
}
