/*
 * Exposes a DataPieChart implementation object as a WPF control by mirroring four of its settings
 * as dependency properties: the chart type and three transition-in settings. Setting one of these
 * properties sends the new value to the implementation through XamDomainChart.SetInnerProperty.
 * When the implementation reports a change, OnImplementation_PropertyChanged copies the value back
 * with SetCurrentValue and raises OnPropertyChanged. The static constructor sets the default style
 * key and registers the type with ThemeManager.
 */
using Infragistics.Reveal;
using Infragistics.Reveal.Controls.Charts;
using Infragistics.Reveal.Themes;

namespace Infragistics.Reveal.Controls.Charts
{
    /// <summary>
    /// Defines a control that displays data in the form of a pie chart.
    /// </summary>
    public class XamDataPieChart : XamDataPieBaseChart
    {
        #region Constructor

        /// <summary>
        /// Constructor.
        /// </summary>
        public XamDataPieChart()
            : this(new DataPieChart())
        {
        }

        #endregion // Constructor

        #region Internal Constructor

        /// <summary>
        /// Lets a caller supply the DataPieChart instance, and the public constructor routes
        /// through here with a new one. Implementation later casts the base field back to this
        /// type.
        /// </summary>
        internal XamDataPieChart(DataPieChart impl)
            : base(impl)
        {
        }

        #endregion // Internal Constructor

        #region ChartType

        /// <summary>
        /// The backing store for the <see cref="ChartType"/> property.
        /// </summary>
        public static readonly System.Windows.DependencyProperty ChartTypeProperty = DependencyPropertyUtilities.Register("ChartType", typeof(DataPieChartType), typeof(XamDataPieChart), DataPieChartType.Auto,
           (d, e) =>
           {
               // Runs when the effective value changes and forwards the new value to the
               // implementation, unboxing it as DataPieChartType. The string passes the property's
               // name along with the value. The registered default is Auto.
               XamDomainChart.SetInnerProperty<XamDataPieChart>((XamDataPieChart)d, e.NewValue, (c, v) => c.Implementation.ChartType = (DataPieChartType)v, "ChartType");
           });

        /// <summary>
        /// Gets or sets the type of chart that will be displayed.
        /// </summary>
        public DataPieChartType ChartType
        {
            // Reads the dependency property store, not the implementation, so the result is
            // whatever was last set, bound or copied back by OnImplementation_PropertyChanged.
            get { return (DataPieChartType)this.GetValue(ChartTypeProperty); }
            set { this.SetValue(ChartTypeProperty, value); }
        }

        #endregion // ChartType

        #region Implementation

        internal DataPieChart Implementation
        {
            // A direct cast, so if the stored implementation is not a DataPieChart, this throws
            // InvalidCastException rather than returning null.
            get { return (DataPieChart)_implementation; }
        }

        #endregion // Implementation

        #region IsTransitionInEnabled

        /// <summary>
        /// The backing store for the <see cref="IsTransitionInEnabled"/> property.
        /// </summary>
        public static readonly System.Windows.DependencyProperty IsTransitionInEnabledProperty = DependencyPropertyUtilities.Register("IsTransitionInEnabled", typeof(bool), typeof(XamDataPieChart), true,
           (d, e) =>
           {
               // Same forwarding pattern as ChartType, with a registered default of true.
               XamDomainChart.SetInnerProperty<XamDataPieChart>((XamDataPieChart)d, e.NewValue, (c, v) => c.Implementation.IsTransitionInEnabled = (bool)v, "IsTransitionInEnabled");
           });

        /// <summary>
        /// Gets or sets whether animation transition is enabled.
        /// </summary>
        public bool IsTransitionInEnabled
        {
            get { return (bool)this.GetValue(IsTransitionInEnabledProperty); }
            set { this.SetValue(IsTransitionInEnabledProperty, value); }
        }

        #endregion // IsTransitionInEnabled

        #region TransitionInMode

        /// <summary>
        /// The backing store for the <see cref="TransitionInMode"/> property.
        /// </summary>
        public static readonly System.Windows.DependencyProperty TransitionInModeProperty = DependencyPropertyUtilities.Register("TransitionInMode", typeof(CategoryTransitionInMode), typeof(XamDataPieChart), CategoryTransitionInMode.Auto,
           (d, e) =>
           {
               // Forwards the mode to the implementation. The registered default is
               // CategoryTransitionInMode.Auto.
               XamDomainChart.SetInnerProperty<XamDataPieChart>((XamDataPieChart)d, e.NewValue, (c, v) => c.Implementation.TransitionInMode = (CategoryTransitionInMode)v, "TransitionInMode");
           });

