using System.Collections.Generic;

namespace Infragistics.Reveal.Controls.Charts.CalculationStrategies
{
	/// <summary>
	/// TRIX: the one-row rate of change of a triple EMA of the close, as a fraction.
	/// </summary>
	public class TRIXIndicatorStrategy : IndicatorCalculationStrategy
	{
		/// <summary>
		/// Tells to the financial calculation that the indicator based on the given data source have to wait for.
		/// </summary>
		public override IList<string> BasedOn(FinancialCalculationDataSource dataSource, FinancialCalculationSupportingCalculations supportingCalculations)
		{
			var result = new List<string>() { "CloseColumn" };

			result.AddRange(supportingCalculations.EMA.BasedOn);
			return result;
		}

		/// <summary>
		/// The method which is called by the financial calculation when we want to start calculation of an indicator based on one data source.
		/// </summary>
		public override bool CalculateIndicator(FinancialCalculationDataSource dataSource, FinancialCalculationSupportingCalculations supportingCalculations)
		{
			var EMA1_first = supportingCalculations.EMA.Strategy(dataSource.CloseColumn, dataSource.Period);
			var EMA2_first = supportingCalculations.EMA.Strategy(EMA1_first, dataSource.Period);
			// Three EMAs are chained, each with the same Period.
			var EMA3_first = supportingCalculations.EMA.Strategy(EMA2_first, dataSource.Period).GetEnumerator();

			var r1 = dataSource.IndicatorColumn;
			if (r1.Count > 0)
			{
				// Row 0 has no previous value, so it is 0.
				r1[0] = 0.0;
			}

			int i = 1;
			// The first triple-EMA value only seeds the previous value. Output starts at row 1.
			EMA3_first.MoveNext();
			double EMA3_first_i_minus_1 = EMA3_first.Current;
			while (EMA3_first.MoveNext())
			{
				// Example: previous 50, current 51 gives 1 / 50 = 0.02. A previous value of 0 goes
				// through MakeSafe.
				r1[i] = supportingCalculations.MakeSafe((EMA3_first.Current - EMA3_first_i_minus_1) / EMA3_first_i_minus_1);
				EMA3_first_i_minus_1 = EMA3_first.Current;

				i++;
			}

			return true;
		}
	}
}
