using Infragistics.Reveal.Themes;
using System;
using System.Windows;
using System.Windows.Controls;

namespace Infragistics.Reveal.Controls.Charts
{
    /// <summary>
    /// The XamShapeChart is used to display a form of XY Axis chart, commonly called a Scatter Chart.
    /// In this chart, the XY position of each data point is plotted for comparison with the other chart series.
    /// </summary>
    public class XamShapeChart : XamCartesianChart
    {
        #region Base class overrides

        #region Implementation

        /// <summary>
        /// Typed view of the base engine field, used by the ChartType sync to reach the
        /// shape-specific members.
        /// </summary>
        internal ShapeChart Implementation
        {
            // Casting through object allows the conversion from the base field's type; an engine
            // that is not a ShapeChart throws an invalid cast here.
            get { return (ShapeChart)(object)_implementation; }
        }

        #endregion //Implementation 

        #endregion //Base class overrides

        #region Constructors
        /// <summary>
        /// Initializes a new instance of the <see cref="XamShapeChart"/> class.
        /// </summary>
        public XamShapeChart() : this(new ShapeChart())
        {
        }

        /// <summary>
        /// Implementation reads back the engine given here, so it has to be a ShapeChart.
        /// </summary>
        internal XamShapeChart(ShapeChart impl) : base(impl)
        {
        }

        /// <summary>
        /// Runs once for the type, giving XamShapeChart its own default style key and theme
        /// registration ahead of any instance.
        /// </summary>
        static XamShapeChart()
        {
            // Without this the base class style would be applied instead of one keyed to
            // XamShapeChart.
            DefaultStyleKeyProperty.OverrideMetadata(typeof(XamShapeChart), new FrameworkPropertyMetadata(typeof(XamShapeChart)));
            ThemeManager.RegisterControl(typeof(XamShapeChart));
        }

        #endregion //Constructors

        #region Public Properties

        #region ChartType

        /// <summary>
        /// Identifies the <see cref="XamShapeChart.ChartType"/> dependency property.
        /// </summary>
        /// <value>Determines how the chart will be drawn.</value>
        /// <see cref="XamShapeChart.ChartType"/>
        /// <remarks>
        /// <p class="body">
        /// The ChartType property takes a <see cref="ShapeChartType"/> that determines how the 
        /// chart will be drawn. In the case of Auto a covarint line chart will be rendered 
        /// when the axis data types are continuous while a discovarint line chart will be 
        /// rendered if the axis types are discontinuous such as String data types.
        /// </p>
        /// </remarks>
        public static readonly DependencyProperty ChartTypeProperty = DependencyPropertyUtilities.Register("ChartType", typeof(ShapeChartType), typeof(XamShapeChart)
            , ShapeChartType.Auto
            , new PropertyChangedCallback((DependencyObject d, DependencyPropertyChangedEventArgs e) => SetInnerProperty<XamShapeChart>((XamShapeChart)d, e.NewValue, (c, v) => { c.Implementation.ChartType = (ShapeChartType)v; }, "ChartType")));

        /// <summary>
        /// Gets/sets The ChartType property takes a <see cref="ShapeChartType"/> that determines how the chart will be drawn.
        /// </summary>
        /// <value>Determines how the chart will be drawn.</value>
        /// <seealso cref="ChartTypeProperty"/>
        /// <seealso cref="ShapeChartType"/>
        /// <remarks>
        /// <p class="body">
        /// The ChartType property takes a <see cref="ShapeChartType"/> that determines how the 
        /// chart will be drawn. In the case of Auto a covarint line chart will be rendered 
        /// when the axis data types are continuous while a discovarint line chart will be 
        /// rendered if the axis types are discontinuous such as String data types.
        /// </p>
        /// </remarks>
        public ShapeChartType ChartType
        {
            // Returns the wrapper's value, which the sync below keeps matching the engine after
            // changes made on the engine side.
            get { return (ShapeChartType)this.GetValue(XamShapeChart.ChartTypeProperty); }
            set { this.SetValue(XamShapeChart.ChartTypeProperty, value); }
        }

        #endregion //ChartType

        #endregion //Public Properties
      
        /// <summary>
        /// Copies engine state to the wrapper. A null or empty name refreshes all synced
        /// properties; a named change copies only ChartType.
        /// </summary>
        internal override void OnImplementation_PropertyChanged(string propertyName)
        {
            // SetCurrentValue is used so that bindings and styles on ChartTypeProperty are not
            // overwritten by a local value.
            if (string.IsNullOrEmpty(propertyName))
            {
                // synchronize all
                this.SetCurrentValue(ChartTypeProperty, this.Implementation.ChartType);
            }
            else if (propertyName == "ChartType")
            {
                this.SetCurrentValue(ChartTypeProperty, this.Implementation.ChartType);
            }

            // ChartType is copied before the base sync runs, so the base handling sees the current
            // wrapper value.
            base.OnImplementation_PropertyChanged(propertyName);

            // Only an explicit ChartType name raises change notification; synchronize-all does
            // not.
            if (propertyName == "ChartType")
                this.OnPropertyChanged(propertyName);
        }

    }
}
