namespace Infragistics.Reveal.Controls.Primitives {
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Globalization;
    using System.Windows;
    using System.Windows.Data;
    using System.Windows.Markup;

    /// <summary>
    /// Value converter which loops through a collection of converters and returns the first value which is not <see cref="DependencyProperty.UnsetValue"/>.
    /// </summary>
    /// <example>
    /// Below: In case all 'converters' return <see cref="DependencyProperty.UnsetValue"/> the combined converter returns the target's property default value.
    /// XAML:
    /// <code language='xml'>
    /// <Setter Property="Panel.Background">
    ///   <Setter.Value>
    ///       <MultiBinding Converter="{click:ValueConverterGroup}">
    ///           <Binding RelativeSource="{RelativeSource Self}" Path="Background" Converter="{converters:FallbackValueConverter}" />
    ///       </MultiBinding>
    ///   </Setter.Value>
    /// </Setter>
    /// </code>
    /// </example>
    [ContentProperty("Converters")]
    public class ValueConverterGroup : ValueConverterBase {

        /// <summary>
        /// Created in the constructor and never replaced, so Converters is never null. As the
        /// content property, it receives the converters listed in XAML.
        /// </summary>
        private List<IValueConverter> _converters;

        /// <summary>
        /// Initializes an instance of <see cref="ValueConverterGroup"/>
        /// </summary>
        public ValueConverterGroup() {
            _converters = new List<IValueConverter>();
        }

        /// <summary>
        /// The collection of converters
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public List<IValueConverter> Converters { get { return _converters; } }

        /// <summary>
        /// Loops through the contained converters and returns the first value which is not <see cref="DependencyProperty.UnsetValue"/>.
        /// </summary>
        /// <param name="value"><see cref="IValueConverter.Convert(object, Type, object, CultureInfo)"/></param>
        /// <param name="targetType"><see cref="IValueConverter.Convert(object, Type, object, CultureInfo)"/></param>
        /// <param name="parameter"><see cref="IValueConverter.Convert(object, Type, object, CultureInfo)"/></param>
        /// <param name="culture"><see cref="IValueConverter.Convert(object, Type, object, CultureInfo)"/></param>
        /// <returns>The first converter result value which is not <see cref="DependencyProperty.UnsetValue"/>. In case non of the <see cref="Converters"/> produce valid result the method returns <see cref="DependencyProperty.UnsetValue"/></returns>
        public override object Convert(object value, Type targetType, object parameter, CultureInfo culture) {
            object result = DependencyProperty.UnsetValue;
            // Converters run in list order, and the ones after the first usable result are not
            // called. An exception thrown by a converter propagates, and the remaining converters
            // are not tried.
            foreach (IValueConverter converter in _converters) {
                result = converter.Convert(value, targetType, parameter, culture);
                // Only UnsetValue moves on to the next converter. A null result counts as usable
                // and stops the loop.
                if (result != DependencyProperty.UnsetValue) {
                    break;
                }
            }
            // With an empty list, or when every converter returns UnsetValue, this returns
            // UnsetValue. The binding then falls back to its FallbackValue or the target
            // property's default.
            return result;
        }

        /// <summary>
        /// Loops through the contained converters and returns the first value which is not <see cref="DependencyProperty.UnsetValue"/>.
        /// </summary>
        /// <param name="value"><see cref="IValueConverter.ConvertBack(object, Type, object, CultureInfo)"/></param>
        /// <param name="targetType"><see cref="IValueConverter.ConvertBack(object, Type, object, CultureInfo)"/></param>
        /// <param name="parameter"><see cref="IValueConverter.ConvertBack(object, Type, object, CultureInfo)"/></param>
        /// <param name="culture"><see cref="IValueConverter.ConvertBack(object, Type, object, CultureInfo)"/></param>
        /// <returns>The first converter result value which is not <see cref="DependencyProperty.UnsetValue"/>. In case non of the <see cref="Converters"/> produce valid result the method returns <see cref="DependencyProperty.UnsetValue"/></returns>
        public override object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture) {
            object result = DependencyProperty.UnsetValue;
            // Same order and stopping rule as Convert. A null result is returned as a usable
            // value.
            foreach (IValueConverter converter in _converters) {
                result = converter.ConvertBack(value, targetType, parameter, culture);
                if (result != DependencyProperty.UnsetValue) {
                    break;
                }
            }
            return result;
        }
    }
}
