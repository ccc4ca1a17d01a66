using System.ComponentModel;
using System.Drawing;
using Infragistics.Controls.Charts;
using Infragistics.Portable.Graphics.Media;
using WinFlowDirection = System.Windows.Forms.FlowDirection;
using DrawingColor = System.Drawing.Color;
using Infragistics.Portable.DataVisualization;
using Infragistics.Portable.Runtime;
using System.ComponentModel.Design;

namespace Infragistics.Win.DataVisualization
{
    /// <summary>
    /// Represents a Williams %R oscillator indicator.
    /// </summary>
    [ToolboxItem(false)]
    public class WilliamsPercentRIndicator : StrategyBasedIndicator
    {
        /// <summary>
        /// Creates an instance of this class.
        /// </summary>
        public WilliamsPercentRIndicator() : 
            this(new Controls.Charts.WilliamsPercentRIndicator())
        {
        }

        /// <summary>
        /// Lets a wrapper be built around an existing oscillator; the public constructor routes
        /// through here with a new one.
        /// </summary>
        internal WilliamsPercentRIndicator(Controls.Charts.WilliamsPercentRIndicator impl) : 
            base(impl)
        {
        }

        internal Controls.Charts.WilliamsPercentRIndicator Implementation
        {
            get
            {
                // The cast holds only because the constructor passes this implementation type to
                // the base.
                return (Controls.Charts.WilliamsPercentRIndicator)_implementation;
            }
        }

        /// <summary>
        /// Gets and sets the period of the indicator.
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_WilliamsPercentRIndicator_P_Period")]
        public int Period
        {
            get 
            { 
                return this.Implementation.Period; 
            }
            // Forwards straight to the implementation, which holds the value; this wrapper keeps
            // no copy.
            set 
            {
                this.Implementation.Period = value; 
            }
        }

        /// <summary>
        /// Gets a value indicating whether <see cref="Period"/> should be serialized.
        /// </summary>
        protected bool ShouldSerializePeriod()
        {
            // Fourteen is the default period; it must match the value in ResetPeriod or the
            // designer will serialize or reset inconsistently.
            return this.Period != 14;
        }

        /// <summary>
        /// Resets the <see cref="Period"/> property to its initial value.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetPeriod()
        {
            this.Period = 14;
        }

        /// <summary>
        /// Resets the indicator to default settings.
        /// </summary>
        public override void Reset()
        {
            // The period is reset before the base reset so both layers are back at defaults
            // together.
            this.ResetPeriod();
            base.Reset();
        }
    }
}
