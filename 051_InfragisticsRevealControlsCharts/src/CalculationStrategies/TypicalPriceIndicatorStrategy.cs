using System.Collections.Generic;

namespace Infragistics.Reveal.Controls.Charts.CalculationStrategies
{
	/// <summary>
	/// Copies the typical price column into the indicator column unchanged.
	/// </summary>
	public class TypicalPriceIndicatorStrategy : IndicatorCalculationStrategy
	{
		/// <summary>
		/// Tells to the financial calculation that the indicator based on the given data source have to wait for.
		/// </summary>
		public override IList<string> BasedOn(FinancialCalculationDataSource dataSource, FinancialCalculationSupportingCalculations supportingCalculations)
		{
			var result = new List<string>();

			// The only dependencies are those of the typical column itself.
			result.AddRange(dataSource.TypicalColumn.BasedOn);

			return result;
		}

		/// <summary>
		/// The method which is called by the financial calculation when we want to start calculation of an indicator based on one data source.
		/// </summary>
		public override bool CalculateIndicator(FinancialCalculationDataSource dataSource, FinancialCalculationSupportingCalculations supportingCalculations)
		{
			int j = 0;
			// One row per typical element, starting at row 0.
			foreach (var typicalElement in dataSource.TypicalColumn)
			{
				dataSource.IndicatorColumn[j] = typicalElement;

				j++;
			}

			return true;
		}
	}
}
