/*
 * Holds and draws the geometry of one fragment of a stacked line series: a lower and an upper
 * polyline and one polygon, each paired with a hit-test twin. SetupHitAppearanceOverride copies
 * the visible Data into the twins and applies the hit brush, so the twins only follow geometry set
 * before it runs; ClearLine empties both sets. RenderOverride picks the set that matches the
 * context, and Index offsets the parent stacked series' view index by the fragment's reversed
 * position.
 */
using System;
using Infragistics.Portable.Graphics.Shapes;
using Infragistics.Portable.Graphics.Media;
using Infragistics.Portable.Components.UI;
using Infragistics.Portable.Runtime;
using Infragistics.Controls.Charts.Util;

namespace Infragistics.Controls.Charts
{
    internal class LineFragmentView : AnchoredCategorySeriesView
    {
        [Weak]
        internal LineFragment LineFragmentModel { get; private set; }

        /// <summary>
        /// ExportViewShapes sends polyline0 as the lower shape (also tagged Main), polyline1 as the
        /// upper shape and polygon01 as the translucent shape.
        /// </summary>
        internal Path polyline0 = new Path();
        internal Path polygon01 = new Path();
        internal Path polyline1 = new Path();
        internal Path hitPolyline0 = new Path();
        internal Path hitPolygon01 = new Path();
        internal Path hitPolyline1 = new Path();

        public LineFragmentView(LineFragment model)
            : base(model)
        {
            this.LineFragmentModel = model;
        }

        /// <summary>
        /// Clears the hit twins as well, so hit testing cannot find a fragment that no longer
        /// draws.
        /// </summary>
        internal void ClearLine()
        {
            this.polygon01.Data = null;
            this.polyline0.Data = null;
            this.polyline1.Data = null;
            this.hitPolygon01.Data = null;
            this.hitPolyline0.Data = null;
            this.hitPolyline1.Data = null;
        }

        internal override CategoryBucketCalculator CreateBucketCalculator()
        {
            return new LineFragmentBucketCalculator(this);
        }

        protected override void SetupAppearanceOverride()
        {
            base.SetupAppearanceOverride();
        }

        protected override void SetupHitAppearanceOverride()
        {
            base.SetupHitAppearanceOverride();

            Brush hitBrush = this.GetHitBrush();
            this.hitPolygon01.Data = this.polygon01.Data;
            this.hitPolyline0.Data = this.polyline0.Data;
            this.hitPolyline1.Data = this.polyline1.Data;
            // Both outline hit strokes are ActualThickness + 3 wide, e.g. 1 becomes 4; the polygon
            // twin gets a fill at full opacity instead of a stroke.
            this.hitPolyline0.Stroke = hitBrush;
            this.hitPolyline0.StrokeThickness = this.Model.ActualThickness + 3;
            this.hitPolyline1.Stroke = hitBrush;
            this.hitPolyline1.StrokeThickness = this.Model.ActualThickness + 3;
            ((Shape)hitPolygon01).Fill = hitBrush;
            ((FrameworkElement)hitPolygon01).Opacity = 1;
        }

        protected override void RenderOverride(Infragistics.RenderingContext context, bool isHitContext)
        {
            base.RenderOverride(context, isHitContext);

            // The polygon is drawn before the polylines so the lines stay on top.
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
                LineFragment clickedLineModel;
                StackedSeriesBase stackedModel;
                int fragmentsCount, seriesIndex, fragmentIndexInReverse, ind;

                clickedLineModel = this.LineFragmentModel;
                stackedModel = clickedLineModel.ParentSeries;

                fragmentsCount = stackedModel.Series.Count;
                seriesIndex = stackedModel.Series.IndexOf(clickedLineModel.LogicalSeriesLink);
                // With 3 series and this one at position 0, the reversed position is 2, so a
                // parent view Index of 5 yields 7.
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
