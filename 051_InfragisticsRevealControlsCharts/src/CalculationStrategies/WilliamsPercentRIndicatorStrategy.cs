using System;
using System.Collections.Generic;
using System.Linq;

namespace Infragistics.Reveal.Controls.Charts.CalculationStrategies
{
	/// <summary>
	/// Williams %R: the close relative to the highest high over the window, scaled to -100 through
	/// 0.
	/// </summary>
	public class WilliamsPercentRIndicatorStrategy : IndicatorCalculationStrategy
	{
		/// <summary>
		/// Tells to the financial calculation that the indicator based on the given data source have to wait for.
		/// </summary>
		public override IList<string> BasedOn(FinancialCalculationDataSource dataSource, FinancialCalculationSupportingCalculations supportingCalculations)
		{
			return new List<string>() { "HighColumn", "LowColumn", "CloseColumn" };
		}

		/// <summary>
		/// The method which is called by the financial calculation when we want to start calculation of an indicator based on one data source.
		/// </summary>
		public override bool CalculateIndicator(FinancialCalculationDataSource dataSource, FinancialCalculationSupportingCalculations supportingCalculations)
		{
			int p = dataSource.Period;
			var highColumn = dataSource.HighColumn;
			var lowColumn = dataSource.LowColumn;
			for (int i = 0; i < dataSource.Count; i++)
			{
				// The window is rows i - m + 1 through i, including the current row. At row 0 it
				// is empty, so max and min keep their extremes. NaN highs and lows are skipped.
				int m = Math.Min(p, i);

				double max = double.MinValue, min = double.MaxValue;

				for (int t = 0; t < m; t++)
				{
					// Find max.
					if (!double.IsNaN(highColumn[i - t]))
					{
						max = Math.Max(max, highColumn[i - t]);
					}

					// Find min.
					if (!double.IsNaN(lowColumn[i - t]))
					{
						min = Math.Min(min, lowColumn[i - t]);
					}
				}

				// Example: high 20, low 10, close 15 gives (15 - 20) / 10 * 100 = -50. A zero
				// range goes through MakeSafe.
				dataSource.IndicatorColumn[i] = supportingCalculations.MakeSafe((dataSource.CloseColumn[i] - max) / (max - min) * 100.0);
			}

			return true;
		}
	}
}
