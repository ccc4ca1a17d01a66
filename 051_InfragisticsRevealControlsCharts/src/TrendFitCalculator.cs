/*
 * Fits a regression curve of the chosen trendline type to unscaled data and samples it across the
 * pixel viewport as screen points. Coefficients come from LeastSquaresFit unless the caller passes
 * cached ones, and they are returned for reuse. Sampled X values run from xmin to xmax, are
 * evaluated with the matching function, and are then mapped through the supplied scaling
 * functions.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Runtime.CompilerServices;

using Infragistics.Reveal.Controls.Charts.Util;

namespace Infragistics.Reveal.Controls.Charts
{
	internal class TrendFitCalculator
	{
		public static double[] CalculateFit(List<Point> trend, TrendLineType trendLineType, TrendResolutionParams trendResolutionParams, [SwiftMutableParameter]double[] trendCoefficients, int count, 
			Func<int, double> GetUnscaledX, 
			Func<int, double> GetUnscaledY, 
			Func<double, double> GetScaledXValue,
			Func<double, double> GetScaledYValue,
			double xmin, double xmax)
		{
			// Only calculate the fit if the coefficients are null
			if (trendCoefficients == null)
			{
				switch (trendLineType)
				{
					case TrendLineType.Linear:
						trendCoefficients = LeastSquaresFit.LinearFit(count, GetUnscaledX, GetUnscaledY);
						break;
					case TrendLineType.Quadratic:
						trendCoefficients = LeastSquaresFit.QuadraticFit(count, GetUnscaledX, GetUnscaledY);
						break;
					case TrendLineType.Cubic:
						trendCoefficients = LeastSquaresFit.CubicFit(count, GetUnscaledX, GetUnscaledY);
						break;
					case TrendLineType.Quartic:
						trendCoefficients = LeastSquaresFit.QuarticFit(count, GetUnscaledX, GetUnscaledY);
						break;
					case TrendLineType.Quintic:
						trendCoefficients = LeastSquaresFit.QuinticFit(count, GetUnscaledX, GetUnscaledY);
						break;
					case TrendLineType.Exponential:
						trendCoefficients = LeastSquaresFit.ExponentialFit(count, GetUnscaledX, GetUnscaledY);
						break;
					case TrendLineType.Logarithmic:
						trendCoefficients = LeastSquaresFit.LogarithmicFit(count, GetUnscaledX, GetUnscaledY);
						break;
					case TrendLineType.Power:
						trendCoefficients = LeastSquaresFit.PowerLawFit(count, GetUnscaledX, GetUnscaledY);
						break;
					default:
						throw new NotImplementedException();
				}
			}

			// A fit that returns null makes this method return null and leaves trend untouched.
			if (trendCoefficients == null)
				return null;

			int i = 0;
			while (i < trendResolutionParams.Viewport.Width)
			{
				// Calculate the value for the trend at location i then scale to the current axis range.
				double u = ((double)i / ((double)trendResolutionParams.Viewport.Width - 1));
				double tX = xmin + (u * (xmax - xmin));
				// Interpolate the fit.
				double tY = double.NaN;
				switch (trendLineType)
				{
					case TrendLineType.Linear:
						tY = LeastSquaresFit.LinearEvaluate(trendCoefficients, tX);
						break;
					case TrendLineType.Quadratic:
						tY = LeastSquaresFit.QuadraticEvaluate(trendCoefficients, tX);
						break;
					case TrendLineType.Cubic:
						tY = LeastSquaresFit.CubicEvaluate(trendCoefficients, tX);
						break;
					case TrendLineType.Quartic:
						tY = LeastSquaresFit.QuarticEvaluate(trendCoefficients, tX);
						break;
					case TrendLineType.Quintic:
						tY = LeastSquaresFit.QuinticEvaluate(trendCoefficients, tX);
						break;
					case TrendLineType.Exponential:
						tY = LeastSquaresFit.ExponentialEvaluate(trendCoefficients, tX);
						break;
					case TrendLineType.Logarithmic:
						tY = LeastSquaresFit.LogarithmicEvaluate(trendCoefficients, tX);
						break;
					case TrendLineType.Power:
						tY = LeastSquaresFit.PowerLawEvaluate(trendCoefficients, tX);
						break;
					default:
						throw new NotImplementedException();
				}
				// Scale
				tX = GetScaledXValue(tX);
				tY = GetScaledYValue(tY);

				// Samples with a NaN or infinite scaled Y are dropped, so trend can hold fewer
				// points than there are samples; only X receives the pan Offset.
				if (!double.IsNaN(tY) && !double.IsInfinity(tY))
				{
					trend.Add(new Point(tX + trendResolutionParams.Offset, tY));
				}

				// Step in 2s because we are choosing a 2x larger bin width. 
				i += 2;
			}

			return trendCoefficients;
		}
	}
}
