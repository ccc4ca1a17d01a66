/*
 * Fulfils the category trendline preparer contract with two empty methods, so calling either one
 * leaves the passed host, points, columns and parameters untouched.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using Infragistics.Reveal.Controls;

namespace Infragistics.Reveal.Controls.Charts
{
	/// <summary>
	/// Defines a default preparer of a category trendline 
	/// </summary>
	internal class DefaultCategoryTrendlinePreparer : IPreparesCategoryTrendline
	{
		#region Methods

		#region Public Methods
		/// <summary>
		/// Has no body, so the host, values and offset are ignored.
		/// </summary>
		public void PrepareLine(IHasCategoryTrendline trendlineHost, PreparationParams p, ValuesHolder h, double offset)
		{
		}

		/// <summary>
		/// Also empty: flattenedPoints gets no points added.
		/// </summary>
		public void PrepareLineCore(List<Point> flattenedPoints, TrendLineType trendLineType, IList<double> valueColumn, int period,
			Func<double, double> GetScaledXValue,
			Func<double, double> GetScaledYValue, 
			TrendResolutionParams trendResolutionParams)
		{
		}
		#endregion //Public Methods

		#endregion //Methods
	}
}
