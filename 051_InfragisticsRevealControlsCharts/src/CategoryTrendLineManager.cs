/*
 * Builds the screen points of a category series trend line from its value column. For fit types,
 * the fit calculator gets 1-based x values (index + 1) and bucket bounds shifted by one, and the x
 * scaler subtracts that one back. For average types, a per-index average column is filled and then
 * sampled at the first index of each bucket. Both paths pass their points and flattenedPoints to
 * FlattenTrendLine.
 */
namespace Infragistics.Reveal.Controls.Charts
{
    using global::System;
    using global::System.Collections.Generic;
    using global::System.Linq;
    using global::System.Text;



    using System.Windows;


    internal class CategoryTrendLineManager : CategoryTrendLineManagerBase
    {
        
        
        public override void PrepareLineCore(List<Point> flattenedPoints, TrendLineType trendLineType, IList<double> valueColumn, int period, Func<double, double> GetScaledXValue, Func<double, double> GetScaledYValue, TrendResolutionParams trendResolutionParams)
        {
            // Bucket numbers times bucket size give data indexes; for example, buckets 2 to 5 with
            // size 3 give 6 and 15.
            double valueToFirstBucket = trendResolutionParams.FirstBucket * trendResolutionParams.BucketSize;
            double valueToLastBucket = trendResolutionParams.LastBucket * trendResolutionParams.BucketSize;

            List<Point> resultPoints = new List<Point>();

            if (trendLineType == Infragistics.Reveal.Controls.Charts.TrendLineType.None)
            {
                // Returns before FlattenTrendLine, so flattenedPoints is left untouched for None.
                this.TrendCoefficients = null;
                this.TrendColumn.Clear();
                
                return;
            }

            if (CategoryTrendLineManagerBase.IsFit(trendLineType))
            {
                this.TrendColumn.Clear();                
                // The previous coefficients are passed in, and the result replaces them.
                this.TrendCoefficients = TrendFitCalculator.CalculateFit(resultPoints, trendLineType, trendResolutionParams, this.TrendCoefficients, valueColumn.Count,
                    (i => i + 1),
                    (i => valueColumn[i]),
                                  (x) => GetScaledXValue(x - 1),
                                  (y) => GetScaledYValue(y),
                                  valueToFirstBucket + 1,
                                  valueToLastBucket + 1);
            }

            // averages
            if (CategoryTrendLineManagerBase.IsAverage(trendLineType))
            {
                this.TrendCoefficients = null;
                
                TrendAverageCalculator.CalculateSingleValueAverage(trendLineType, TrendColumn, valueColumn, period);
                
                for (int bucketPos = trendResolutionParams.FirstBucket; bucketPos <= trendResolutionParams.LastBucket; bucketPos++)
                {
                    int xColumnVal = bucketPos * trendResolutionParams.BucketSize;
                    // Bucket start indexes outside the average column are skipped, so no point is
                    // added for them.
                    if (xColumnVal >= 0 && xColumnVal < this.TrendColumn.Count)
                    {
                        double x = GetScaledXValue((double)xColumnVal);
                        double y = GetScaledYValue(this.TrendColumn[xColumnVal]);
                        // The offset shifts only x; y stays as scaled.
                        resultPoints.Add(new Point(x + trendResolutionParams.Offset, y));
                    }
                }
            }
            
            FlattenTrendLine(resultPoints, trendResolutionParams, flattenedPoints);
        }
    }
}
