/*
 * Wraps a chart-layer spline area fragment object and exposes it as a hidden, non-browsable public
 * type whose only behaviour comes from the base class.
 */
using System.ComponentModel;
using Infragistics.Controls.Charts;

namespace Infragistics.Win.DataVisualization
{
	#region SplineAreaFragment

	/// <summary>
	/// Represents one fragment of a stacked spline area series.
	/// </summary>
    [Browsable(false), EditorBrowsable(EditorBrowsableState.Never)]
    public class SplineAreaFragment : SplineFragmentBase
    {
        #region Constructor

        /// <summary>
        /// Creates a fresh implementation object and chains to the constructor below, so both paths
        /// share one setup.
        /// </summary>
        internal SplineAreaFragment()
            : this(new Controls.Charts.SplineAreaFragment()) { }

        internal SplineAreaFragment(Controls.Charts.SplineAreaFragment impl)
            : base(impl) { }

        #endregion //Constructor

        #region Implementation

        /// <summary>
        /// Hides the base property with a typed view; the cast throws if the stored object is
        /// another type.
        /// </summary>
        internal new Controls.Charts.SplineAreaFragment Implementation { get { return (Controls.Charts.SplineAreaFragment)this._implementation; } }

        #endregion //Implementation
        #region Methods

        #region Public
        #region Reset
        /// <summary>
        /// Resets the property value to its default.
        /// </summary>
        public override void Reset()
        {
            // No fragment-specific state exists, so resetting only runs the base reset.
            base.Reset();
        }
        #endregion //Reset

        #endregion //Public

        #endregion //Methods
    }
	#endregion //SplineAreaFragment
}
