using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Threading;
using Infragistics.Reveal;

namespace Infragistics.Reveal.Controls.Charts
{
    /// <summary>
    /// A base class ot all charts that are based on a Cartesian coordinate system.
    /// </summary>
    public abstract class XamCartesianChart : XamXYChart
    {
        #region Constructors

        /// <summary>
        /// Overriding DefaultStyleKey makes WPF look up the implicit style keyed by this type, not
        /// by the base type. Without it, the control would pick up the XamXYChart style from the
        /// shared generic.xaml.
        /// </summary>
        static XamCartesianChart()
        {
            // Add metadata when overriding default style. This is required to make sure the correct default style is applied to 
            // the control although we're using a shared Themes/generic.xaml file.
            DefaultStyleKeyProperty.OverrideMetadata(typeof(XamCartesianChart), new FrameworkPropertyMetadata(typeof(XamCartesianChart)));
        }
        /// <summary>
        /// Internal, so only types in this assembly can derive from the chart and supply the
        /// engine. The engine passed in is held by the base class as _implementation.
        /// </summary>
        internal XamCartesianChart(CartesianChart impl)
            : base(impl)
        {
        }

        #endregion

        #region Properties
        /// <summary>
        /// The cast assumes _implementation is the CartesianChart given to the constructor. Any
        /// other type assigned to it would throw InvalidCastException here.
        /// </summary>
        internal CartesianChart Implementation { get { return (CartesianChart)this._implementation; } }
        #endregion //Properties

        #region MarkerCollision

        /// <summary>
        /// Identifies the <see cref="MarkerCollision"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty MarkerCollisionProperty = DependencyPropertyUtilities.Register("MarkerCollision",
            typeof(CollisionAvoidanceType), typeof(XamCartesianChart), CollisionAvoidanceType.None,
            delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
            {
                // Pushes the new value into the engine. The name string must match the engine's
                // property name and the case label in OnImplementation_PropertyChanged.
                SetInnerProperty((XamCartesianChart)d, e.NewValue, (c, v) => c.Implementation.MarkerCollision = (CollisionAvoidanceType)v, "MarkerCollision");
            }
        );

        /// <summary>
        /// Gets or sets how to prevent marker from colliding with other markers.
        /// </summary>
        public CollisionAvoidanceType MarkerCollision
        {
            get { return (CollisionAvoidanceType)this.GetValue(MarkerCollisionProperty); }
            set { this.SetValue(MarkerCollisionProperty, value); }
        }

        #endregion //MarkerCollision

        #region XAxisAbbreviateLargeNumbers

