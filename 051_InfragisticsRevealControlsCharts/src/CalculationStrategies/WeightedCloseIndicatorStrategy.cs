using System.Collections.Generic;

namespace Infragistics.Reveal.Controls.Charts.CalculationStrategies
{
	/// <summary>
	/// Computed per row, with no dependence on other rows.
	/// </summary>
	public class WeightedCloseIndicatorStrategy : ItemwiseIndicatorCalculationStrategy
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
		public override bool CalculateIndicatorItem(FinancialCalculationDataSource dataSource, FinancialCalculationSupportingCalculations supportingCalculations, int currentIndex)
		{
			// Close is weighted twice: (H + L + 2C) / 4. Example: H 12, L 8, C 10 gives 40 / 4 =
			// 10.
			dataSource.IndicatorColumn[currentIndex] = (dataSource.HighColumn[currentIndex] + dataSource.LowColumn[currentIndex] + dataSource.CloseColumn[currentIndex] * 2.0) / 4.0;

			return true;
		}
	}
}
