/*
 * Holds one animation frame of a radial gauge: needle, highlight needle, scale and backing
 * sub-frames plus a radius multiplier. Interpolate fills this frame by blending a previous and a
 * next frame at progress p.
 */
namespace Infragistics.Reveal.Controls.Gauges
{
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public class RadialGaugeFrame
	{
		public RadialGaugeFrame()
		{
			// Interpolate writes into these sub-frames directly, so they must be non-null when it
			// runs.
			this.NeedleFrame = new RadialGaugeNeedleFrame();
			this.HighlightNeedleFrame = new RadialGaugeNeedleFrame();
			this.ScaleFrame = new RadialGaugeScaleFrame();
			this.BackingFrame = new BackingFrame();
		}

		public RadialGaugeNeedleFrame NeedleFrame { get; set; }
		public RadialGaugeNeedleFrame HighlightNeedleFrame { get; set; }
		public RadialGaugeScaleFrame ScaleFrame { get; set; }
		public BackingFrame BackingFrame { get; set; }
		public double RadiusMultiplier { get; set; }

		public void Interpolate(double p, RadialGaugeFrame previous, RadialGaugeFrame next)
		{
			// With p 0.5, previous 1.0 and next 2.0 this gives 1.5; p is not clamped, so values
			// outside 0 to 1 extrapolate.
			this.RadiusMultiplier = previous.RadiusMultiplier + (next.RadiusMultiplier - previous.RadiusMultiplier) * p;

			// Each sub-frame blends itself with the same p, so both input frames also need
			// non-null sub-frames.
			this.NeedleFrame.Interpolate(p, previous.NeedleFrame, next.NeedleFrame);
			this.HighlightNeedleFrame.Interpolate(p, previous.HighlightNeedleFrame, next.HighlightNeedleFrame);
			this.ScaleFrame.Interpolate(p, previous.ScaleFrame, next.ScaleFrame);
			this.BackingFrame.Interpolate(p, previous.BackingFrame, next.BackingFrame);
		}
	}
}
