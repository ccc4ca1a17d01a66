using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;

namespace Infragistics.Reveal.Controls.Charts.CalculationStrategies
{
	/// <summary>
	/// Stochastic RSI is where each RSI value sits between the min and max of the preceding RSI
	/// values. It is a fraction, not a percent.
	/// </summary>
	public class StochRSIIndicatorStrategy : IndicatorCalculationStrategy
	{
		internal StreamingIndicatorCalculationStrategy RSIStrategy
		{
			get;
			set;
		}

		public StochRSIIndicatorStrategy()
		{
			this.RSIStrategy = new RelativeStrengthIndexIndicatorStrategy();
		}

		/// <summary>
		/// Tells to the financial calculation that the indicator based on the given data source have to wait for.
		/// </summary>
		public override IList<string> BasedOn(FinancialCalculationDataSource dataSource, FinancialCalculationSupportingCalculations supportingCalculations)
		{
			var result = new List<string>();

			result.AddRange(this.RSIStrategy.BasedOn(dataSource, supportingCalculations));
			return result;
		}

		/// <summary>
		/// The method which is called by the financial calculation when we want to start calculation of an indicator based on one data source.
		/// </summary>
		public override bool CalculateIndicator(FinancialCalculationDataSource dataSource, FinancialCalculationSupportingCalculations supportingCalculations)
		{
			var rsiEnum = this.RSIStrategy.ProvideStream(dataSource, supportingCalculations).GetEnumerator();

			int p = dataSource.Period;

			int j = 0;
			// Ring buffer of the last p RSI values. Row j goes to slot j % p, so with p = 3, row 5
			// overwrites slot 2.
			var cachedRsi = new double[p];
			for (j = 0; j < p; j++)
			{
				cachedRsi[j] = 0.0;
			}

			j = 0;
			while (rsiEnum.MoveNext())
			{
				// Only the filled slots are scanned. At row 0 nothing is scanned, so max stays
				// MinValue, min stays MaxValue, and the quotient goes through MakeSafe. NaN
				// entries are skipped.
				int m = Math.Min(p, j);

				double max = double.MinValue, min = double.MaxValue;

				int currDataSourceIndex = j % p;

				for (int t = 0; t < m; t++)
				{
					// Find max.
					if (!double.IsNaN(cachedRsi[m - t - 1]))
					{
						max = Math.Max(max, cachedRsi[m - t - 1]);
					}

					// Find min.
					if (!double.IsNaN(cachedRsi[m - t - 1]))
					{
						min = Math.Min(min, cachedRsi[m - t - 1]);
					}
				}

				// The value is stored after the scan, so the range excludes the current value, and
				// the result can fall below 0 or above 1.
				cachedRsi[currDataSourceIndex] = rsiEnum.Current;

				double indicatorValue = supportingCalculations.MakeSafe((rsiEnum.Current - min) / (max - min));
				dataSource.IndicatorColumn[j] = indicatorValue;

				j++;
			}

			return true;
		}
	}
}
