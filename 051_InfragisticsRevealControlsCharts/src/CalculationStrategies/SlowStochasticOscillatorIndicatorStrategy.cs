using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Reveal.Controls.Charts.CalculationStrategies
{
	/// <summary>
	/// Slow stochastic: the %K stream smoothed by an EMA.
	/// </summary>
	public class SlowStochasticOscillatorIndicatorStrategy : IndicatorCalculationStrategy
	{
		internal StreamingIndicatorCalculationStrategy PercentKStrategy
		{
			get;
			set;
		}

		public SlowStochasticOscillatorIndicatorStrategy()
		{
			this.PercentKStrategy = new PercentKCalculationStrategy();
		}

		/// <summary>
		/// Tells to the financial calculation that the indicator based on the given data source have to wait for.
		/// Here the wait is for the PercentK column, and the EMA indicator on top of it.
		/// </summary>
		public override IList<string> BasedOn(FinancialCalculationDataSource dataSource, FinancialCalculationSupportingCalculations supportingCalculations)
		{
			var b = new List<string>();

			b.AddRange(this.PercentKStrategy.BasedOn(dataSource, supportingCalculations));
			// Dependencies are the %K inputs plus the EMA's own. Duplicates are not removed.
			b.AddRange(supportingCalculations.EMA.BasedOn);

			return b;
		}

		/// <summary>
		/// The method which is called by the financial calculation when we want to start calculation of an indicator based on one data source.
		/// </summary>
		public override bool CalculateIndicator(FinancialCalculationDataSource dataSource, FinancialCalculationSupportingCalculations supportingCalculations)
		{
			var percentKEnumerable = this.PercentKStrategy.ProvideStream(dataSource, supportingCalculations);
			// The smoothing period is fixed at 3 and does not follow dataSource.Period.
			var d = supportingCalculations.EMA.Strategy(percentKEnumerable, 3); // NOTE: This is the Slow part of SSO.

			int dataIndex = 0;
			// Values are written from row 0 up, so the EMA must yield one value per %K value to
			// stay aligned with rows.
			foreach (var element in d)
			{
				dataSource.IndicatorColumn[dataIndex] = element;

				dataIndex++;
			}

			return true;
		}
	}
}
