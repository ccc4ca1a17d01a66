using System.ComponentModel;
using System.Windows;
using System.Windows.Markup;
using Infragistics.Reveal.Controls;

namespace Infragistics.Reveal.Controls.Gauges
{
    /// <summary>
    /// Represents the model of a linear gauge object.
    /// </summary>
	[EditorBrowsable(EditorBrowsableState.Never)]
	public class LinearGaugeFrame : LinearGraphFrame
	{
		/// <summary>
		/// Creates and initializes a new instance of the LinearGaugeFrame class.
		/// </summary>
		public LinearGaugeFrame()
		{
			// Defaults to a gauge scale, because LinearGaugeScaleFrame.Interpolate casts the
			// frames it blends to that type; a replacement scale should match.
			this.ScaleFrame = new LinearGaugeScaleFrame();
		}



		/// <summary>
		/// Gets/sets the scale for this <see cref="LinearGaugeFrame"/>
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		public override LinearGraphScaleFrame ScaleFrame
		{
			get;
			set;
		}
	}
}
