using System.Collections.Generic;

namespace Infragistics.Reveal.Controls.Charts.CalculationStrategies
{
	/// <summary>
	/// Standard deviation of the typical price over Period rows.
	/// </summary>
	public class StandardDeviationIndicatorStrategy : IndicatorCalculationStrategy
	{
		/// <summary>
		/// Tells to the financial calculation that the indicator based on the given data source have to wait for.
		/// </summary>
		public override IList<string> BasedOn(FinancialCalculationDataSource dataSource, FinancialCalculationSupportingCalculations supportingCalculations)
		{
			var result = new List<string>();

			// The deviation runs over the typical column, so that column's own inputs must be
			// ready first.
			result.AddRange(dataSource.TypicalColumn.BasedOn);
			result.AddRange(supportingCalculations.STDEV.BasedOn);

			return result;
		}

		/// <summary>
		/// The method which is called by the financial calculation when we want to start calculation of an indicator based on one data source.
		/// </summary>
		public override bool CalculateIndicator(FinancialCalculationDataSource dataSource, FinancialCalculationSupportingCalculations supportingCalculations)
		{
			var results = supportingCalculations.STDEV.Strategy(dataSource.TypicalColumn, dataSource.Period).GetEnumerator();

			var c = dataSource.IndicatorColumn;

			int j = 0;
			// Results fill the indicator column from row 0 in stream order.
			while (results.MoveNext())
			{
				c[j] = results.Current;

				j++;
			}

			return true;
		}
	}
}
