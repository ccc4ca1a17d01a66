using System.Windows;
using Infragistics.Controls.Interactions;
using Infragistics.Collections;
using Infragistics.Controls.Charts.Util;
using Infragistics.Portable.Runtime;
using Infragistics.Controls.Charts.Primitives;

namespace Infragistics.Controls.Charts
{
	/// <summary>
	/// Stacked Line series.
	/// </summary>
	[WidgetCreatableNonLeaf]
	internal class StackedLineSeries : HorizontalStackedSeriesBase
	{
		#region Methods

		#region Public

		internal override Infragistics.Win.DataVisualization.Series CreateExternalObject()
		{
			return new Infragistics.Win.DataVisualization.StackedLineSeries(this);
		}

		#endregion // Public

		#region Protected

		/// <summary>
		/// In derived classes, returns a new instance of the derived class. This is an implementation of the Clone design pattern.
		/// </summary>
		/// <returns>A new instance of the derived class.</returns>
		protected override Series CreateCloneInstance()
		{
			// Returns a bare instance; copying state is left to the clone logic in the base class.
			return new StackedLineSeries();
		}

		#endregion // Protected
		
		#endregion // Methods

		#region Properties
		#region Public
		/// <summary>
		/// Gets whether rendered series is Line.
		/// </summary>
		public override bool IsLineOnly
		{
			get
			{
				return true;
			}
		}
		#endregion // Public
		#endregion // Properties

		#region Constructor

		/// <summary>
		/// Instantiates a new instance of a
		/// StackedLineSeries.
		/// </summary>
		public StackedLineSeries()
		{
			this.DefaultStyleKey = typeof(StackedLineSeries);
		}

		#endregion // Constructor
		#region Overrides

		/// <summary>
		/// Performed on ApplyTemplate
		/// </summary>
		[JAVASuppressWidgetMember]
		public override void OnApplyTemplate()
		{
			base.OnApplyTemplate();

			// Renders once the template parts exist; false is passed to RenderSeries as its only
			// argument.
			this.RenderSeries(false);
		}

		/// <summary>
		/// This method creates a view for the series. Derived classes can override this to provide their own special view.
		/// </summary>
		protected override SeriesView CreateView()
		{
			return new StackedLineSeriesView(this);
		}

		[TSSuppressSynthesizedInitializerAttribute]
		internal StackedLineSeriesView StackedLineView { get; set; }

		/// <summary>
		/// This method is called after a view is created by the CreateView method. This allows derived class to do something after a view is created. 
		/// </summary>
		/// <param name="view">The view that was created.</param>
		protected internal override void OnViewCreated(SeriesView view)
		{
			base.OnViewCreated(view);

			// cache the view
			this.StackedLineView = (StackedLineSeriesView)view;
		}
		#endregion // Overrides

		#region Internal
		/// <summary>
		/// Gets the range of values for the specified 
		/// axis.
		/// </summary>
		/// <param name="axis">The axis.</param>
		protected internal override AxisRange GetRange(Axis axis)
		{
			// Without a data source neither axis can be measured, so no range is reported.
			if (this.ItemsSource == null)
				return null;

			// The category axis spans item indices, so a source with N items gives 0 to N - 1; an
			// empty source gives 0 to -1.
			if (axis == this.XAxis)
				return new AxisRange(0, this.FastItemsSource.Count - 1);
			else if (axis == this.YAxis)
			{
				// Minimum and Maximum are only meaningful once the stacked values have been
				// computed, so the data is prepared before the range is read.
				this.PrepareData();
				return new AxisRange(this.Minimum, this.Maximum);
			}

			// An axis this series is not bound to gets no range from it.
			return null;
		}
		#endregion

		internal override CategoryMode PreferredCategoryMode(CategoryAxisBase axis)
		{
			// Stacked lines use category Mode0 on the category axis.
			return CategoryMode.Mode0;
		}
	}
}
