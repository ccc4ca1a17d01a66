/*
 * Connects a geographic high-density scatter series to the scatter series it hosts through data
 * bindings, so the host's properties follow the model without per-property code. Longitude and
 * latitude paths become the host's X and Y member paths. The heat, loading, hit-testing and
 * point-size settings pass straight through, and the axes come from the model's series viewer.
 * OnHostedSeriesUpdated must run again for each new hosted series, and OnSeriesViewerUpdated for
 * each new viewer, because each binding keeps the source it was given when it was created.
 */
using Infragistics.Reveal.Controls.Charts;

namespace Infragistics.Reveal.Controls.Maps
{	
	class GeographicHighDensityScatterSeriesView : HostSeriesView
	{
		public GeographicHighDensityScatterSeriesView(GeographicHighDensityScatterSeries model) : base(model)
		{
			GeographicHighDensityScatterModel = model;
		}

		// privates/internals
		private GeographicHighDensityScatterSeries GeographicHighDensityScatterModel
		{
			get;
			set;
		}


		internal override void OnHostedSeriesUpdated()
		{
			// The base handling runs first. Every following line uses HostedSeries without a null
			// check, so this method must run only once a hosted series exists.
			base.OnHostedSeriesUpdated();

			// Longitude is the horizontal position, so it binds to XMemberPath, and latitude binds
			// to YMemberPath on the next line. The binding paths are model property names, so
			// renaming one breaks its binding with only a WPF trace message.
			GeographicHighDensityScatterModel.HostedSeries.SetBinding(HighDensityScatterSeries.XMemberPathProperty, new System.Windows.Data.Binding("LongitudeMemberPath") { Source = GeographicHighDensityScatterModel });
			GeographicHighDensityScatterModel.HostedSeries.SetBinding(HighDensityScatterSeries.YMemberPathProperty, new System.Windows.Data.Binding("LatitudeMemberPath") { Source = GeographicHighDensityScatterModel });
			GeographicHighDensityScatterModel.HostedSeries.SetBinding(HighDensityScatterSeries.UseBruteForceProperty, new System.Windows.Data.Binding("UseBruteForce") { Source = GeographicHighDensityScatterModel });
			GeographicHighDensityScatterModel.HostedSeries.SetBinding(HighDensityScatterSeries.ProgressiveLoadProperty, new System.Windows.Data.Binding("ProgressiveLoad") { Source = GeographicHighDensityScatterModel });
			GeographicHighDensityScatterModel.HostedSeries.SetBinding(HighDensityScatterSeries.MouseOverEnabledProperty, new System.Windows.Data.Binding("MouseOverEnabled") { Source = GeographicHighDensityScatterModel });
			// HeatMinimum, HeatMaximum and their two colors reach the host exactly as set on the
			// model. This view does no range or color conversion.
			GeographicHighDensityScatterModel.HostedSeries.SetBinding(HighDensityScatterSeries.HeatMinimumProperty, new System.Windows.Data.Binding("HeatMinimum") { Source = GeographicHighDensityScatterModel });
			GeographicHighDensityScatterModel.HostedSeries.SetBinding(HighDensityScatterSeries.HeatMaximumProperty, new System.Windows.Data.Binding("HeatMaximum") { Source = GeographicHighDensityScatterModel });
			GeographicHighDensityScatterModel.HostedSeries.SetBinding(HighDensityScatterSeries.HeatMinimumColorProperty, new System.Windows.Data.Binding("HeatMinimumColor") { Source = GeographicHighDensityScatterModel });
			GeographicHighDensityScatterModel.HostedSeries.SetBinding(HighDensityScatterSeries.HeatMaximumColorProperty, new System.Windows.Data.Binding("HeatMaximumColor") { Source = GeographicHighDensityScatterModel });
			GeographicHighDensityScatterModel.HostedSeries.SetBinding(HighDensityScatterSeries.PointExtentProperty, new System.Windows.Data.Binding("PointExtent") { Source = GeographicHighDensityScatterModel });
		}

		/// <summary>
		/// A change to any bound model property reaches the hosted series through the bindings made
		/// in OnHostedSeriesUpdated, so this handler and the similar ones below do no work.
		/// </summary>
		internal void OnLongitudeMemberPathUpdated()
		{

		}

		internal void OnLatitudeMemberPathUpdated()
		{

		}

		internal void OnUseBruteForceUpdated()
		{

		}

		internal void OnProgressiveLoadUpdated()
		{

		}

        internal void OnMouseOverEnabledUpdated()
        {

        }

		internal void OnHeatMinimumPropertyUpdated()
		{
		}

		internal void OnHeatMaximumPropertyUpdated()
		{
		}

		internal void OnSeriesViewerUpdated()
		{
			// The source is the viewer object read at this moment. Later changes to that viewer's
			// XAxis or YAxis flow through, but a different viewer needs this method to run again.
			GeographicHighDensityScatterModel.HostedSeries.SetBinding(HighDensityScatterSeries.XAxisProperty, new System.Windows.Data.Binding("XAxis") { Source = GeographicHighDensityScatterModel.SeriesViewer });
			GeographicHighDensityScatterModel.HostedSeries.SetBinding(HighDensityScatterSeries.YAxisProperty, new System.Windows.Data.Binding("YAxis") { Source = GeographicHighDensityScatterModel.SeriesViewer });
		}

        internal void OnXAxisUpdated()
        {

        }

        internal void OnYAxisUpdated()
        {

        }

		internal void OnHeatMinimumColorPropertyUpdated()
		{

		}

		internal void OnHeatMaximumColorPropertyUpdated()
		{

		}

		internal void OnPointExtentPropertUpdated()
		{
		}
	}
}
