using Infragistics.Reveal.Controls.Charts;
using System.Windows.Data;

namespace Infragistics.Reveal.Controls.Maps
{	
	/// <summary>
	/// Connects shape-file based series to their hosted ShapeSeriesBase via bindings shared by all
	/// shape series views.
	/// </summary>
	class GeographicShapeSeriesBaseView : HostSeriesView
	{
		public GeographicShapeSeriesBaseView(GeographicShapeSeriesBase model) : base(model)
		{
			ShapeBaseModel = model;
		}

		private GeographicShapeSeriesBase ShapeBaseModel
		{
			get;
			set;
		}

		internal override void OnHostedSeriesUpdated()
		{
			base.OnHostedSeriesUpdated();
			ShapeBaseModel.HostedSeries.SetBinding(ShapeSeriesBase.ShapeMemberPathProperty, new Binding("ShapeMemberPath") { Source = ShapeBaseModel });
			ShapeBaseModel.HostedSeries.SetBinding(ShapeSeriesBase.ShapeFilterResolutionProperty, new Binding("ShapeFilterResolution") { Source = ShapeBaseModel });
		}

		/// <summary>
		/// Axis bindings use the series viewer as source and are redone each time the viewer
		/// changes.
		/// </summary>
		internal void OnSeriesViewerUpdated()
		{
			ShapeBaseModel.HostedSeries.SetBinding(ShapeSeriesBase.XAxisProperty, new System.Windows.Data.Binding("XAxis") { Source = ShapeBaseModel.SeriesViewer });
			ShapeBaseModel.HostedSeries.SetBinding(ShapeSeriesBase.YAxisProperty, new System.Windows.Data.Binding("YAxis") { Source = ShapeBaseModel.SeriesViewer });
		}

		internal void ShapeMemberPathUpdated()
		{
			// don't really need to do anything here, as the binding handles the update
		}

		internal void ShapeFilterResolutionUpdated()
		{
			// don't really need to do anything here, as the binding handles the update
		}
	}
}
