using System;
using System.Collections.Generic;
using System.Linq;

namespace Infragistics.Reveal.Controls.Charts.CalculationStrategies
{
	/// <summary>
	/// Streams RSI over the close column. Rows before Period hold 0 while the up and down averages
	/// warm up. If Count is 0, nothing is yielded.
	/// </summary>
	public class RelativeStrengthIndexIndicatorStrategy : StreamingIndicatorCalculationStrategy
	{
		public override IList<string> BasedOn(FinancialCalculationDataSource dataSource, FinancialCalculationSupportingCalculations supportingCalculations)
		{
			return new List<string>() { "CloseColumn" };
		}

		public override bool CalculateIndicator(FinancialCalculationDataSource dataSource, FinancialCalculationSupportingCalculations supportingCalculations)
		{
			int dataSourceIndex = 0;

			// For each new value of RSI, saved it to the indicator column.
			foreach (double rsiValue in this.ProvideStream(dataSource, supportingCalculations))
			{
				// The stream yields exactly one value per row, in order, so the running index
				// matches the row.
				dataSource.IndicatorColumn[dataSourceIndex] = rsiValue;

				dataSourceIndex++;
			}

			// Finished.
			return true;
		}

		public override IEnumerable<double> ProvideStream(FinancialCalculationDataSource dataSource, FinancialCalculationSupportingCalculations supportingCalculations)
		{
			// Initialize.
			double smooth = dataSource.Period - 1;
			double upCMMA = 0.0, downCMMA = 0.0;

			// Initialize column vars.
			var indicatorColumn = dataSource.IndicatorColumn;
			var closeColumn = dataSource.CloseColumn;

			double currentIndicatorValue = 0.0;

			// Only for first count (the first count are 0).
			if (indicatorColumn.Count > 0)
			{
				// First saved value is 0.
				currentIndicatorValue = 0.0;

				// Give control to strategy caller.
				yield return currentIndicatorValue;
			}

			// Warm-up period.
			for (int i = 1; i < Math.Min(dataSource.Period, indicatorColumn.Count); i++)
			{
				double diff = closeColumn[i] - closeColumn[i - 1];
				// A flat move (diff 0) counts as a downward move of 0.
				double upward = diff > 0 ? diff : 0.0, downward = diff > 0 ? 0.0 : -diff;

				// Warm-up sums the moves divided by Period - 1. With Period 1 this loop never
				// runs, so the division by zero is never reached.
				upCMMA = upCMMA + upward / smooth;
				downCMMA = downCMMA + downward / smooth;

				// Calculate.
				currentIndicatorValue = 0.0;

				// Give control to strategy caller.
				yield return currentIndicatorValue;
			}

			// Calculate with indicator.
			for (int i = dataSource.Period; i < indicatorColumn.Count; i++)
			{
				double diff = closeColumn[i] - closeColumn[i - 1];
				double upward = diff > 0 ? diff : 0.0, downward = diff > 0 ? 0.0 : -diff;

				// Smoothing: new = (old * (Period - 1) + move) / Period. Example with Period 14
				// and old 1.0: a move of 2.8 gives 15.8 / 14 ≈ 1.129. When the up average is 0,
				// the result is 0, which also covers both averages being 0.
				upCMMA = (upCMMA * smooth + upward) / (smooth + 1);
				downCMMA = (downCMMA * smooth + downward) / (smooth + 1);

				// Calculate.
				currentIndicatorValue = supportingCalculations.MakeSafe(upCMMA != 0.0 ? 100.0 * upCMMA / (upCMMA + downCMMA) : 0.0);

				// Give control to strategy caller.
				yield return currentIndicatorValue;
			}
		}
	}
}
