using System;
using Infragistics.Reveal.Documents.Core.CSS.Cascading;
using Infragistics.Reveal.Documents.Core.CSS.Values;
using Infragistics.Reveal.Documents.Core.Html;

namespace Infragistics.Reveal.Documents.Core.CSS.Properties {
    /// <summary>
    /// Represents a single CSS property that can be expressed as a string,
    /// such as "border-width" or "display".
    /// </summary>
    /// <typeparam name="T">.NET type for the value of this property.</typeparam>
    internal class SinglePropertyDefinition<T> : SinglePropertyDefinitionBase {
        private readonly bool _hasInitialValue;
        private readonly bool _isComputedValueContextAgnostic;
        private readonly bool _isInherited;
        private readonly T _initialValue;
        private readonly object _initialValueComputed;
        private readonly SinglePropertyDefinition<T> _initialValueProperty;
        private readonly Func<CSSCascader, SinglePropertyDefinition<T>, T, T> _getComputedValueCallback;
        private readonly TryParseValueDelegate<T> _tryParseCallback;
        private readonly Func<T, object> _toCSSValueCallback;

        private SinglePropertyDefinition(
            int indexInPropertyTable,
            string name,
            bool isInherited,
            TryParseValueDelegate<T> tryParseCallback,
            Func<T, object> toCSSValueCallback,
            Func<CSSCascader, SinglePropertyDefinition<T>, T, T> getComputedValueCallback,
            bool isComputedValueContextAgnostic) : base(indexInPropertyTable, name) {
            // With no callback, the computed value is the specified value.
            _getComputedValueCallback = getComputedValueCallback ?? ((c, p, s) => s);
            _isComputedValueContextAgnostic = isComputedValueContextAgnostic;
            _isInherited = isInherited;
            _toCSSValueCallback = toCSSValueCallback;
            _tryParseCallback = tryParseCallback;
        }

        /// <summary>
        /// Initializes an instance of SinglePropertyDefinition that specifies a constant initial value.
        /// </summary>
        /// <param name="name">Property name, e.g. "font-size"</param>
        /// <param name="initialValue">Initial value to use if not specified in the CSS, e.g. "medium"</param>
        /// <param name="isInherited">Whether the property is inherited, i.e. non-leaf HTML elements inherit the value from their parent if not specified directly.</param>
        /// <param name="tryParseCallback">Function that can parse the string representation of a value for this property, e.g. "10.pt".</param>
        /// <param name="toCSSValueCallback">Function that can convert .NET values into the actual value used when computing styles.</param>
        /// <param name="getComputedValueCallback">Optional function that transforms the specified value into a computed value.</param>
        /// <param name="isComputedValueContextAgnostic">True if the computed value of this property does not depend on the current context, e.g. on the font size of the current element or on right-to-left mode.</param>
        /// <remarks>
        /// The <see cref="CSSPropertyTable"/> constructor invokes this constructor as well. However, some
        /// properties have explicit initial values AND initial values that depend on other properties' initial values,
        /// e.g. "border-width". It is advised to use the constructor overload with <paramref name="getComputedValueCallback"/> explicitly.
        /// </remarks>
        public SinglePropertyDefinition(
            int indexInPropertyTable,
            string name,
            T initialValue,
            bool isInherited,
            TryParseValueDelegate<T> tryParseCallback,
            Func<T, object> toCSSValueCallback,
            Func<CSSCascader, SinglePropertyDefinition<T>, T, T> getComputedValueCallback,
            bool isComputedValueContextAgnostic) : this(indexInPropertyTable, name, isInherited, tryParseCallback, toCSSValueCallback, getComputedValueCallback, isComputedValueContextAgnostic) {

            _hasInitialValue = true;
            _initialValue = initialValue;
            if (isComputedValueContextAgnostic) {
                // A context-agnostic computed initial value is cached once with a null cascader,
                // so the callback must not touch the cascader in that case. A cached null is
                // recomputed on every call.
                _initialValueComputed = _getComputedValueCallback(null, this, _initialValue);
            }
        }

