/*
 * Fills cached trend columns with moving averages of chart values, choosing the averaging method
 * from the trendline type. Both public methods run only when the target column is empty, so a
 * filled column acts as a cache that the caller must clear to recompute.
 */
using System;
using System.Collections.Generic;
using System.Windows;

using Infragistics.Reveal.Controls.Charts.Util;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Charts
{
	internal class TrendAverageCalculator
	{

		#region Methods


		#region Static Methods
		private static IEnumerable<double> GetAverage(TrendLineType trendLineType, IEnumerable<double> sourceColumn, [SwiftMutableParameter]int period)
		{
			switch (trendLineType)
			{
				case TrendLineType.SimpleMovingAverage:
				case TrendLineType.ExponentialMovingAverage:
				case TrendLineType.ModifiedMovingAverage:
				case TrendLineType.WeightedMovingAverage:
					// Periods below 1 are raised to 1 for the period-based averages, so a period
					// of 0 or -3 becomes 1; the cumulative average ignores the period.
					if (period < 1)
					{
						period = 1;
					}
					break;
			}

			switch (trendLineType)
			{
				case TrendLineType.SimpleMovingAverage:
					return TrendCalculators.SMA(sourceColumn, period);
				case TrendLineType.ExponentialMovingAverage:
					return TrendCalculators.EMA(sourceColumn, period);
				case TrendLineType.ModifiedMovingAverage:
					return TrendCalculators.MMA(sourceColumn, period);
				case TrendLineType.CumulativeMovingAverage:
					return TrendCalculators.CMA(sourceColumn);
				case TrendLineType.WeightedMovingAverage:
					return TrendCalculators.WMA(sourceColumn, period);
				default:
					// Types that are not averages, such as Linear or None, reach this case and
					// throw, so callers must pass only moving-average types.
					throw new NotImplementedException();
			}
		}

		public static void CalculateSingleValueAverage(TrendLineType trendLineType, IList<double> trendColumn, IList<double> valueColumn, int period)
		{
			// Only calculate the fit if the cached fit data is empty.
			if (trendColumn.Count == 0)
			{
				foreach (double d in GetAverage(trendLineType, valueColumn, period))
				{
					trendColumn.Add(d);
				}
			}

		}

		public static void CalculateXYAverage(TrendLineType trendLineType, IList<Point> trendColumn, IEnumerable<double> XColumn, IEnumerable<double> YColumn, int period)
		{
			// Only calculate the fit if the cached fit data is empty.
			if (trendColumn.Count == 0)
			{
				var averageXColumnEnumerator = GetAverage(trendLineType, XColumn, period).GetEnumerator();
				var averageYColumnEnumerator = GetAverage(trendLineType, YColumn, period).GetEnumerator();

				// Stops at the shorter of the two averaged sequences, pairing the nth averaged X
				// with the nth averaged Y.
				while (averageXColumnEnumerator.MoveNext() && averageYColumnEnumerator.MoveNext())
				{
					trendColumn.Add(new Point(averageXColumnEnumerator.Current, averageYColumnEnumerator.Current));
				}
			}
		}

		#endregion //Static Methods

		#endregion //Methods
	}
}
