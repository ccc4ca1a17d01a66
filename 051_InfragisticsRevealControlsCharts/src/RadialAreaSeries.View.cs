/*
 * Builds and binds four Path shapes that draw a radial area series: two filled polygons and two
 * outline polylines, all placed on the series root Canvas. AttachUI first detaches each path, then
 * adds it to the given Canvas. Each path's fill or stroke settings follow the series through
 * bindings rather than copied values. Unless the view is a thumbnail, AttachUI then asks the
 * series to render so the paths get geometry. ExportViewShapes passes each path to the series'
 * visual data manager under a shape name with role tags.
 */
using System;
using System.Windows.Controls;
using System.Windows;
using Infragistics.Reveal;
using System.Windows.Shapes;
using System.Windows.Data;

namespace Infragistics.Reveal.Controls.Charts
{
	internal class RadialAreaSeriesView : AnchoredRadialSeriesView
	{
		#region Construction

		public RadialAreaSeriesView(RadialAreaSeries model) : base(model)
		{
			RadialAreaModel = model;
		}

		#endregion

		#region Properties

		protected RadialAreaSeries RadialAreaModel { get; set; }

		#region VisualControls

		/// <summary>
		/// polygon0 is the opaque fill, polygon1 a half-opacity translucent fill, polyline0 the
		/// lower outline, and polyline1 the upper outline, which is also marked as the main
		/// geometry. The fields are created once with the view and reused on every AttachUI.
		/// </summary>
		internal Path polygon0 = new Path();
		internal Path polyline0 = new Path();
		internal Path polygon1 = new Path();
		internal Path polyline1 = new Path();

		#endregion

		#endregion

		#region Functions

		public override void AttachUI(Canvas rootCanvas)
		{
			base.AttachUI(rootCanvas);

			// The detach calls come before the adds because a WPF element may have only one parent
			// at a time.
			polygon0.Detach();
			polygon1.Detach();
			polyline0.Detach();
			polyline1.Detach();

			// Add and bind the visuals to the series to reflect dependency property changes
			rootCanvas.Children.Add(polygon0);
			// The binding has the series as its Source, so the fill follows ActualBrush whenever
			// that property changes.
			polygon0.SetBinding(Shape.FillProperty, new Binding("ActualBrush") { Source = RadialAreaModel });

			rootCanvas.Children.Add(polygon1);
			polygon1.SetBinding(Shape.FillProperty, new Binding("ActualBrush") { Source = RadialAreaModel });
			// polygon1 uses the same brush as polygon0 at 0.5 opacity and is flagged as the
			// translucent portion visual.
			polygon1.Opacity = 0.5;
			VisualInformationManager.SetIsTranslucentPortionVisual(polygon1, true);

			rootCanvas.Children.Add(polyline0);
			polyline0.SetBinding(Shape.StrokeProperty, new Binding("ActualOutline") { Source = RadialAreaModel });
			polyline0.SetBinding(Shape.StrokeThicknessProperty, new Binding("ActualThickness") { Source = RadialAreaModel });
			polyline0.SetBinding(Shape.StrokeDashCapProperty, new Binding("DashCap") { Source = RadialAreaModel });
			// DashArray passes through a DoubleCollectionDuplicator converter, and each polyline
			// gets its own converter instance.
			polyline0.SetBinding(Shape.StrokeDashArrayProperty, new Binding("DashArray") { Source = RadialAreaModel, Converter = new DoubleCollectionDuplicator() });
			VisualInformationManager.SetIsOutlineVisual(polyline0, true);
			polyline0.SetBinding(Shape.StrokeLineJoinProperty, new Binding("LineJoin") { Source = RadialAreaModel });
			polyline0.SetBinding(Shape.StrokeMiterLimitProperty, new Binding("MiterLimit") { Source = RadialAreaModel });
			polyline0.SetBinding(Shape.StrokeStartLineCapProperty, new Binding("StartCap") { Source = RadialAreaModel });
			polyline0.SetBinding(Shape.StrokeEndLineCapProperty, new Binding("EndCap") { Source = RadialAreaModel });
			polyline0.SetBinding(Shape.StrokeLineJoinProperty, new Binding("LineJoin") { Source = RadialAreaModel });

			rootCanvas.Children.Add(polyline1);
			polyline1.SetBinding(Shape.StrokeProperty, new Binding("ActualOutline") { Source = RadialAreaModel });
			polyline1.SetBinding(Shape.StrokeThicknessProperty, new Binding("ActualThickness") { Source = RadialAreaModel });
			polyline1.SetBinding(Shape.StrokeDashCapProperty, new Binding("DashCap") { Source = RadialAreaModel });
			polyline1.SetBinding(Shape.StrokeDashArrayProperty, new Binding("DashArray") { Source = RadialAreaModel, Converter = new DoubleCollectionDuplicator() });
			VisualInformationManager.SetIsOutlineVisual(polyline1, true);
			// polyline1 carries both the outline and the main geometry flags, matching the "Upper"
			// and "Main" tags it gets in ExportViewShapes.
			VisualInformationManager.SetIsMainGeometryVisual(polyline1, true);
			polyline1.SetBinding(Shape.StrokeLineJoinProperty, new Binding("LineJoin") { Source = RadialAreaModel });
			polyline1.SetBinding(Shape.StrokeMiterLimitProperty, new Binding("MiterLimit") { Source = RadialAreaModel });
			polyline1.SetBinding(Shape.StrokeStartLineCapProperty, new Binding("StartCap") { Source = RadialAreaModel });
			polyline1.SetBinding(Shape.StrokeEndLineCapProperty, new Binding("EndCap") { Source = RadialAreaModel });
			polyline1.SetBinding(Shape.StrokeLineJoinProperty, new Binding("LineJoin") { Source = RadialAreaModel });

			// Thumbnail views attach the shapes but skip this render call.
			if (!IsThumbnailView) RadialAreaModel.RenderSeries(false);
		}

		protected internal override void ExportViewShapes(object svd)
		{
			base.ExportViewShapes(svd);
			// The shapes are exported in this order: lower outline, upper outline, translucent
			// fill, fill. Each gets a shape name and the role tags given alongside it.
			this.Model.SeriesVisualDataManager.ExportPathData(svd, this.polyline0, "lowerShape", new string[] { "Lower" });
			this.Model.SeriesVisualDataManager.ExportPathData(svd, this.polyline1, "upperShape", new string[] { "Upper", "Main" });
			this.Model.SeriesVisualDataManager.ExportPathData(svd, this.polygon1, "translucentShape", new string[] { "Translucent" });
			this.Model.SeriesVisualDataManager.ExportPathData(svd, this.polygon0, "fillShape", new string[] { "Fill" });
		}

		#endregion
	}
}
