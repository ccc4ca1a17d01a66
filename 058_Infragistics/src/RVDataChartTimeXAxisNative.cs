/*
 * Wraps a chart TimeXAxis behind IRVDataVisualizationNativeElement so callers can set its date
 * member, data source, labels and colours without touching chart types. GetNativeElement hands
 * back the axis itself for use in the chart.
 */
using System.Windows.Media;
using Infragistics.Reveal.Controls.Charts;

namespace Infragistics
{
    public class RVDataChartTimeXAxisNative : IRVDataVisualizationNativeElement
    {
        //PROPERTIES

        #region Properties

        private RVDataChartAxisLabelSettings _labelSettings;
        public string DateTimeMemberPath
        {
            get
            {
                return _timeXAxis.DateTimeMemberPath;
            }
            set
            {
                _timeXAxis.DateTimeMemberPath = value;
            }
        }

        public bool IsDataPreSorted
        {
            get
            {
                return _timeXAxis.IsDataPreSorted;
            }
            set
            {
                _timeXAxis.IsDataPreSorted = value;
            }
        }

        /// <summary>
        /// The getter casts back to CPList, so it only succeeds while the axis source is a CPList
        /// (or null), as it is when set through this property.
        /// </summary>
        public CPList ItemsSource
        {
            get
            {
                return (CPList)_timeXAxis.ItemsSource;
            }
            set
            {
                _timeXAxis.ItemsSource = value;
            }
        }

        public RVDataChartAxisLabelSettings LabelSettings
        {
            get
            {
                return _labelSettings;
            }
            set
            {
                // Keeps the wrapper for the getter and gives the axis the native settings object
                // it produces. A null value throws when GetNativeElement is called on it.
                _labelSettings = value;
                _timeXAxis.LabelSettings = (AxisLabelSettings)value.GetNativeElement();
            }
        }

        public double MajorStrokeThickness
        {
            get
            {
                return _timeXAxis.MajorStrokeThickness;
            }
            set
            {
                _timeXAxis.MajorStrokeThickness = value;
            }
        }

        /// <summary>
        /// Cached int colour, because the axis holds only a brush. The getter returns this copy,
        /// which is 0 until the setter has run.
        /// </summary>
        private int _strokeColor;
        public int Stroke
        {
            get
            {
                return _strokeColor;
            }
            set
            {
                _strokeColor = value;
                _timeXAxis.Stroke = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(value));
            }
        }

        private int _tickStrokeColor;
        public int TickStroke
        {
            get
            {
                return _tickStrokeColor;
            }
            set
            {
                _tickStrokeColor = value;
                _timeXAxis.TickStroke = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(value));
            }
        }

        #endregion

        //NATIVE

        #region Native Element

        Infragistics.Reveal.Controls.Charts.TimeXAxis _timeXAxis;

        public RVDataChartTimeXAxisNative()
        {
            _timeXAxis = new Infragistics.Reveal.Controls.Charts.TimeXAxis();
        }

        public object GetNativeElement()
        {
            return _timeXAxis;
        }

        /// <summary>
        /// Intentionally empty; the axis is fully created in the constructor.
        /// </summary>
        public void SetupNativeElement(object nativeElement) { }

        #endregion
    }
}