        /// <summary>
        /// Initializes an instance of SinglePropertyDefinition that specifies an initial value via
        /// the value of another property at the same time, e.g. "border-bottom-width".
        /// </summary>
        /// <param name="name">Property name, e.g. "font-size"</param>
        /// <param name="initialValueProperty">Specifies another property definition whose initial value should be used. The value taken from
        /// the other property definition is also subject to the transformation performed by its <see cref="SinglePropertyDefinition{T}.GetComputedValue"/> overload.</param>
        /// <param name="isInherited">Whether the property is inherited, i.e. non-leaf HTML elements inherit the value from their parent if not specified directly.</param>
        /// <param name="tryParseCallback">Function that can parse the string representation of a value for this property, e.g. "10.pt".</param>
        /// <param name="toCSSValueCallback">Function that can convert .NET values into the actual value used when computing styles.</param>
        /// <param name="getComputedValueCallback">Optional function that transforms the specified value into a computed value.</param>
        public SinglePropertyDefinition(
            int indexInPropertyTable,
            string name,
            SinglePropertyDefinition<T> initialValueProperty,
            bool isInherited,
            TryParseValueDelegate<T> tryParseCallback,
            Func<T, object> toCSSValueCallback,
            Func<CSSCascader, SinglePropertyDefinition<T>, T, T> getComputedValueCallback) : this(indexInPropertyTable, name, isInherited, tryParseCallback, toCSSValueCallback, getComputedValueCallback, false) {
            _initialValueProperty = initialValueProperty;
        }

        public override bool CanConvertSingleValueToCSSValue(object declaredValue) {
            return declaredValue is T;
        }

        public override bool CanParseSingleValue(object valueRaw) {
            T unused;
            return _tryParseCallback(valueRaw, out unused);
        }

        protected override StyleDeclaration CreateStyleDeclaration(object value, bool isImportant = false) {
            // Value could be CSS-wide, any naturally-parsed typed value is CSS-narrow since narrow is a superset of wide
            if (value is T) {
                // ToCSSValueCallback is guaranteed to transform into the CSS-Narrow types.
                return new StyleDeclaration(Name, _toCSSValueCallback((T)value), isImportant);
            } else {
                CSSUtilities.IsCSSWideValue(value, true);
                return new StyleDeclaration(Name, value, isImportant);
            }
        }

        public override object GetComputedInitialValue(CSSCascader cascader) {
            if (_initialValueComputed != null) {
                return _initialValueComputed;
            }

            if (_hasInitialValue) {
                return _getComputedValueCallback(cascader, this, _initialValue);
            } else if (_initialValueProperty != null) {
                // E.g. border-width, when the initial value of property border-top-width is declared simply as medium,
                // but border-width's initial value is declared like border-{side}-width: initial
                if (cascader.FinalizingComputedStyle != null) {
                    // Re-check ComputedStyle first since border-width is actually initial.
                    object initialValue = cascader.FinalizingComputedStyle.GetValue(_initialValueProperty.Name);
                    // A computed value already set for the source property takes precedence over
                    // that property's own initial value.
                    if (initialValue is T) {
                        return _getComputedValueCallback(cascader, this, (T)initialValue);
                    }
                }
                // Recurses through a chain of initial-value properties. A cycle in that chain
                // would never end.
                return _initialValueProperty.GetComputedInitialValue(cascader);
            } else {
                return null;
            }
        }

        public override object GetComputedValue(CSSCascader cascader, object specifiedValue) {
            // "inherit" falls back to "initial" when there is no parent style or the parent has no
            // value.
            if (StringUtilities.StringComparerInvariantCultureIgnoreCase.Equals(specifiedValue as string, "inherit")) {
                CSSComputedStyleBase parentComputedStyle = cascader.FinalizingComputedStyleParent;
                if (parentComputedStyle != null) {
                    object inheritValue = parentComputedStyle.GetValue(this.Name);
                    if (inheritValue != null) {
                        return inheritValue;
                    }
                }
                specifiedValue = "initial";
            }
            if (specifiedValue == null || StringUtilities.StringComparerInvariantCultureIgnoreCase.Equals(specifiedValue as string, "initial")) {
                // A null specified value is also treated as "initial".
                specifiedValue = GetInitialValue(cascader.FinalizingComputedStyle);
            }
            // Values that are not of type T, such as unresolved keywords, give a null computed
            // value.
            if (!(specifiedValue is T)) {
                return null;
            } else {
                return _getComputedValueCallback(cascader, this, (T)specifiedValue);
            }
        }