        /// <summary>
        /// Identifies the <see cref="XAxisAbbreviateLargeNumbers"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty XAxisAbbreviateLargeNumbersProperty = DependencyPropertyUtilities.Register("XAxisAbbreviateLargeNumbers",
            typeof(bool), typeof(XamCartesianChart), (bool)true,
            delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
            {
                SetInnerProperty((XamCartesianChart)d, e.NewValue, (c, v) => c.Implementation.XAxisAbbreviateLargeNumbers = (bool)v, "XAxisAbbreviateLargeNumbers");
            }
        );

        /// <summary>
        /// Gets or sets whether numbers over 1000 should be abbreviated using the metric system.
        /// </summary>
        public bool XAxisAbbreviateLargeNumbers
        {
            get { return (bool)this.GetValue(XAxisAbbreviateLargeNumbersProperty); }
            set { this.SetValue(XAxisAbbreviateLargeNumbersProperty, value); }
        }

        #endregion //XAxisAbbreviateLargeNumbers

        #region XAxisActualMaximum

        /// <summary>
        /// Registered read-only with a default of 0, so the value reads 0 until the engine first
        /// reports a range. Only this class can write it, through the key.
        /// </summary>
        private static readonly DependencyPropertyKey XAxisActualMaximumPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("XAxisActualMaximum",
            typeof(double), typeof(XamCartesianChart), (double)0, null);

        /// <summary>
        /// Identifies the <see cref="XAxisActualMaximum"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty XAxisActualMaximumProperty = XAxisActualMaximumPropertyKey.DependencyProperty;

        /// <summary>
        /// Gets the value representing the highest wherever the data is represented on the x-axis.
        /// </summary>
        public double XAxisActualMaximum
        {
            get { return (double)this.GetValue(XAxisActualMaximumProperty); }
            // The private setter keeps outside callers from writing the value.
            // OnImplementation_PropertyChanged writes it through the key directly rather than
            // calling this setter.
            private set { this.SetValue(XAxisActualMaximumPropertyKey, value); }
        }

        #endregion //XAxisActualMaximum

        #region XAxisActualMinimum

        /// <summary>
        /// Read-only and defaults to 0 until the engine reports a minimum.
        /// </summary>
        private static readonly DependencyPropertyKey XAxisActualMinimumPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("XAxisActualMinimum",
            typeof(double), typeof(XamCartesianChart), (double)0, null);

        /// <summary>
        /// Identifies the <see cref="XAxisActualMinimum"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty XAxisActualMinimumProperty = XAxisActualMinimumPropertyKey.DependencyProperty;

        /// <summary>
        /// Gets the value representing the lowest value wherever the data is represented on the x-axis.
        /// </summary>
        public double XAxisActualMinimum
        {
            get { return (double)this.GetValue(XAxisActualMinimumProperty); }
            private set { this.SetValue(XAxisActualMinimumPropertyKey, value); }
        }

        #endregion //XAxisActualMinimum

        #region XAxisAutoRangeBufferMode

        /// <summary>
        /// Identifies the <see cref="XAxisAutoRangeBufferMode"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty XAxisAutoRangeBufferModeProperty = DependencyPropertyUtilities.Register("XAxisAutoRangeBufferMode",
            typeof(AxisRangeBufferMode), typeof(XamCartesianChart), AxisRangeBufferMode.Auto,
            delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
            {
                SetInnerProperty((XamCartesianChart)d, e.NewValue, (c, v) => c.Implementation.XAxisAutoRangeBufferMode = (AxisRangeBufferMode)v, "XAxisAutoRangeBufferMode");
            }
        );

        /// <summary>
        /// Gets or sets whether to auto determine the amount of space to leave between the plot edges and the min and max.
        /// </summary>
        public AxisRangeBufferMode XAxisAutoRangeBufferMode
        {
            get { return (AxisRangeBufferMode)this.GetValue(XAxisAutoRangeBufferModeProperty); }
            set { this.SetValue(XAxisAutoRangeBufferModeProperty, value); }
        }

        #endregion //XAxisAutoRangeBufferMode

        #region XAxisFavorLabellingScaleEnd

        /// <summary>
        /// Identifies the <see cref="XAxisFavorLabellingScaleEnd"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty XAxisFavorLabellingScaleEndProperty = DependencyPropertyUtilities.Register("XAxisFavorLabellingScaleEnd",
            typeof(bool), typeof(XamCartesianChart), (bool)true,
            delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
            {
                SetInnerProperty((XamCartesianChart)d, e.NewValue, (c, v) => c.Implementation.XAxisFavorLabellingScaleEnd = (bool)v, "XAxisFavorLabellingScaleEnd");
            }
        );

        /// <summary>
        /// Gets or sets whether inner labels are desired toward the high end of the scale.
        /// </summary>
        public bool XAxisFavorLabellingScaleEnd
        {
            get { return (bool)this.GetValue(XAxisFavorLabellingScaleEndProperty); }
            set { this.SetValue(XAxisFavorLabellingScaleEndProperty, value); }
        }

        #endregion //XAxisFavorLabellingScaleEnd

        #region XAxisInterval

        /// <summary>
        /// Identifies the <see cref="XAxisInterval"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty XAxisIntervalProperty = DependencyPropertyUtilities.Register("XAxisInterval",
            typeof(double), typeof(XamCartesianChart), (double)0,
            delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
            {
                SetInnerProperty((XamCartesianChart)d, e.NewValue, (c, v) => c.Implementation.XAxisInterval = (double)v, "XAxisInterval");
            }
        );

        /// <summary>
        /// Gets or sets the value for the space allowed inbetween major ticks.
        /// </summary>
        public double XAxisInterval
        {
            get { return (double)this.GetValue(XAxisIntervalProperty); }
            set { this.SetValue(XAxisIntervalProperty, value); }
        }

        #endregion //XAxisInterval

        #region XAxisIsLogarithmic

        /// <summary>
        /// Identifies the <see cref="XAxisIsLogarithmic"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty XAxisIsLogarithmicProperty = DependencyPropertyUtilities.Register("XAxisIsLogarithmic",
            typeof(bool), typeof(XamCartesianChart), (bool)false,
            delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
            {
                SetInnerProperty((XamCartesianChart)d, e.NewValue, (c, v) => c.Implementation.XAxisIsLogarithmic = (bool)v, "XAxisIsLogarithmic");
            }
        );

        /// <summary>
        /// Gets or sets whether the x-axis is a logarithmic scale .
        /// </summary>
        public bool XAxisIsLogarithmic
        {
            get { return (bool)this.GetValue(XAxisIsLogarithmicProperty); }
            set { this.SetValue(XAxisIsLogarithmicProperty, value); }
        }

        #endregion //XAxisIsLogarithmic

        #region XAxisLogarithmBase

        /// <summary>
        /// Identifies the <see cref="XAxisLogarithmBase"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty XAxisLogarithmBaseProperty = DependencyPropertyUtilities.Register("XAxisLogarithmBase",
            typeof(int), typeof(XamCartesianChart), (int)10,
            delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
            {
                SetInnerProperty((XamCartesianChart)d, e.NewValue, (c, v) => c.Implementation.XAxisLogarithmBase = (int)v, "XAxisLogarithmBase");
            }
        );

        /// <summary>
        /// Gets or sets the value representing the base to use for logarithimic computations.
        /// </summary>
        public int XAxisLogarithmBase
        {
            get { return (int)this.GetValue(XAxisLogarithmBaseProperty); }
            set { this.SetValue(XAxisLogarithmBaseProperty, value); }
        }

        #endregion //XAxisLogarithmBase

        #region XAxisMaximumValue

        /// <summary>
        /// Identifies the <see cref="XAxisMaximumValue"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty XAxisMaximumValueProperty = DependencyPropertyUtilities.Register("XAxisMaximumValue",
            typeof(double), typeof(XamCartesianChart), double.NaN,
            delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
            {
                SetInnerProperty((XamCartesianChart)d, e.NewValue, (c, v) => c.Implementation.XAxisMaximumValue = (double)v, "XAxisMaximumValue");
            }
        );

        /// <summary>
        /// Gets or sets the value representing the highest wherever the data is represented on the x-axis.
        /// </summary>
        public double XAxisMaximumValue
        {
            get { return (double)this.GetValue(XAxisMaximumValueProperty); }
            set { this.SetValue(XAxisMaximumValueProperty, value); }
        }

        #endregion //XAxisMaximumValue

        #region XAxisMinimumValue

        /// <summary>
        /// Identifies the <see cref="XAxisMinimumValue"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty XAxisMinimumValueProperty = DependencyPropertyUtilities.Register("XAxisMinimumValue",
            typeof(double), typeof(XamCartesianChart), double.NaN,
            delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
            {
                SetInnerProperty((XamCartesianChart)d, e.NewValue, (c, v) => c.Implementation.XAxisMinimumValue = (double)v, "XAxisMinimumValue");
            }
        );

        /// <summary>
        /// Gets or sets the value representing the lowest value wherever the data is represented on the x-axis.
        /// </summary>
        public double XAxisMinimumValue
        {
            get { return (double)this.GetValue(XAxisMinimumValueProperty); }
            set { this.SetValue(XAxisMinimumValueProperty, value); }
        }

        #endregion //XAxisMinimumValue

        #region XAxisMinorInterval

        /// <summary>
        /// Identifies the <see cref="XAxisMinorInterval"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty XAxisMinorIntervalProperty = DependencyPropertyUtilities.Register("XAxisMinorInterval",
            typeof(double), typeof(XamCartesianChart), (double)0,
            delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
            {
                SetInnerProperty((XamCartesianChart)d, e.NewValue, (c, v) => c.Implementation.XAxisMinorInterval = (double)v, "XAxisMinorInterval");
            }
        );

        /// <summary>
        /// Gets or sets the value representing the space allowed inbetween minor ticks. 
        /// </summary>
        public double XAxisMinorInterval
        {
            get { return (double)this.GetValue(XAxisMinorIntervalProperty); }
            set { this.SetValue(XAxisMinorIntervalProperty, value); }
        }

        #endregion //XAxisMinorInterval

        #region YAxisAbbreviateLargeNumbers

        /// <summary>
        /// Identifies the <see cref="YAxisAbbreviateLargeNumbers"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty YAxisAbbreviateLargeNumbersProperty = DependencyPropertyUtilities.Register("YAxisAbbreviateLargeNumbers",
            typeof(bool), typeof(XamCartesianChart), (bool)true,
            delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
            {
                SetInnerProperty((XamCartesianChart)d, e.NewValue, (c, v) => c.Implementation.YAxisAbbreviateLargeNumbers = (bool)v, "YAxisAbbreviateLargeNumbers");
            }
        );

        /// <summary>
        /// Gets or sets whether numbers over 1000 should be abbreviated using the metric system.
        /// </summary>
        public bool YAxisAbbreviateLargeNumbers
        {
            get { return (bool)this.GetValue(YAxisAbbreviateLargeNumbersProperty); }
            set { this.SetValue(YAxisAbbreviateLargeNumbersProperty, value); }
        }

        #endregion //YAxisAbbreviateLargeNumbers

        #region YAxisActualMaximum

        /// <summary>
        /// Read-only mirror of the engine's computed y maximum. It defaults to 0 until the engine
        /// reports a value.
        /// </summary>
        private static readonly DependencyPropertyKey YAxisActualMaximumPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("YAxisActualMaximum",
            typeof(double), typeof(XamCartesianChart), (double)0, null);

        /// <summary>
        /// Identifies the <see cref="YAxisActualMaximum"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty YAxisActualMaximumProperty = YAxisActualMaximumPropertyKey.DependencyProperty;

        /// <summary>
        /// Gets the value representing the highest wherever the data is represented on the y-axis..
        /// </summary>
        public double YAxisActualMaximum
        {
            get { return (double)this.GetValue(YAxisActualMaximumProperty); }
            // Private setter, for the same reason as XAxisActualMaximum.
            private set { this.SetValue(YAxisActualMaximumPropertyKey, value); }
        }

        #endregion //YAxisActualMaximum

        #region YAxisActualMinimum

        /// <summary>
        /// Read-only mirror of the engine's computed y minimum. It defaults to 0 until the engine
        /// reports a value.
        /// </summary>
        private static readonly DependencyPropertyKey YAxisActualMinimumPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("YAxisActualMinimum",
            typeof(double), typeof(XamCartesianChart), (double)0, null);

        /// <summary>
        /// Identifies the <see cref="YAxisActualMinimum"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty YAxisActualMinimumProperty = YAxisActualMinimumPropertyKey.DependencyProperty;

        /// <summary>
        /// Gets the value representing the lowest value wherever the data is represented on the y-axis.
        /// </summary>
        public double YAxisActualMinimum
        {
            get { return (double)this.GetValue(YAxisActualMinimumProperty); }
            private set { this.SetValue(YAxisActualMinimumPropertyKey, value); }
        }

        #endregion //YAxisActualMinimum

        #region YAxisAutoRangeBufferMode

        /// <summary>
        /// Identifies the <see cref="YAxisAutoRangeBufferMode"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty YAxisAutoRangeBufferModeProperty = DependencyPropertyUtilities.Register("YAxisAutoRangeBufferMode",
            typeof(AxisRangeBufferMode), typeof(XamCartesianChart), AxisRangeBufferMode.Auto,
            delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
            {
                SetInnerProperty((XamCartesianChart)d, e.NewValue, (c, v) => c.Implementation.YAxisAutoRangeBufferMode = (AxisRangeBufferMode)v, "YAxisAutoRangeBufferMode");
            }
        );

        /// <summary>
        /// Gets or sets whether to auto determine the amount of space to leave between the plot edges and the min and max.
        /// </summary>
        public AxisRangeBufferMode YAxisAutoRangeBufferMode
        {
            get { return (AxisRangeBufferMode)this.GetValue(YAxisAutoRangeBufferModeProperty); }
            set { this.SetValue(YAxisAutoRangeBufferModeProperty, value); }
        }

        #endregion //YAxisAutoRangeBufferMode

        #region YAxisFavorLabellingScaleEnd

        /// <summary>
        /// Identifies the <see cref="YAxisFavorLabellingScaleEnd"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty YAxisFavorLabellingScaleEndProperty = DependencyPropertyUtilities.Register("YAxisFavorLabellingScaleEnd",
            typeof(bool), typeof(XamCartesianChart), (bool)true,
            delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
            {
                SetInnerProperty((XamCartesianChart)d, e.NewValue, (c, v) => c.Implementation.YAxisFavorLabellingScaleEnd = (bool)v, "YAxisFavorLabellingScaleEnd");
            }
        );

        /// <summary>
        /// Gets or sets whether inner labels are desired toward the high end of the scale.
        /// </summary>
        public bool YAxisFavorLabellingScaleEnd
        {
            get { return (bool)this.GetValue(YAxisFavorLabellingScaleEndProperty); }
            set { this.SetValue(YAxisFavorLabellingScaleEndProperty, value); }
        }

        #endregion //YAxisFavorLabellingScaleEnd

        #region YAxisInterval

        /// <summary>
        /// Identifies the <see cref="YAxisInterval"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty YAxisIntervalProperty = DependencyPropertyUtilities.Register("YAxisInterval",
            typeof(double), typeof(XamCartesianChart), (double)0,
            delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
            {
                SetInnerProperty((XamCartesianChart)d, e.NewValue, (c, v) => c.Implementation.YAxisInterval = (double)v, "YAxisInterval");
            }
        );

        /// <summary>
        /// Gets or sets the value for the space allowed inbetween major ticks.
        /// </summary>
        public double YAxisInterval
        {
            get { return (double)this.GetValue(YAxisIntervalProperty); }
            set { this.SetValue(YAxisIntervalProperty, value); }
        }

        #endregion //YAxisInterval

        #region YAxisIsLogarithmic

        /// <summary>
        /// Identifies the <see cref="YAxisIsLogarithmic"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty YAxisIsLogarithmicProperty = DependencyPropertyUtilities.Register("YAxisIsLogarithmic",
            typeof(bool), typeof(XamCartesianChart), (bool)false,
            delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
            {
                SetInnerProperty((XamCartesianChart)d, e.NewValue, (c, v) => c.Implementation.YAxisIsLogarithmic = (bool)v, "YAxisIsLogarithmic");
            }
        );

        /// <summary>
        /// Gets or sets whether the y-axis is a logarithmic scale .
        /// </summary>
        public bool YAxisIsLogarithmic
        {
            get { return (bool)this.GetValue(YAxisIsLogarithmicProperty); }
            set { this.SetValue(YAxisIsLogarithmicProperty, value); }
        }

        #endregion //YAxisIsLogarithmic

        #region YAxisLogarithmBase

        /// <summary>
        /// Identifies the <see cref="YAxisLogarithmBase"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty YAxisLogarithmBaseProperty = DependencyPropertyUtilities.Register("YAxisLogarithmBase",
            typeof(int), typeof(XamCartesianChart), (int)10,
            delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
            {
                SetInnerProperty((XamCartesianChart)d, e.NewValue, (c, v) => c.Implementation.YAxisLogarithmBase = (int)v, "YAxisLogarithmBase");
            }
        );

        /// <summary>
        /// Gets or sets the value representing the base to use for logarithimic computations.
        /// </summary>
        public int YAxisLogarithmBase
        {
            get { return (int)this.GetValue(YAxisLogarithmBaseProperty); }
            set { this.SetValue(YAxisLogarithmBaseProperty, value); }
        }

        #endregion //YAxisLogarithmBase

        #region YAxisMaximumValue

        /// <summary>
        /// Identifies the <see cref="YAxisMaximumValue"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty YAxisMaximumValueProperty = DependencyPropertyUtilities.Register("YAxisMaximumValue",
            typeof(double), typeof(XamCartesianChart), double.NaN,
            delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
            {
                SetInnerProperty((XamCartesianChart)d, e.NewValue, (c, v) => c.Implementation.YAxisMaximumValue = (double)v, "YAxisMaximumValue");
            }
        );

        /// <summary>
        /// Gets or sets the value representing the highest wherever the data is represented on the y-axis.
        /// </summary>
        public double YAxisMaximumValue
        {
            get { return (double)this.GetValue(YAxisMaximumValueProperty); }
            set { this.SetValue(YAxisMaximumValueProperty, value); }
        }

        #endregion //YAxisMaximumValue

        #region YAxisMinimumValue

        /// <summary>
        /// Identifies the <see cref="YAxisMinimumValue"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty YAxisMinimumValueProperty = DependencyPropertyUtilities.Register("YAxisMinimumValue",
            typeof(double), typeof(XamCartesianChart), double.NaN,
            delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
            {
                SetInnerProperty((XamCartesianChart)d, e.NewValue, (c, v) => c.Implementation.YAxisMinimumValue = (double)v, "YAxisMinimumValue");
            }
        );

        /// <summary>
        /// Gets or sets the value representing the lowest value wherever the data is represented on the y-axis.
        /// </summary>
        public double YAxisMinimumValue
        {
            get { return (double)this.GetValue(YAxisMinimumValueProperty); }
            set { this.SetValue(YAxisMinimumValueProperty, value); }
        }

        #endregion //YAxisMinimumValue

        #region YAxisMinorInterval

        /// <summary>
        /// Identifies the <see cref="YAxisMinorInterval"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty YAxisMinorIntervalProperty = DependencyPropertyUtilities.Register("YAxisMinorInterval",
            typeof(double), typeof(XamCartesianChart), (double)0,
            delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
            {
                SetInnerProperty((XamCartesianChart)d, e.NewValue, (c, v) => c.Implementation.YAxisMinorInterval = (double)v, "YAxisMinorInterval");
            }
        );

        /// <summary>
        /// Gets or sets the value representing the space allowed inbetween minor ticks. 
        /// </summary>
        public double YAxisMinorInterval
        {
            get { return (double)this.GetValue(YAxisMinorIntervalProperty); }
            set { this.SetValue(YAxisMinorIntervalProperty, value); }
        }

        #endregion //YAxisMinorInterval

        /// <summary>
        /// Copies values from the inner chart engine back into the dependency properties after the
        /// engine reports a change. A null or empty name means "everything may have changed", so
        /// every property is refreshed. Any other name refreshes only the matching property, and
        /// names this class does not know are left to the base class.
        /// </summary>
        internal override void OnImplementation_PropertyChanged(string propertyName)
        {
            // String.IsNullOrEmpty covers both null and "", so either one triggers the full
            // refresh. The switch below is never reached with those values.
            if (String.IsNullOrEmpty(propertyName))
            {
                // SetCurrentValue is used instead of SetValue so that a binding or style on the
                // property is kept. SetValue would replace the value source with a local value and
                // break any two-way binding the user set up.
                this.SetCurrentValue(MarkerCollisionProperty, this.Implementation.MarkerCollision);
                this.SetCurrentValue(XAxisAbbreviateLargeNumbersProperty, this.Implementation.XAxisAbbreviateLargeNumbers);
                // The Actual* properties are read-only, so they can only be written through their
                // private DependencyPropertyKey. SetCurrentValue does not accept a key, which is
                // why these lines use SetValue.
                this.SetValue(XAxisActualMaximumPropertyKey, this.Implementation.XAxisActualMaximum);
                this.SetValue(XAxisActualMinimumPropertyKey, this.Implementation.XAxisActualMinimum);
                this.SetCurrentValue(XAxisAutoRangeBufferModeProperty, this.Implementation.XAxisAutoRangeBufferMode);
                this.SetCurrentValue(XAxisFavorLabellingScaleEndProperty, this.Implementation.XAxisFavorLabellingScaleEnd);
                this.SetCurrentValue(XAxisIntervalProperty, this.Implementation.XAxisInterval);
                this.SetCurrentValue(XAxisIsLogarithmicProperty, this.Implementation.XAxisIsLogarithmic);
                this.SetCurrentValue(XAxisLogarithmBaseProperty, this.Implementation.XAxisLogarithmBase);
                this.SetCurrentValue(XAxisMaximumValueProperty, this.Implementation.XAxisMaximumValue);
                this.SetCurrentValue(XAxisMinimumValueProperty, this.Implementation.XAxisMinimumValue);
                this.SetCurrentValue(XAxisMinorIntervalProperty, this.Implementation.XAxisMinorInterval);
                this.SetCurrentValue(YAxisAbbreviateLargeNumbersProperty, this.Implementation.YAxisAbbreviateLargeNumbers);
                // Same rule as for the x-axis: read-only Actual* values must go through the key.
                this.SetValue(YAxisActualMaximumPropertyKey, this.Implementation.YAxisActualMaximum);
                this.SetValue(YAxisActualMinimumPropertyKey, this.Implementation.YAxisActualMinimum);
                this.SetCurrentValue(YAxisAutoRangeBufferModeProperty, this.Implementation.YAxisAutoRangeBufferMode);
                this.SetCurrentValue(YAxisFavorLabellingScaleEndProperty, this.Implementation.YAxisFavorLabellingScaleEnd);
                this.SetCurrentValue(YAxisIntervalProperty, this.Implementation.YAxisInterval);
                this.SetCurrentValue(YAxisIsLogarithmicProperty, this.Implementation.YAxisIsLogarithmic);
                this.SetCurrentValue(YAxisLogarithmBaseProperty, this.Implementation.YAxisLogarithmBase);
                this.SetCurrentValue(YAxisMaximumValueProperty, this.Implementation.YAxisMaximumValue);
                this.SetCurrentValue(YAxisMinimumValueProperty, this.Implementation.YAxisMinimumValue);
                this.SetCurrentValue(YAxisMinorIntervalProperty, this.Implementation.YAxisMinorInterval);
            }
            else
            {
                // Each case name must match, letter for letter, the name the engine raises and the
                // name passed to SetInnerProperty in the property's changed callback. A misspelt
                // case is silently ignored, and the property would then fall out of step with the
                // engine.
                switch (propertyName)
                {
                    case "MarkerCollision":
                        this.SetCurrentValue(MarkerCollisionProperty, this.Implementation.MarkerCollision);
                        break;
                    case "XAxisAbbreviateLargeNumbers":
                        this.SetCurrentValue(XAxisAbbreviateLargeNumbersProperty, this.Implementation.XAxisAbbreviateLargeNumbers);
                        break;
                    // The engine computes the actual range, so this is the only route by which
                    // XAxisActualMaximum is updated.
                    case "XAxisActualMaximum":
                        this.SetValue(XAxisActualMaximumPropertyKey, this.Implementation.XAxisActualMaximum);
                        break;
                    case "XAxisActualMinimum":
                        this.SetValue(XAxisActualMinimumPropertyKey, this.Implementation.XAxisActualMinimum);
                        break;
                    case "XAxisAutoRangeBufferMode":
                        this.SetCurrentValue(XAxisAutoRangeBufferModeProperty, this.Implementation.XAxisAutoRangeBufferMode);
                        break;
                    case "XAxisFavorLabellingScaleEnd":
                        this.SetCurrentValue(XAxisFavorLabellingScaleEndProperty, this.Implementation.XAxisFavorLabellingScaleEnd);
                        break;
                    case "XAxisInterval":
                        this.SetCurrentValue(XAxisIntervalProperty, this.Implementation.XAxisInterval);
                        break;
                    case "XAxisIsLogarithmic":
                        this.SetCurrentValue(XAxisIsLogarithmicProperty, this.Implementation.XAxisIsLogarithmic);
                        break;
                    case "XAxisLogarithmBase":
                        this.SetCurrentValue(XAxisLogarithmBaseProperty, this.Implementation.XAxisLogarithmBase);
                        break;
                    case "XAxisMaximumValue":
                        this.SetCurrentValue(XAxisMaximumValueProperty, this.Implementation.XAxisMaximumValue);
                        break;
                    case "XAxisMinimumValue":
                        this.SetCurrentValue(XAxisMinimumValueProperty, this.Implementation.XAxisMinimumValue);
                        break;
                    case "XAxisMinorInterval":
                        this.SetCurrentValue(XAxisMinorIntervalProperty, this.Implementation.XAxisMinorInterval);
                        break;
                    case "YAxisAbbreviateLargeNumbers":
                        this.SetCurrentValue(YAxisAbbreviateLargeNumbersProperty, this.Implementation.YAxisAbbreviateLargeNumbers);
                        break;
                    // Same as for the x-axis: the engine is the only source of the actual range.
                    case "YAxisActualMaximum":
                        this.SetValue(YAxisActualMaximumPropertyKey, this.Implementation.YAxisActualMaximum);
                        break;
                    case "YAxisActualMinimum":
                        this.SetValue(YAxisActualMinimumPropertyKey, this.Implementation.YAxisActualMinimum);
                        break;
                    case "YAxisAutoRangeBufferMode":
                        this.SetCurrentValue(YAxisAutoRangeBufferModeProperty, this.Implementation.YAxisAutoRangeBufferMode);
                        break;
                    case "YAxisFavorLabellingScaleEnd":
                        this.SetCurrentValue(YAxisFavorLabellingScaleEndProperty, this.Implementation.YAxisFavorLabellingScaleEnd);
                        break;
                    case "YAxisInterval":
                        this.SetCurrentValue(YAxisIntervalProperty, this.Implementation.YAxisInterval);
                        break;
                    case "YAxisIsLogarithmic":
                        this.SetCurrentValue(YAxisIsLogarithmicProperty, this.Implementation.YAxisIsLogarithmic);
                        break;
                    case "YAxisLogarithmBase":
                        this.SetCurrentValue(YAxisLogarithmBaseProperty, this.Implementation.YAxisLogarithmBase);
                        break;
                    case "YAxisMaximumValue":
                        this.SetCurrentValue(YAxisMaximumValueProperty, this.Implementation.YAxisMaximumValue);
                        break;
                    case "YAxisMinimumValue":
                        this.SetCurrentValue(YAxisMinimumValueProperty, this.Implementation.YAxisMinimumValue);
                        break;
                    case "YAxisMinorInterval":
                        this.SetCurrentValue(YAxisMinorIntervalProperty, this.Implementation.YAxisMinorInterval);
                        break;
                }
            }
            // The base class handles its own properties first. This class's change notification is
            // raised only after the dependency property already holds the new value, so listeners
            // read the updated value.
            base.OnImplementation_PropertyChanged(propertyName);
            // Forwards a change notification to listeners only for the properties this class owns.
            // A null or empty name matches no case, so a full refresh raises nothing from here;
            // any notification for that case comes from the base call above. When adding a
            // property, add it to all three places: the full refresh, the single-property switch,
            // and this list.
            switch (propertyName)
            {
                case "MarkerCollision":
                case "XAxisAbbreviateLargeNumbers":
                case "XAxisActualMaximum":
                case "XAxisActualMinimum":
                case "XAxisAutoRangeBufferMode":
                case "XAxisFavorLabellingScaleEnd":
                case "XAxisInterval":
                case "XAxisIsLogarithmic":
                case "XAxisLogarithmBase":
                case "XAxisMaximumValue":
                case "XAxisMinimumValue":
                case "XAxisMinorInterval":
                case "YAxisAbbreviateLargeNumbers":
                case "YAxisActualMaximum":
                case "YAxisActualMinimum":
                case "YAxisAutoRangeBufferMode":
                case "YAxisFavorLabellingScaleEnd":
                case "YAxisInterval":
                case "YAxisIsLogarithmic":
                case "YAxisLogarithmBase":
                case "YAxisMaximumValue":
                case "YAxisMinimumValue":
                case "YAxisMinorInterval":
                    this.OnPropertyChanged(propertyName);
                    break;
            }
        }
    }
}
