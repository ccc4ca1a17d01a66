using System.Windows;
using System.Windows.Controls;

namespace Infragistics.Reveal.Controls.Charts
{
	/// <summary>
	/// Viewport.Width sets how many samples TrendFitCalculator takes, and Offset is added to the X
	/// of each sample it produces.
	/// </summary>
	internal class TrendResolutionParams
	{

		#region Properties

		/// <summary>
		/// The first bucket number.
		/// </summary>
		public int FirstBucket { get; set; }

		/// <summary>
		/// The last bucket number.
		/// </summary>
		public int LastBucket { get; set; }

		/// <summary>
		/// The number of points into which the line will be flattened.
		/// </summary>
		public int BucketSize { get; set; }

		/// <summary>
		/// The effective viewport of the chart
		/// </summary>
		public Rect Viewport { get; set; }

		/// <summary>
		/// The effective window of the chart.
		/// </summary>
		public Rect Window { get; set; }

		/// <summary>
		/// The effective viewport of the chart's horizontal axis
		/// </summary>
		public Rect EffectiveViewportRect { get; set; }

		/// <summary>
		/// The resolution of the detail view on the horizontal axis.
		/// </summary>
		public double Resolution { get; set; }

		/// <summary>
		/// The number of pixels the chart is offset (pan).
		/// </summary>
		public double Offset { get; set; }

		/// <summary>
		/// PrimMin and PrimMax can only be assigned from within this assembly.
		/// </summary>
		public double PrimMin { get; internal set; }
		public double PrimMax { get; internal set; }

		#endregion //Properties
	}
}