        public override object GetDeclaredValue(object valueRaw) {
            // CSS-wide keywords pass through unparsed, and "unset" is allowed only for the counter
            // properties. A parse failure gives null.
            if (CSSUtilities.IsCSSWideValue(valueRaw, !CanUseUnsetValue)) {
                return valueRaw;
            }
            T ret;
            return _tryParseCallback(valueRaw, out ret) ? (object)ret : null;
        }

        public override object GetSpecifiedValue(object cascadedValue) {
            // CSS Values 3 Section 3.2.1: Only a few properties can be set to "unset": counter-increment, counter-reset.
            if (!CanUseUnsetValue && StringUtilities.StringComparerInvariantCultureIgnoreCase.Equals(cascadedValue as string, "unset"))
                cascadedValue = UnsetValue;
            return cascadedValue;
        }

        /// <summary>
        /// Convenience wrapper for <see cref="GetValue(CSSComputedStyleBase,T)" /> to pass in an <see cref="HtmlNode"/>.
        /// </summary>
        /// <param name="element">DOM element whose computed value should be returned.</param>
        public T GetValue(HtmlNode element) {
            // InitialValue is default(T) for properties defined through an initial-value property.
            return GetValue(element.ComputedStyle, InitialValue);
        }

        /// <summary>
        /// Convenience wrapper for <see cref="GetValue(CSSComputedStyleBase,T)" /> to pass in an <see cref="HtmlNode"/>.
        /// </summary>
        /// <param name="element">DOM element whose computed value should be returned.</param>
        /// <param name="defaultValue">Value to return if the computed style does not specify the value.</param>
        public T GetValue(HtmlNode element, T defaultValue) {
            return GetValue(element.ComputedStyle, defaultValue);
        }

        /// <summary>
        /// Convenience wrapper for <see cref="GetValue(CSSComputedStyleBase,T)" /> to pass in the <see cref="InitialValue"/>.
        /// </summary>
        /// <param name="computedStyle">Style whose value for the current property should be returned.</param>
        public T GetValue(CSSComputedStyleBase computedStyle) {
            return GetValue(computedStyle, InitialValue);
        }

        /// <summary>
        /// A typed version of <see cref="CSSComputedStyleBase.GetValue"/> that returns
        /// a non-nullable value when the computed style is valid and the current property
        /// has a specified or initial value.
        /// </summary>
        /// <param name="computedStyle">Style whose value for the current property should be returned.</param>
        /// <param name="defaultValue">Value to return if the computed style does not specify the value.</param>
        public T GetValue(CSSComputedStyleBase computedStyle, T defaultValue) {
            if (computedStyle != null) {
                object generalValue = computedStyle.GetValue(Name);
                if (generalValue is T)
                    return (T)generalValue;
            }
            return defaultValue;
        }

        private object GetInitialValue(CSSComputedStyleBase computedStyle) {
            if (_hasInitialValue) {
                return _initialValue;
            } else if (_initialValueProperty != null) {
                // E.g. border-width, when the initial value of property border-top-width is declared simply as medium,
                // but border-width's initial value is declared like border-{side}-width: initial
                object initialValue = computedStyle.GetValue(_initialValueProperty.Name);
                if (initialValue is T)
                    return (T)initialValue;
                return _initialValueProperty.GetInitialValue(computedStyle);
            }
            return null;
        }

        private bool CanUseUnsetValue {
            get {
                // Compared by reference to the table instances, so only those two definitions
                // qualify.
                return this == CSSPropertyTable.CounterIncrement || this == CSSPropertyTable.CounterReset;
            }
        }

        public T InitialValue {
            get { return _initialValue; }
        }

        public override bool IsInherited {
            get { return _isInherited; }
        }
    }
}
