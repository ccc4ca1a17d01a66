/*
 * Binds the style and marker settings of a geographic shape series onto the scatter polygon series
 * it hosts. The base view binds the shape member path and filter resolution first. This override
 * then adds the shape style, style selector and marker bindings, each with the model as its
 * source.
 */
using Infragistics.Reveal.Controls.Charts;
using System.Windows.Data;

namespace Infragistics.Reveal.Controls.Maps
{	
	class GeographicShapeSeriesView : GeographicShapeSeriesBaseView
	{
		public GeographicShapeSeriesView(GeographicShapeSeries model) : base(model)
		{
			ShapeModel = model;
		}

		protected GeographicShapeSeries ShapeModel
		{
			get;
			set;
		}

		internal override void OnHostedSeriesUpdated()
		{
			// The base call comes first so the shape path bindings sit alongside these. The hosted
			// series must already be set, because none of these calls check for null.
			base.OnHostedSeriesUpdated();

			ShapeModel.HostedSeries.SetBinding(ScatterPolygonSeries.ShapeStyleSelectorProperty, new Binding("ShapeStyleSelector") { Source = ShapeModel });
			ShapeModel.HostedSeries.SetBinding(ScatterPolygonSeries.ShapeStyleProperty, new Binding("ShapeStyle") { Source = ShapeModel });
			ShapeModel.HostedSeries.SetBinding(ScatterPolygonSeries.MarkerBrushProperty, new Binding("MarkerBrush") { Source = ShapeModel });
			ShapeModel.HostedSeries.SetBinding(ScatterPolygonSeries.MarkerOutlineProperty, new Binding("MarkerOutline") { Source = ShapeModel });
			ShapeModel.HostedSeries.SetBinding(ScatterPolygonSeries.MarkerTypeProperty, new Binding("MarkerType") { Source = ShapeModel });
			ShapeModel.HostedSeries.SetBinding(ScatterPolygonSeries.MarkerTemplateProperty, new Binding("MarkerTemplate") { Source = ShapeModel });
			ShapeModel.HostedSeries.SetBinding(ScatterPolygonSeries.MarkerThicknessProperty, new Binding("MarkerThickness") { Source = ShapeModel });
			ShapeModel.HostedSeries.SetBinding(ScatterPolygonSeries.MarkerCollisionAvoidanceProperty, new Binding("MarkerCollisionAvoidance") { Source = ShapeModel });
		}

		/// <summary>
		/// The bindings made in OnHostedSeriesUpdated already carry each marker and style change to
		/// the hosted series, so this handler and the ones below do no work.
		/// </summary>
		internal void MarkerTemplatePropertyUpdated()
		{
		}

		internal void MarkerCollisionAvoidanceUpdated()
		{
		}

		internal void MarkerTypeUpdated()
		{
		}

		internal void OnMarkerThicknessUpdated()
		{
		}

		internal void MarkerBrushUpdated()
		{
		}

		internal void MarkerOutlineUpdated()
		{
		}

		internal void MarkerStyleUpdated()
		{
		}

		internal void ShapeStyleSelectorUpdated()
		{
		}

		internal void ShapeStyleUpdated()
		{
		}
	}
}