        /// <summary>
        /// Gets or sets the style of the animation transition.
        /// </summary>
        public CategoryTransitionInMode TransitionInMode
        {
            get { return (CategoryTransitionInMode)this.GetValue(TransitionInModeProperty); }
            set { this.SetValue(TransitionInModeProperty, value); }
        }

        #endregion // TransitionInMode

        #region TransitionInSpeedType

        /// <summary>
        /// The backing store for the <see cref="TransitionInSpeedType"/> property.
        /// </summary>
        public static readonly System.Windows.DependencyProperty TransitionInSpeedTypeProperty = DependencyPropertyUtilities.Register("TransitionInSpeedType", typeof(TransitionInSpeedType), typeof(XamDataPieChart), TransitionInSpeedType.IndexScaled,
           (d, e) =>
           {
               // Forwards the speed pattern to the implementation. The registered default is
               // IndexScaled.
               XamDomainChart.SetInnerProperty<XamDataPieChart>((XamDataPieChart)d, e.NewValue, (c, v) => c.Implementation.TransitionInSpeedType = (TransitionInSpeedType)v, "TransitionInSpeedType");
           });

        /// <summary>
        /// Gets or sets the speed pattern used when animating in the series.
        /// </summary>
        public TransitionInSpeedType TransitionInSpeedType
        {
            get { return (TransitionInSpeedType)this.GetValue(TransitionInSpeedTypeProperty); }
            set { this.SetValue(TransitionInSpeedTypeProperty, value); }
        }

        #endregion // TransitionInSpeedType

        internal override void OnImplementation_PropertyChanged(string propertyName)
        {
            // A null or empty name is treated as a full refresh, so all four mirrored properties
            // are copied from the implementation at once.
            if (string.IsNullOrEmpty(propertyName))
            {
                // SetCurrentValue changes the effective value without replacing its value source,
                // so bindings or styles set on these properties stay in place.
                this.SetCurrentValue(XamDataPieChart.ChartTypeProperty, this.Implementation.ChartType);
                this.SetCurrentValue(XamDataPieChart.IsTransitionInEnabledProperty, this.Implementation.IsTransitionInEnabled);
                this.SetCurrentValue(XamDataPieChart.TransitionInModeProperty, this.Implementation.TransitionInMode);
                this.SetCurrentValue(XamDataPieChart.TransitionInSpeedTypeProperty, this.Implementation.TransitionInSpeedType);
            }
            else
            {
                // Names other than the four listed cases match nothing here and are left to the
                // base class.
                switch (propertyName)
                {
                    case "ChartType":
                        this.SetCurrentValue(XamDataPieChart.ChartTypeProperty, this.Implementation.ChartType);
                        break;
                    case "IsTransitionInEnabled":
                        this.SetCurrentValue(XamDataPieChart.IsTransitionInEnabledProperty, this.Implementation.IsTransitionInEnabled);
                        break;
                    case "TransitionInMode":
                        this.SetCurrentValue(XamDataPieChart.TransitionInModeProperty, this.Implementation.TransitionInMode);
                        break;
                    case "TransitionInSpeedType":
                        this.SetCurrentValue(XamDataPieChart.TransitionInSpeedTypeProperty, this.Implementation.TransitionInSpeedType);
                        break;
                }
            }
            // The base class is called for every name, including null or empty, after the local
            // copy has been made.
            base.OnImplementation_PropertyChanged(propertyName);

            // Notification is raised only for the four exact names. For example, "ChartType" first
            // updates ChartTypeProperty, then runs the base handler, then raises
            // OnPropertyChanged("ChartType"). A null or empty name raises nothing here.
            if (propertyName == "ChartType" ||
                propertyName == "IsTransitionInEnabled" ||
                propertyName == "TransitionInMode" ||
                propertyName == "TransitionInSpeedType"
                )
            {
                this.OnPropertyChanged(propertyName);
            }
        }

        static XamDataPieChart()
        {
            // Overrides the default style key so WPF looks up the style keyed by XamDataPieChart
            // instead of the base type's.
            System.Windows.FrameworkElement.DefaultStyleKeyProperty.OverrideMetadata(typeof(XamDataPieChart), new System.Windows.FrameworkPropertyMetadata(typeof(XamDataPieChart)));
            // A static constructor runs once per type, so this registration happens once before
            // the first instance or static member is used.
            ThemeManager.RegisterControl(typeof(XamDataPieChart));
        }
    }
}
