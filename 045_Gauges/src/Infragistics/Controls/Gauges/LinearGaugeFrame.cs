/*
 * Builds a linear graph frame whose scale frame is a LinearGaugeScaleFrame, so the scale carries
 * needle state.
 */
using System.ComponentModel;

namespace Infragistics.Controls.Gauges
{
    [EditorBrowsable(EditorBrowsableState.Never)]
    public class LinearGaugeFrame : LinearGraphFrame
    {
        public LinearGaugeFrame() : base()
        {
            // Assigned here because the overriding auto-property starts out null.
            ScaleFrame = new LinearGaugeScaleFrame();
        }

        public override LinearGraphScaleFrame ScaleFrame
        {
            get;
            set;
        }
    }
}
