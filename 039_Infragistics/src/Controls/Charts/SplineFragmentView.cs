/*
 * Holds and draws the geometry of one fragment of a stacked spline series: a lower and an upper
 * polyline and one polygon, each paired with a hit-test twin. SetupHitAppearanceOverride copies
 * the visible Data into the twins and styles them with the hit brush. ClearRendering empties both
 * sets, and RenderOverride draws the set that matches the context. Index derives the fragment's
 * index from the parent stacked series.
 */
using System;
using Infragistics.Portable.Graphics.Shapes;
using Infragistics.Portable.Graphics.Media;
using Infragistics.Portable.Components.UI;
using Infragistics.Portable.Runtime;
using Infragistics.Controls.Charts.Util;

namespace Infragistics.Controls.Charts
{
	internal class SplineFragmentView : SplineSeriesBaseView
	{
		[Weak]
		internal SplineFragment SplineFragmentModel { get; private set; }

        /// <summary>
        /// polyline0 is exported as lower and Main, polyline1 as upper, and polygon01 as
        /// translucent.
        /// </summary>
        internal Path polyline0 = new Path();
        internal Path polygon01 = new Path();
        internal Path polyline1 = new Path();
        internal Path hitPolyline0 = new Path();
        internal Path hitPolygon01 = new Path();
        internal Path hitPolyline1 = new Path();

		public SplineFragmentView(SplineFragment model)
			: base(model)
		{
			SplineFragmentModel = model;
		}

        internal override CategoryBucketCalculator CreateBucketCalculator()
        {
            return new SplineFragmentBucketCalculator(this);
        }

		/// <summary>
		/// Hit twins are cleared together with the visible paths so both sets stay in step.
		/// </summary>
		internal void ClearRendering()
		{ 
            this.polygon01.Data = null;
            this.polyline0.Data = null;
            this.polyline1.Data = null;
            this.hitPolygon01.Data = null;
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

            // The visible paths must already hold their geometry here; the twins keep whatever
            // value is copied at this point.
            this.hitPolygon01.Data = this.polygon01.Data; 
            this.hitPolyline0.Data = this.polyline0.Data; 
            this.hitPolyline1.Data = this.polyline1.Data;

            // Outline hit strokes add 3 to ActualThickness, e.g. 3 becomes 6, and the polygon twin
            // is filled at full opacity.
            this.hitPolyline0.Stroke = hitBrush;
            this.hitPolyline0.StrokeThickness = this.Model.ActualThickness + 3;
            this.hitPolyline1.Stroke = hitBrush;
            this.hitPolyline1.StrokeThickness = this.Model.ActualThickness + 3;
            ((Shape)this.hitPolygon01).Fill = hitBrush;
            ((FrameworkElement)this.hitPolygon01).Opacity = 1.0;
        }

        protected override void RenderOverride(Infragistics.RenderingContext context, bool isHitContext)
        {
            base.RenderOverride(context, isHitContext);

            // Polygon first, lines second, in both the hit pass and the normal pass.
            if (context.ShouldRender)
            {
                if (isHitContext)
                {
                    context.RenderPath(this.hitPolygon01);
                    context.RenderPath(this.hitPolyline0);
                    context.RenderPath(this.hitPolyline1);
                }
                else
                {
                    context.RenderPath(this.polygon01);
                    context.RenderPath(this.polyline0);
                    context.RenderPath(this.polyline1);
                }
            }
        }

        public override int Index
        {
            get
            {
                SplineFragment clickedSplineModel;
                StackedSeriesBase stackedModel;
                int fragmentsCount, seriesIndex, fragmentIndexInReverse, ind;

                clickedSplineModel = this.SplineFragmentModel;
                stackedModel = clickedSplineModel.ParentSeries;

                fragmentsCount = stackedModel.Series.Count;
                seriesIndex = stackedModel.Series.IndexOf(clickedSplineModel.LogicalSeriesLink);
                // Fragments count down from the end: with 2 series, position 0 gives offset 1 and
                // position 1 gives offset 0 from the parent view's Index.
                fragmentIndexInReverse = (fragmentsCount - 1 - seriesIndex);

                ind = (stackedModel.View.Index + fragmentIndexInReverse);

                return ind;
            }
        }

        protected internal override void ExportViewShapes(object svd)
        {
            base.ExportViewShapes(svd);

            this.Model.SeriesVisualDataManager.ExportPathData(svd, this.polyline0, "lowerShape", new string[] { "Lower", "Main" });
            this.Model.SeriesVisualDataManager.ExportPathData(svd, this.polyline1, "upperShape", new string[] { "Upper" });
            this.Model.SeriesVisualDataManager.ExportPathData(svd, this.polygon01, "translucentShape", new string[] { "Translucent" });
        }
    }
}
