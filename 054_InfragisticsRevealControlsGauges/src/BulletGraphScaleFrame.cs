/*
 * Extends the linear scale frame with two rectangle frames, ActualValue and ActualHighlightValue,
 * and blends both between two frames after the inherited scale state is interpolated.
 */
using System.Windows;
using System.ComponentModel;

namespace Infragistics.Reveal.Controls.Gauges
{
	[EditorBrowsable(EditorBrowsableState.Never)]
	public class BulletGraphScaleFrame : LinearGraphScaleFrame
	{
		public BulletGraphScaleFrame()
		{
			this.ActualValue = new LinearGraphRectFrame();
			this.ActualHighlightValue = new LinearGraphRectFrame();
		}

		public LinearGraphRectFrame ActualValue
		{
			get;
			set;
		}

		public LinearGraphRectFrame ActualHighlightValue
		{
			get;
			set;
		}

		/// <summary>
		/// Both previous and next must be BulletGraphScaleFrame instances, or the casts below throw
		/// InvalidCastException.
		/// </summary>
		public override void Interpolate(double p, LinearGraphScaleFrame previous, LinearGraphScaleFrame next)
		{
			base.Interpolate(p, previous, next);

			// Passes p and its complement as the two weights; for example, p = 0.25 gives weights
			// 0.25 and 0.75.
			this.ActualValue = LinearGraphRectFrame.Interpolate(p, 1 - p, ((BulletGraphScaleFrame)previous).ActualValue, ((BulletGraphScaleFrame)next).ActualValue);
			this.ActualHighlightValue = LinearGraphRectFrame.Interpolate(p, 1 - p, ((BulletGraphScaleFrame)previous).ActualHighlightValue, ((BulletGraphScaleFrame)next).ActualHighlightValue);
		}
	}
}
