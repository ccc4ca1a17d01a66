using Infragistics.Reveal.Controls.Charts;

namespace Infragistics.Reveal.Controls.Maps
{	
	/// <summary>
	/// Base view for geographic series built on a triangulated scatter series; binds coordinates
	/// and triangle data from the model.
	/// </summary>
	class GeographicXYTriangulatingSeriesView : HostSeriesView
	{
		public GeographicXYTriangulatingSeriesView(GeographicXYTriangulatingSeries model) : base(model)
		{
			GeographicXYModel = model;
		}

		// privates/internals
		protected GeographicXYTriangulatingSeries GeographicXYModel
		{
			get;
			set;
		}

		internal override void OnHostedSeriesUpdated()
		{
			base.OnHostedSeriesUpdated();
			// Longitude and latitude map to the hosted X and Y member paths.
			GeographicXYModel.HostedSeries.SetBinding(ScatterTriangulationSeries.XMemberPathProperty, new System.Windows.Data.Binding("LongitudeMemberPath") { Source = GeographicXYModel });
			GeographicXYModel.HostedSeries.SetBinding(ScatterTriangulationSeries.YMemberPathProperty, new System.Windows.Data.Binding("LatitudeMemberPath") { Source = GeographicXYModel });
			// The triangle source and the three vertex paths together describe each triangle; all
			// of them are bound so they stay in step.
			GeographicXYModel.HostedSeries.SetBinding(ScatterTriangulationSeries.TrianglesSourceProperty, new System.Windows.Data.Binding("TrianglesSource") { Source = GeographicXYModel });
			GeographicXYModel.HostedSeries.SetBinding(ScatterTriangulationSeries.TriangleVertexMemberPath1Property, new System.Windows.Data.Binding("TriangleVertexMemberPath1") { Source = GeographicXYModel });
			GeographicXYModel.HostedSeries.SetBinding(ScatterTriangulationSeries.TriangleVertexMemberPath2Property, new System.Windows.Data.Binding("TriangleVertexMemberPath2") { Source = GeographicXYModel });
			GeographicXYModel.HostedSeries.SetBinding(ScatterTriangulationSeries.TriangleVertexMemberPath3Property, new System.Windows.Data.Binding("TriangleVertexMemberPath3") { Source = GeographicXYModel });
		}

		/// <summary>
		/// Virtual so derived views can add their own viewer-dependent bindings; the axes come from
		/// the viewer.
		/// </summary>
		internal virtual void OnSeriesViewerUpdated()
		{
			GeographicXYModel.HostedSeries.SetBinding(ScatterTriangulationSeries.XAxisProperty, new System.Windows.Data.Binding("XAxis") { Source = GeographicXYModel.SeriesViewer });
			GeographicXYModel.HostedSeries.SetBinding(ScatterTriangulationSeries.YAxisProperty, new System.Windows.Data.Binding("YAxis") { Source = GeographicXYModel.SeriesViewer });
		}

		internal void LongitudeMemberPathUpdated()
		{
			// nothing to do here. Update is handled by the binding
		}

		internal void LatitudeMemberPathUpdated()
		{
			// nothing to do here. Update is handled by the binding
		}

		internal void TrianglesSourceUpdated()
		{
			// nothing to do here. Update is handled by the binding
		}

		internal void TriangleVertexMemberPath1Updated()
		{
			// nothing to do here. Update is handled by the binding
		}

		internal void TriangleVertexMemberPath2Updated()
		{
			// nothing to do here. Update is handled by the binding
		}

		internal void TriangleVertexMemberPath3Updated()
		{
			// nothing to do here. Update is handled by the binding
		}
	}
}
