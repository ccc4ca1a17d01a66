/*
 * Serves as a fallback trendline host that reports no trendline: type None, period 1, horizontal
 * orientation, and a category preparer whose methods do nothing.
 */
using Infragistics.Reveal.Controls.Charts;

namespace Infragistics.Reveal.Controls.Charts
{
	/// <summary>
	/// Defines a default host of a category trendline and TrendLinePreparer
	/// </summary>
	internal class DefaultCategoryTrendlineHost : IHasCategoryTrendline, IHasTrendline
	{
		/// <summary>
		/// Created once in the constructor and never replaced, so every read of TrendlinePreparer
		/// returns the same instance.
		/// </summary>
		private IPreparesCategoryTrendline _trendLinePreparer;

		#region Constructors

		public DefaultCategoryTrendlineHost()
		{
			_trendLinePreparer = new DefaultCategoryTrendlinePreparer();
		}
		#endregion
		#region IHasCategoryTrendline Members

		public IPreparesCategoryTrendline TrendlinePreparer
		{
			get { return _trendLinePreparer; }
		}

		#endregion


		#region IHasTrendline Members

		public TrendLineType TrendLineType
		{
			get { return TrendLineType.None; }
		}

		public int TrendLinePeriod
		{
			get { return 1; }
		}

		#endregion

		#region IHasTrend Members

		public bool IsVertical
		{
			//default
			get { return false; }
		}

		#endregion
	}
}
