using System;
using System.ComponentModel;
using System.Windows;
using System.Windows.Markup;
using Infragistics.Reveal.Controls;

namespace Infragistics.Reveal.Controls.Gauges
{
	/// <summary>
	/// Represents a scale frame of a linear gauge.
	/// </summary>
	[EditorBrowsable(EditorBrowsableState.Never)]
	public class LinearGaugeScaleFrame : LinearGraphScaleFrame
	{
		public LinearGaugeScaleFrame() : base()
		{
			this.Needle = new LinearGraphNeedleFrame();
			this.HighlightNeedle = new LinearGraphNeedleFrame();
		}

		#region Needle
		/// <summary>
		/// Gets/sets the frame for the Needle 
		/// </summary>
		public LinearGraphNeedleFrame Needle
		{
			get;
			set;
		}
		#endregion


  
		#region HighlightNeedle
		/// <summary>
		/// Gets/sets the frame for the highlight needle 
		/// </summary>
		public LinearGraphNeedleFrame HighlightNeedle
		{
			get;
			set;
		}
		#endregion


        /// <summary>
        /// Both previous and next must be LinearGaugeScaleFrame instances; otherwise a cast throws
        /// InvalidCastException after the base scale has already been blended.
        /// </summary>
        public override void Interpolate(Double p, LinearGraphScaleFrame previous, LinearGraphScaleFrame next)
        {
            base.Interpolate(p, previous, next);
			// Weights p and 1-p always sum to 1; p = 0.25 gives 0.25 and 0.75.
			this.Needle = LinearGraphNeedleFrame.Interpolate(p, 1-p, ((LinearGaugeScaleFrame)previous).Needle, ((LinearGaugeScaleFrame)next).Needle);
			this.HighlightNeedle = LinearGraphNeedleFrame.Interpolate(p, 1-p, ((LinearGaugeScaleFrame)previous).HighlightNeedle, ((LinearGaugeScaleFrame)next).HighlightNeedle);
        }
	}
}
