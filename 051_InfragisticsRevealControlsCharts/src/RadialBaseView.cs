/*
 * Base for radial series views. The constructor stores the model as a RadialBase, creates a marker
 * pool and hands it to InitMarkers, and DoToAllMarkers applies an action to every marker in that
 * pool.
 */
using System.Windows.Controls;

namespace Infragistics.Reveal.Controls.Charts
{
    /// <summary>
    /// Base view for the radial series.
    /// </summary>
    internal abstract class RadialBaseView : MarkerSeriesView
    {
        #region Properties

        internal Pool<Marker> Markers { get; set; }

        #endregion Properties

        #region Internal Properties

        /// <summary>
        /// Not set here. Derived views such as the anchored radial view assign it in their
        /// constructors.
        /// </summary>
        protected internal RadialBucketCalculator BucketCalculator { get; protected set; }

        protected internal RadialBase RadialModel { get; protected set; }

        #endregion Internal Properties

        #region Constructor

        public RadialBaseView(RadialBase model)
            : base(model)
        {
            this.RadialModel = model as RadialBase;
            Markers = new Pool<Marker>();
            InitMarkers(Markers);
        }

        #endregion Constructor

        protected internal override void DoToAllMarkers(System.Action<Marker> action)
        {
            Markers.DoToAll(action);
        }

    }
}
