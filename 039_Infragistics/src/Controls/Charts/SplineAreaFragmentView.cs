/*
 * Holds and draws the geometry of one fragment of a stacked spline area series: two filled
 * polygons and two polylines, each paired with a hit-test twin. SetupHitAppearanceOverride copies
 * the visible Data into the twins and paints them with the hit brush. ClearRendering empties all
 * eight paths, and RenderOverride draws one set or the other per context. Index turns the
 * fragment's position in the parent stacked series into an offset from the parent view's Index,
 * and ExportViewShapes publishes the visible paths under fixed keys.
 */
using System;
using Infragistics.Portable.Graphics.Shapes;
using Infragistics.Portable.Graphics.Media;
using Infragistics.Portable.Components.UI;
using Infragistics.Portable.Runtime;
using Infragistics.Controls.Charts.Util;

namespace Infragistics.Controls.Charts
{
	internal class SplineAreaFragmentView : SplineSeriesBaseView
	{
		/// <summary>
		/// Read only by Index, which needs its ParentSeries and LogicalSeriesLink.
		/// </summary>
		[Weak]
		private SplineAreaFragment SplineAreaFragmentModel { get; set; }

        public override void OnInit()
        {
            base.OnInit();
        }
		
		/// <summary>
		/// polygon0 is exported as the fill, polygon1 as the translucent shape, polyline0 as the
		/// lower outline, and polyline1 as the upper outline, which is also tagged Main.
		/// </summary>
		internal Path polygon0 = new Path();
        internal Path polyline0 = new Path();
        internal Path polygon1 = new Path();
        internal Path polyline1 = new Path();
        internal Path hitPolygon0 = new Path();
        internal Path hitPolyline0 = new Path();
        internal Path hitPolygon1 = new Path();
        internal Path hitPolyline1 = new Path();

		public SplineAreaFragmentView(SplineAreaFragment model)
			: base(model)
		{
			SplineAreaFragmentModel = model;
		}

		/// <summary>
		/// Also nulls the hit twins, so a hit pass cannot match geometry that is no longer drawn.
		/// </summary>
		internal void ClearRendering()
		{
            this.polygon0.Data = null;
            this.polygon1.Data = null;
            this.polyline0.Data = null;
            this.polyline1.Data = null;
            this.hitPolygon0.Data = null;
            this.hitPolygon1.Data = null;
            this.hitPolyline0.Data = null;
            this.hitPolyline1.Data = null;
		}

        protected override void SetupAppearanceOverride()
		{
            base.SetupAppearanceOverride();
        }


        protected override void SetupHitAppearanceOverride()
        {
            base.SetupHitAppearanceOverride();

            Brush hitBrush = this.GetHitBrush();
            // Data is taken after the base setup; a later change to the visible paths is not seen
            // here until this method runs again.
            this.hitPolygon0.Data = this.polygon0.Data;
            this.hitPolygon1.Data = this.polygon1.Data;
            this.hitPolyline0.Data = this.polyline0.Data;
            this.hitPolyline1.Data = this.polyline1.Data;
            ((Shape)this.hitPolygon0).Fill = hitBrush;
            ((Shape)this.hitPolygon1).Fill = hitBrush;
            ((FrameworkElement)hitPolygon1).Opacity = 1;
            ((FrameworkElement)hitPolygon0).Opacity = 1;
            // Hit outlines are 3 wider than the drawn ones, e.g. thickness 2 gives 5.
            this.hitPolyline0.Stroke = hitBrush;
            this.hitPolyline0.StrokeThickness = this.Model.ActualThickness + 3;
            this.hitPolyline1.Stroke = hitBrush;
            this.hitPolyline1.StrokeThickness = this.Model.ActualThickness + 3;
        }

        internal override CategoryBucketCalculator CreateBucketCalculator()
        {
            return new SplineAreaFragmentBucketCalculator(this);
        }

        protected override void RenderOverride(Infragistics.RenderingContext context, bool isHitContext)
        {
            base.RenderOverride(context, isHitContext);

            // Nothing is drawn when the context says not to render; otherwise fills come before
            // outlines in both passes.
            if (context.ShouldRender)
            {
                if (isHitContext)
                {
                    context.RenderPath(this.hitPolygon0);
                    context.RenderPath(this.hitPolygon1);
                    context.RenderPath(this.hitPolyline0);
                    context.RenderPath(this.hitPolyline1);
                }
                else
                {
                    context.RenderPath(this.polygon0);
                    context.RenderPath(this.polygon1);
                    context.RenderPath(this.polyline0);
                    context.RenderPath(this.polyline1);
                }
            }
        }

        public override int Index
        {
            get
            {
                SplineAreaFragment clickedAreaModel;
                StackedSeriesBase stackedModel;
                int fragmentsCount, seriesIndex, fragmentIndexInReverse, ind;

                clickedAreaModel = this.SplineAreaFragmentModel;
                stackedModel = clickedAreaModel.ParentSeries;

                fragmentsCount = stackedModel.Series.Count;
                seriesIndex = stackedModel.Series.IndexOf(clickedAreaModel.LogicalSeriesLink);
                // For 5 series with this one at position 4, the reversed position is 0, so Index
                // equals the parent view's Index; position 0 would add 4.
                fragmentIndexInReverse = (fragmentsCount - 1 - seriesIndex);

                ind = (stackedModel.View.Index + fragmentIndexInReverse);

                return ind;
            }
        }

        protected internal override void ExportViewShapes(object svd)
        {
            base.ExportViewShapes(svd);

            this.Model.SeriesVisualDataManager.ExportPathData(svd, this.polyline0, "lowerShape", new string[] { "Lower" });
            this.Model.SeriesVisualDataManager.ExportPathData(svd, this.polyline1, "upperShape", new string[] { "Upper", "Main" });
            this.Model.SeriesVisualDataManager.ExportPathData(svd, this.polygon1, "translucentShape", new string[] { "Translucent" });
            this.Model.SeriesVisualDataManager.ExportPathData(svd, this.polygon0, "fillShape", new string[] { "Fill" });
        }
    }
}
