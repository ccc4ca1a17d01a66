using Infragistics.Controls.Charts;

namespace Infragistics.Win.DataVisualization
{
	#region SlowStochasticOscillatorIndicator
	/// <summary>
	/// A technical indicator, primarily used to evaluate "overbought" or "oversold" sections of an associated chart.  
	/// It is considered a momentum indicator.
	/// </summary>
	/// <remarks>
	/// <para class="body">
	/// The oscillator's algorithm primarily measures the current closing price of a financial asset against a high/low range over the a set
	/// period of time.
	/// </para>
	/// </remarks>
	public class SlowStochasticOscillatorIndicator : StrategyBasedIndicator
    {
        #region Constructor

        /// <summary>
        /// Creates a fresh internal indicator; its Period is expected to start at 14, matching
        /// ShouldSerializePeriod and ResetPeriod.
        /// </summary>
        public SlowStochasticOscillatorIndicator()
            : this( new Controls.Charts.SlowStochasticOscillatorIndicator() ) { }

        /// <summary>
        /// The base class stores the internal object; this class only reads it back through the
        /// typed Implementation property.
        /// </summary>
        internal SlowStochasticOscillatorIndicator( Controls.Charts.SlowStochasticOscillatorIndicator impl )
            : base( impl ) { }

        #endregion Constructor

        #region Implementation

        /// <summary>
        /// Casts the base field to the concrete internal type; it cannot fail because both
        /// constructors pass an internal SlowStochasticOscillatorIndicator.
        /// </summary>
        internal new Controls.Charts.SlowStochasticOscillatorIndicator Implementation
        {
            get { return (Controls.Charts.SlowStochasticOscillatorIndicator)this._implementation; }
        }

        #endregion //Implementation
        #region Properties

        #region Period

        /// <summary>
        /// Gets/sets the period for which to measure the average of the price passed through the indicator.
        /// </summary>
        /// <value>
        /// The default value is <b>14</b>.
        /// </value>
        /// <remarks>
        /// <para class="body">
        /// The combination of this, as well as the <see cref="IMovingData.MovingAverageStrategy"/> will determine the type
        /// of oscillator created, as well as the behavior of the resulting line.
        /// </para>
        /// </remarks>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_SlowStochasticOscillatorIndicator_P_Period")]
        public int Period
        {
            get
            {
                // The value lives only on the internal indicator; the wrapper keeps no copy.
                return this.Implementation.Period;
            }
            set
            {
                // Passed through unchanged; this wrapper does no range check, so any validation of
                // zero or negative periods is left to the internal indicator.
                this.Implementation.Period = value;
            }
        }
        #region ShouldSerialize

        /// <summary>
        /// Used to determine if the property should be serialized. (Infragistics internal use only).
        /// </summary>
        /// <returns>True if the property should be serialized.</returns>
        protected bool ShouldSerializePeriod() { return 14 != this.Period; }

        #endregion //ShouldSerialize

        #region Reset
        /// <summary>
        /// Resets the property value to its default.
        /// </summary>
        /// <remarks>
        /// This method can be used to reset the property to its default value. Resetting a property will 
        /// also cause the ShouldSerialize method for that particular property to return false. This is 
        /// most helpful when you’re using a PropertyGrid or Code DOM to modify a control at design time (which 
        /// is not an issue for .NET based themes). Properties that are currently reset will not get serialized to 
        /// code. Resetting properties is also most helpful for enhancing performance and helping to reduce the files' 
        /// memory footprint, as properties that do not need to be serialized will not be written out by the Visual Studio® 
        /// designer.
        /// </remarks>
        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void ResetPeriod() { this.Period = 14; }

        #endregion //Reset

        #endregion //Period

        #endregion //Properties

        #region Base overrides

        #region Reset

        /// <summary>
        /// Resets the property to its original state
        /// </summary>
        public override void Reset()
        {
            // Period is reset before the base reset so the base type's properties are restored
            // after this type's own; the order matters only if a base reset reads Period.
            this.ResetPeriod();

            // Lets the base class restore its own properties as well.
            base.Reset();

        }
        #endregion //Reset
        #endregion //Base overrides


    }
	#endregion //SlowStochasticOscillatorIndicator
}
