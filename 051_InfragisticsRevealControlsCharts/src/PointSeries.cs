namespace Infragistics.Reveal.Controls.Charts
{
    using System.Windows;
    using System.Windows.Automation.Peers;


    /// <summary>
    /// Represents a <see cref="XamDataChart"/> series that has a category X axis and
    /// a numeric range Y axis and displays data as only markers.
    /// </summary>
    public sealed class PointSeries : HorizontalAnchoredCategorySeries
    {
        #region Protected methods

        /// <summary>
        /// Creates a clone instance.
        /// </summary>
        protected override Series CreateCloneInstance()
        {
            // Only a bare instance is made here.
            return new PointSeries();
        }
        #endregion

        #region HasOnlyMarkers
        /// <summary>
        /// Gets whether the series only has markers.
        /// </summary>
        /// <value>Always true.</value>
        public override bool HasOnlyMarkers
        {
            // Lets shared series code treat this series as markers only.
            get { return true; }
        }
        #endregion HasOnlyMarkers

        #region CreateView

        /// <summary>
        /// Creates a view.
        /// </summary>
        protected override SeriesView CreateView()
        {
            return new PointSeriesView(this);
        }
        #endregion // CreateView

        #region PointView

        /// <summary>
        /// Obtains the <see cref="PointSeriesView"/> for the associated <see cref="PointSeries"/>.
        /// </summary>
        internal PointSeriesView PointView { get; set; }

        /// <summary>
        /// Called when the view has been created.
        /// </summary>
        /// <param name="view">The created view.</param>
        protected internal override void OnViewCreated(SeriesView view)
        {
            base.OnViewCreated(view);
            // CreateView always returns a PointSeriesView, so this cast holds for views made by
            // this series.
            this.PointView = (PointSeriesView)view;
        }
        #endregion PointView

        #region Constructor
        /// <summary>
        /// Initializes a new instance of the <see cref="PointSeries"/> class.
        /// </summary>
        public PointSeries()
        {
            // Makes WPF look up the PointSeries style rather than the base series style.
            this.DefaultStyleKey = typeof(PointSeries);
        }
        #endregion

        #region Overrides
		/// <summary>
		/// Returns the default marker fill opacity for this marker type.
		/// </summary>
		protected override double ResolveDefaultMarkerFillOpacity()
		{
			// Markers are drawn at 70% fill opacity by default.
			return 0.7d;
		}

        /// <summary>
        /// Returns a value indicating whether the marker has to have interior, when in default fill mode.
        /// </summary>
        protected internal override MarkerFillMode ResolveMarkerFillMode()
        {
			// With no lines to follow, a default marker gets a fill matching its outline. Any
			// explicit fill mode goes to the base rule.
			if (this.MarkerFillMode == MarkerFillMode.Default)
				return MarkerFillMode.MatchMarkerOutline;
			
            return base.ResolveMarkerFillMode();
        }

        /// <summary>
        /// Test a possible hit over the current series.
        /// </summary>
        public override bool TestHit(Point position, bool isFinger)
        {
            this.GetSeriesValuePosition(ToWorldPosition(position), true, false);

            // testing the markers
            if (this.TestMarkersOver(position, isFinger))
            {
                return true;
            }

            return false;
        }


        #endregion

        #region Methods Protected

        /// <summary>
        /// Called when property updated.
        /// </summary>
        protected override void PropertyUpdatedOverride(object sender, string propertyName, object oldValue, object newValue)
        {
            base.PropertyUpdatedOverride(sender, propertyName, oldValue, newValue);
        }

        #endregion


    }
}
