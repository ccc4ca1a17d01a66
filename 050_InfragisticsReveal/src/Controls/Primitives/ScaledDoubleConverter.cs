using System.Windows.Data;
using System.Globalization;
using System;

namespace Infragistics.Reveal.Controls.Primitives
{
    /// <summary>
    /// Scales a <see cref="System.Double"/> value by the specified multiplier.
    /// </summary>
    /// <remarks>Returns the original <see cref="System.Double"/> or <see cref="System.Nullable&lt;Double&gt;"/> value when the type doesn't subscribe to our expected semantic.</remarks>
    public class ScaledDoubleConverter : IValueConverter
    {
        /// <summary>
        /// The default of 1.0 makes both directions return numbers unchanged until a factor is set.
        /// </summary>
        private double _scaleFactor = 1.0;

        /// <summary>
        /// Gets or sets a value used to scale the value.
        /// </summary>
        /// <value>The value to multiply a double by.</value>
        /// <exception cref="System.ArgumentException"><c>Value</c> is <see cref="System.Double.NaN"/>.</exception>
        /// <exception cref="System.ArgumentException"><c>Value</c> is <see cref="System.Double.NegativeInfinity"/> or <see cref="System.Double.PositiveInfinity"/>.</exception>
        /// <exception cref="System.ArgumentException"><c>Value</c> is less than 0.</exception>
        public double ScaleFactor
        {
            get { return _scaleFactor; }
            set
            {
                // NaN never equals the stored factor, so it always reaches validation. Setting the
                // current value again skips validation and changes nothing.
                if (value != _scaleFactor)
                {
                    // Validation runs before assignment, so a rejected value leaves the previous
                    // factor in place.
                    CoreUtilities.ValidateIsNotNan(value);
#pragma warning disable RS0030 // ValidateIsNotNegative is banned - use either ValidateIsPositive or ValidateIsNotNegativeOrZero
                    CoreUtilities.ValidateIsNotNegative(value);
#pragma warning restore RS0030 // Do not used banned APIs 
                    CoreUtilities.ValidateIsNotInfinity(value);

                    // From here the factor is finite and not negative, but it may be zero.
                    _scaleFactor = value;
                }
            }
        }

        /// <summary>
        /// Converts a value.
        /// </summary>
        /// <param name="value" type="object">
        ///     <para>The value produced by the binding source.</para>
        /// </param>
        /// <param name="targetType" type="System.Type">
        ///     <para>The type of the binding target property.</para>
        /// </param>
        /// <param name="parameter" type="object">
        ///     <para>The converter parameter to use.</para>
        /// </param>
        /// <param name="culture" type="System.Globalization.CultureInfo">
        ///     <para>The culture to use in the converter.</para>
        /// </param>
        /// <returns value="object">
        /// <para>Returns a converted value, or returns <c>value</c> when it's not a primitive.</para>
        /// </returns>
        public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            if (value is double)
            {
                    // With a factor of 2.5, a value of 4 displays as 10. ConvertBack turns 10 into
                    // 4 again.
                    return (double)value * this._scaleFactor;
            }
            else if (value is double?)
            {
                double? n = value as double?;

                return (n.HasValue) ? n.Value * this._scaleFactor : (object)null;
            }
            else if (value is decimal || (value != null && value.GetType().IsPrimitive))
            {
                // Any primitive numeric, decimal or bool is widened to double first, so a bool
                // becomes 1 or 0. The result is always a boxed double, never the source type.
                value = System.Convert.ToDouble(value, culture);

                // The recursion ends after one step, because the converted value is a double and
                // takes the first branch.
                return this.Convert(value, targetType, parameter, culture);
            }
            else
            {
                return value;
            }
        }

        /// <summary>
        /// Converts a value.
        /// </summary>
        /// <param name="value" type="object">
        ///     <para>The value that is produced by the binding target.</para>
        /// </param>
        /// <param name="targetType" type="System.Type">
        ///     <para>The type to convert to.</para>
        /// </param>
        /// <param name="parameter" type="object">
        ///     <para>The converter parameter to use.</para>
        /// </param>
        /// <param name="culture" type="System.Globalization.CultureInfo">
        ///     <para>The culture to use in the converter.</para>
        /// </param>
        /// <returns value="object">
        /// <para>Returns a de-scaled value, or returns <c>value</c> when it's not a primitive.</para>
        /// </returns>
        public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            if (value is double)
            {
                // With a zero factor, Convert shows every number as 0. Dividing would give
                // infinity or NaN, so the edited value is returned unscaled instead. This means
                // the round trip is not inverted in that case.
                if (this._scaleFactor == 0d) // Avoid DivisionByZero (e.g. "PositiveInfinity")
                {
                    return value;
                }
                else
                {
                    return (double)value / this._scaleFactor;
                }
            }
            else if (value is double?)
            {
                double? n = value as double?;

                if (n.HasValue)
                {
                    if (this._scaleFactor == 0d) // Avoid DivisionByZero (e.g. "PositiveInfinity")
                    {
                        return n.Value;
                    }
                    else
                    {
                        return n.Value / this._scaleFactor;
                    }
                }
                else
                {
                    return null;
                }
            }
            else if (value is decimal || (value != null && value.GetType().IsPrimitive))
            {
                // As in Convert, decimal is not a primitive, so it is listed separately and is
                // de-scaled like the primitive numerics.
                value = System.Convert.ToDouble(value, culture);

                return this.ConvertBack(value, targetType, parameter, culture);
            }
            else
            {
                // Null, strings and other non-numeric values pass through untouched, so no parsing
                // of text happens in this converter.
                return value;
            }
        }
    }
}
