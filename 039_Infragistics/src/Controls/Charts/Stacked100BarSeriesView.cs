/*
 * View for Stacked100BarSeries that supplies its own bucket calculator and, outside thumbnail
 * views, applies the column-series default marker type and thickness when initialized.
 */
using System.Linq.Expressions;
using Infragistics.Controls.Charts.Util;
using Infragistics.Portable.Runtime;

namespace Infragistics.Controls.Charts
{
    internal class Stacked100BarSeriesView : StackedBarSeriesView
    {
		[Weak]
		internal Stacked100BarSeries Stacked100BarModel { get; private set; }

        public Stacked100BarSeriesView(Stacked100BarSeries model) : base(model)
        {
            this.Stacked100BarModel = model;
        }

        internal override CategoryBucketCalculator CreateBucketCalculator()
        {
            return new Stacked100BarBucketCalculator(this);
        }

        public override void OnInit()
        {
            base.OnInit();

            // Thumbnail views skip this and keep the model's current values; the defaults are
            // applied after base.OnInit.
            if (!IsThumbnailView)
            {
                StackedModel.MarkerType = Defaults.ColumnSeries_MarkerType;
                StackedModel.Thickness = Defaults.ColumnSeries_Thickness;
            }
        }
    }
}
