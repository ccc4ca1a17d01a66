using Infragistics.Reveal.Themes;
using System;
using System.Windows;
using System.Windows.Controls;

namespace Infragistics.Reveal.Controls.Charts
{
    /// <summary>
    /// The XamScatterChart is used to display a form of XY Axis chart, commonly called a Scatter Chart.
    /// In this chart, the XY position of each data point is plotted for comparison with the other chart series.
    /// </summary>
    public class XamScatterChart : XamCartesianChart
    {
        #region Base class overrides

        #region Implementation

        /// <summary>
        /// The wrapper holds the engine only in the base field, so this typed view is how the
        /// ChartType sync reaches the scatter-specific members.
        /// </summary>
        internal ScatterChart Implementation
        {
            // The double cast through object lets the base field's type be converted to
            // ScatterChart; an engine of another type fails here with an invalid cast.
            get { return (ScatterChart)(object)_implementation; }
        }

        #endregion //Implementation 

        #endregion //Base class overrides

        #region Constructors
        /// <summary>
        /// Initializes a new instance of the <see cref="XamScatterChart"/> class.
        /// </summary>
        public XamScatterChart() : this(new ScatterChart())
        {
        }

        /// <summary>
        /// The engine passed in becomes the instance that Implementation reads back, so it must be
        /// a ScatterChart.
        /// </summary>
        internal XamScatterChart(ScatterChart impl) : base(impl)
        {
        }

        /// <summary>
        /// Runs once per type, before any instance exists, so every XamScatterChart gets its own
        /// default style and theme registration.
        /// </summary>
        static XamScatterChart()
        {
            // Without this override the control would pick up the base class template instead of a
            // style keyed to XamScatterChart.
            DefaultStyleKeyProperty.OverrideMetadata(typeof(XamScatterChart), new FrameworkPropertyMetadata(typeof(XamScatterChart)));
            ThemeManager.RegisterControl(typeof(XamScatterChart));
        }

        #endregion //Constructors

        #region Public Properties

        #region ChartType

        /// <summary>
        /// Identifies the <see cref="XamScatterChart.ChartType"/> dependency property.
        /// </summary>
        /// <value>Determines how the chart will be drawn.</value>
        /// <see cref="XamScatterChart.ChartType"/>
        /// <remarks>
        /// <p class="body">
        /// The ChartType property takes a <see cref="ScatterChartType"/> that determines how the 
        /// chart will be drawn. In the case of Auto a covarint line chart will be rendered 
        /// when the axis data types are continuous while a discovarint line chart will be 
        /// rendered if the axis types are discontinuous such as String data types.
        /// </p>
        /// </remarks>
        public static readonly DependencyProperty ChartTypeProperty = DependencyPropertyUtilities.Register("ChartType", typeof(ScatterChartType), typeof(XamScatterChart)
            , ScatterChartType.Auto
            , new PropertyChangedCallback((DependencyObject d, DependencyPropertyChangedEventArgs e) => SetInnerProperty<XamScatterChart>((XamScatterChart)d, e.NewValue, (c, v) => { c.Implementation.ChartType = (ScatterChartType)v; }, "ChartType")));

        /// <summary>
        /// Gets/sets The ChartType property takes a <see cref="ScatterChartType"/> that determines how the chart will be drawn.
        /// </summary>
        /// <value>Determines how the chart will be drawn.</value>
        /// <seealso cref="ChartTypeProperty"/>
        /// <seealso cref="ScatterChartType"/>
        /// <remarks>
        /// <p class="body">
        /// The ChartType property takes a <see cref="ScatterChartType"/> that determines how the 
        /// chart will be drawn. In the case of Auto a covarint line chart will be rendered 
        /// when the axis data types are continuous while a discovarint line chart will be 
        /// rendered if the axis types are discontinuous such as String data types.
        /// </p>
        /// </remarks>
        public ScatterChartType ChartType
        {
            // Reads the wrapper's dependency property value, which the sync below keeps equal to
            // the engine's value after engine-side changes.
            get { return (ScatterChartType)this.GetValue(XamScatterChart.ChartTypeProperty); }
            set { this.SetValue(XamScatterChart.ChartTypeProperty, value); }
        }

        #endregion //ChartType

        #endregion //Public Properties
      
        /// <summary>
        /// Pulls engine state back into the wrapper. A null or empty name means every synced
        /// property is refreshed; otherwise only a matching name is copied.
        /// </summary>
        internal override void OnImplementation_PropertyChanged(string propertyName)
        {
            // SetCurrentValue keeps any binding or style on ChartTypeProperty in place, where
            // SetValue would replace it with a local value.
            if (string.IsNullOrEmpty(propertyName))
            {
                // synchronize all
                this.SetCurrentValue(ChartTypeProperty, this.Implementation.ChartType);
            }
            else if (propertyName == "ChartType")
            {
                this.SetCurrentValue(ChartTypeProperty, this.Implementation.ChartType);
            }

            // The base sync runs after ChartType has been copied, so base handling already sees
            // the updated wrapper value.
            base.OnImplementation_PropertyChanged(propertyName);

            // Change notification is raised only for an explicit ChartType name, not for the
            // synchronize-all case.
            if (propertyName == "ChartType")
                this.OnPropertyChanged(propertyName);
        }

    }
}
