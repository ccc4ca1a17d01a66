/*
 * Passes settings from a geographic contour line series to the contour line series it hosts.
 * Position and triangle inputs arrive through the triangulating base view's bindings. FillScale
 * and ValueMemberPath are copied by plain assignment when the hosted series is updated.
 */
using Infragistics.Reveal.Controls.Charts;

namespace Infragistics.Reveal.Controls.Maps
{	
	class GeographicContourLineSeriesView : GeographicXYTriangulatingSeriesView
	{
		public GeographicContourLineSeriesView(GeographicContourLineSeries model) : base(model)
		{
			GeographicContourLineModel = model;
		}

		// privates/internals
		GeographicContourLineSeries GeographicContourLineModel
		{
			get;
			set;
		}

		internal override void OnHostedSeriesUpdated()
		{
			base.OnHostedSeriesUpdated();

			if (GeographicContourLineModel.HostedSeries != null)
			{
				GeographicContourLineModel.HostedContourLineSeries.FillScale = GeographicContourLineModel.FillScale;
				GeographicContourLineModel.HostedContourLineSeries.ValueMemberPath = GeographicContourLineModel.ValueMemberPath;
			}
		}

		internal void FillScaleUpdated()
		{
			// FillScale is assigned, not bound, so each change has to be pushed here. The null
			// check lets a change made before any hosted series exists pass without effect.
			if (GeographicContourLineModel.HostedSeries != null)
			{
				GeographicContourLineModel.HostedContourLineSeries.FillScale = GeographicContourLineModel.FillScale;
			}
		}

		internal void ValueMemberPathUpdated()
		{
		}
	}
}
