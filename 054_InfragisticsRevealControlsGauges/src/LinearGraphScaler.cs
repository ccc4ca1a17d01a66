/*
 * Maps values linearly between a data range (minimum to maximum) and a scale range (start to end),
 * flipping the direction when the scale is inverted. Scale rounds its result to two decimals,
 * while Unscale runs the same mapping backwards without rounding.
 */
using System;

namespace Infragistics.Reveal.Controls.Gauges
{
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public class LinearGraphScaler
	{
		public double StartValue
		{
			get { return _startValue; }
		}

		public double EndValue
		{
			get { return _endValue; }
		}

		public LinearGraphScaler(double minimumValue, double maximumValue, double scaleStartValue, double scaleEndValue, bool isScaleInverted)
		{
			_scaleStartValue = scaleStartValue;
			_scaleEndValue = scaleEndValue;
			_isScaleInverted = isScaleInverted;
			_minimumValue = minimumValue;
			_maximumValue = maximumValue;

			_startValue = scaleStartValue;
			_endValue = scaleEndValue;
		}

		public double Scale(double value)
		{
			var normalized = (value - _minimumValue) / (_maximumValue - _minimumValue);

			if (_isScaleInverted)
				normalized = 1.0 - normalized;

			// With minimum 0, maximum 100, start 10, end 210 and value 25, normalized is 0.25 and
			// the result is 60, or 160 when inverted.
			var result = _startValue + (_endValue - _startValue) * normalized;

			// Because of this rounding, Unscale(Scale(v)) can differ slightly from v.
			return Math.Round(result * 100.0) / 100.0;
		}

		internal double Unscale(double value)
		{
			var normalized = (value - _startValue) / (_endValue - _startValue);

			if (_isScaleInverted)
				normalized = 1.0 - normalized;

			return _minimumValue + (_maximumValue - _minimumValue) * normalized;
		}

		#region Member Variables

		double _scaleStartValue;
		double _scaleEndValue;
		double _minimumValue;
		double _maximumValue;
		bool _isScaleInverted;
		double _startValue;
		double _endValue;

		#endregion
	}
}
