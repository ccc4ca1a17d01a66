/*
 * Holds a linear gauge scale's needle and highlight-needle frames, and blends them along with the
 * base scale state when interpolating between two frames.
 */
using System.ComponentModel;

namespace Infragistics.Controls.Gauges
{
    [EditorBrowsable(EditorBrowsableState.Never)]
    public class LinearGaugeScaleFrame : LinearGraphScaleFrame 
    {
        #region Constructor
        public LinearGaugeScaleFrame()
        {
            // Each needle gets its own instance, so the two are not shared when constructed.
            Needle = new LinearGraphNeedleFrame();
            HighlightNeedle = new LinearGraphNeedleFrame();
        }
        #endregion

        #region Public Properties

        public LinearGraphNeedleFrame Needle { get; set; }
        public LinearGraphNeedleFrame HighlightNeedle { get; set; }

        #endregion // Public Properties

        #region Overrides

        /// <summary>
        /// Both previous and next must be LinearGaugeScaleFrame instances, or the casts below throw
        /// InvalidCastException.
        /// </summary>
        public override void Interpolate(double p, LinearGraphScaleFrame previous, LinearGraphScaleFrame next)
        {
            base.Interpolate(p, previous, next);

            // Weights are p and 1 - p; for example, p = 0.25 gives 0.25 and 0.75.
            Needle = LinearGraphNeedleFrame.Interpolate(p, 1.0 - p,
                ((LinearGaugeScaleFrame)previous).Needle,
                ((LinearGaugeScaleFrame)next).Needle);

            HighlightNeedle = LinearGraphNeedleFrame.Interpolate(p, 1.0 - p,
                ((LinearGaugeScaleFrame)previous).HighlightNeedle,
                ((LinearGaugeScaleFrame)next).HighlightNeedle);
        }

        #endregion // Overrides
    }
}
