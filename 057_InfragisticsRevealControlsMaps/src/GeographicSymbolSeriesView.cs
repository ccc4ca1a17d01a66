using Infragistics.Reveal.Controls.Charts;
using System.Windows.Data;

namespace Infragistics.Reveal.Controls.Maps
{	
	/// <summary>
	/// Connects a geographic symbol series to a hosted scatter marker series; all settings flow
	/// through bindings.
	/// </summary>
	class GeographicSymbolSeriesView : HostSeriesView
	{
		public GeographicSymbolSeriesView(GeographicSymbolSeries model) : base(model)
		{
			SymbolModel = model;
		}

		private GeographicSymbolSeries SymbolModel
		{
			get;
			set;
		}

		internal override void OnHostedSeriesUpdated()
		{
			base.OnHostedSeriesUpdated();
			SymbolModel.HostedSeries.SetBinding(ScatterBase.MarkerCollisionAvoidanceProperty, new Binding("MarkerCollisionAvoidance") { Source = SymbolModel });
			SymbolModel.HostedSeries.SetBinding(ScatterBase.MaximumMarkersProperty, new Binding("MaximumMarkers") { Source = SymbolModel });
			// Longitude maps to X and latitude to Y, matching the other geographic views.
			SymbolModel.HostedSeries.SetBinding(ScatterBase.XMemberPathProperty, new System.Windows.Data.Binding("LongitudeMemberPath") { Source = SymbolModel });
			SymbolModel.HostedSeries.SetBinding(ScatterBase.YMemberPathProperty, new System.Windows.Data.Binding("LatitudeMemberPath") { Source = SymbolModel });
			SymbolModel.HostedSeries.SetBinding(MarkerSeries.MarkerTypeProperty, new Binding("MarkerType") { Source = SymbolModel });
			SymbolModel.HostedSeries.SetBinding(MarkerSeries.MarkerTemplateProperty, new System.Windows.Data.Binding("MarkerTemplate") { Source = SymbolModel });
			SymbolModel.HostedSeries.SetBinding(MarkerSeries.MarkerBrushProperty, new Binding("MarkerBrush") { Source = SymbolModel });
			SymbolModel.HostedSeries.SetBinding(MarkerSeries.MarkerOutlineProperty, new Binding("MarkerOutline") { Source = SymbolModel });
            SymbolModel.HostedSeries.SetBinding(MarkerSeries.MarkerThicknessProperty, new System.Windows.Data.Binding("MarkerThickness") { Source = SymbolModel });
            // UseLightweightMarkers is bound here but has no matching update handler, because the
            // binding covers it.
            SymbolModel.HostedSeries.SetBinding(MarkerSeries.UseLightweightMarkersProperty, new System.Windows.Data.Binding("UseLightweightMarkers") { Source = SymbolModel });
		}

		internal void OnLongitudeMemberPathUpdated()
		{
			// don't really need to do anything here, as the binding handles the update
		}

		internal void OnLatitudeMemberPathUpdated()
		{
			// don't really need to do anything here, as the binding handles the update
		}

		internal void OnMarkerCollisionAvoidanceUpdated()
		{
		}

		internal void OnMarkerTypeUpdated()
		{
		}

		internal void OnMarkerTemplateUpdated()
		{
			// don't really need to do anything here, as the binding handles the update
		}

		internal void OnMarkerThicknessUpdated()
		{
		}
		internal void OnMaximumMarkersUpdated()
		{
		}

		internal void OnXAxisUpdated()
		{
			// don't really need to do anything here, as the binding handles the update
		}

		internal void OnYAxisUpdated()
		{
			// don't really need to do anything here, as the binding handles the update
		}

		/// <summary>
		/// Axes belong to the series viewer, so they are rebound when the viewer changes rather
		/// than at hosting time.
		/// </summary>
		internal void OnSeriesViewerUpdated()
		{
			SymbolModel.HostedSeries.SetBinding(ScatterBase.XAxisProperty, new System.Windows.Data.Binding("XAxis") { Source = SymbolModel.SeriesViewer });
			SymbolModel.HostedSeries.SetBinding(ScatterBase.YAxisProperty, new System.Windows.Data.Binding("YAxis") { Source = SymbolModel.SeriesViewer });
		}

		internal void OnMarkerBrushUpdated()
		{
		}

		internal void OnMarkerOutlineUpdated()
		{
		}
	}
}
