/*
 * Provides a value line for a data chart, backed by one of two chart elements. A ValueOverlay is
 * used when the mode is YAxisValue, and a ValueLayer for the computed modes (average, minimum,
 * maximum and their global forms). Both elements are created up front. Axis, Brush, LineStyle,
 * ShowValue, Thickness and Title route to whichever element matches _valueMode, and
 * GetNativeElement returns that same element. The constructor applies defaults through these
 * properties, so they land only on the element chosen at construction. Setting FormattingSpec can
 * subscribe GetFormattedNumber to the annotation label events of both elements.
 */
using System.Linq;
using System.Windows.Media;
using Infragistics.Reveal.Controls.Charts;

namespace Infragistics
{
    public class RVDataChartValueOverlay : IRVDataVisualizationNativeElement
    {
        //PROPERTIES

        #region Properties

        public IRVDataVisualizationNativeElement Axis
        {
            // Write-only. Takes the native element of the given wrapper and casts it to Axis. In
            // YAxisValue mode it becomes the overlay's axis; in the other modes it becomes the
            // layer's target axis.
            set
            {
                if (_valueMode == RVDataChartValueLayerValueMode.YAxisValue)
                {
                    _valueOverlay.Axis = (Infragistics.Reveal.Controls.Charts.Axis)value.GetNativeElement();
                }
                else
                {
                    _valueLayer.TargetAxis = (Infragistics.Reveal.Controls.Charts.Axis)value.GetNativeElement();
                }
            }
        }

        public int Brush
        {
            // Write-only. Each set builds a new SolidColorBrush from the int colour and gives it
            // to the active element only.
            set
            {
                if (_valueMode == RVDataChartValueLayerValueMode.YAxisValue)
                {
                    _valueOverlay.Brush = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(value));
                }
                else
                {
                    _valueLayer.Brush = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(value));
                }
            }
        }

        private Infragistics.ReportPlus.DashboardModel.FormattingSpec _formatting;
        public Infragistics.ReportPlus.DashboardModel.FormattingSpec FormattingSpec
        {
            get
            {
                return _formatting;
            }
            // Stores the spec, then turns on custom annotation formatting for the Auto and Both
            // value types. For Number, it first sets MKFormat to None on the passed spec itself,
            // so the caller's object is changed too. Any other type stores the spec without
            // subscribing here.
            set
            {
                _formatting = value;
                Infragistics.ReportPlus.DashboardModel.NumberFormattingSpec spec = (Infragistics.ReportPlus.DashboardModel.NumberFormattingSpec)_formatting;
                FormatSettingsNumberType valueType = BaseVisualization.GetFormatValueType(spec);
                if (valueType == FormatSettingsNumberType.Auto || valueType == FormatSettingsNumberType.Both)
                {
                    EnableFormattingHandler();
                }
                else if (valueType == FormatSettingsNumberType.Number)
                {
                    spec.MKFormat = CPMKFormattingType.None;
                    EnableFormattingHandler();
                }
            }
        }

        private Infragistics.ReportPlus.DashboardModel.DashboardChartLineStyle _lineStyle;
        public Infragistics.ReportPlus.DashboardModel.DashboardChartLineStyle LineStyle
        {
            get
            {
                return _lineStyle;
            }
            // Rebuilds a dash pattern of alternating dash and gap lengths from the style. Dashed
            // gives 4,2; Dot gives 1,2; DashDot gives 4,1,2,1; DashDotDot gives 4,1,2,1,2,1.
            // Solid, or any other style, leaves the collection empty. A new collection is made on
            // each set and goes only to the active element.
            set
            {
                _lineStyle = value;
                DoubleCollection lineStyle = new DoubleCollection();
                double dashConstant = 4;
                double dotConstant = 2;
                double lineStyleConstant = 1;
                double lineStyleSpaceConstant = 2;
                if (_lineStyle == Infragistics.ReportPlus.DashboardModel.DashboardChartLineStyle.Dashed)
                {
                    lineStyle.Add(dashConstant);
                    lineStyle.Add(dotConstant);
                }
                else if (_lineStyle == Infragistics.ReportPlus.DashboardModel.DashboardChartLineStyle.Dot)
                {
                    lineStyle.Add(lineStyleConstant);
                    lineStyle.Add(lineStyleSpaceConstant);
                }
                else if (_lineStyle == Infragistics.ReportPlus.DashboardModel.DashboardChartLineStyle.DashDot)
                {
                    lineStyle.Add(dashConstant);
                    lineStyle.Add(lineStyleConstant);
                    lineStyle.Add(lineStyleSpaceConstant);
                    lineStyle.Add(lineStyleConstant);
                }
                else if (_lineStyle == Infragistics.ReportPlus.DashboardModel.DashboardChartLineStyle.DashDotDot)
                {
                    lineStyle.Add(dashConstant);
                    lineStyle.Add(lineStyleConstant);
                    lineStyle.Add(lineStyleSpaceConstant);
                    lineStyle.Add(lineStyleConstant);
                    lineStyle.Add(lineStyleSpaceConstant);
                    lineStyle.Add(lineStyleConstant);
                }

                if (_valueMode == RVDataChartValueLayerValueMode.YAxisValue)
                {
                    _valueOverlay.DashArray = lineStyle;
                }
                else
                {
                    _valueLayer.DashArray = lineStyle;
                }
            }
        }

        public bool ShowValue
        {
            get
            {
                if (_valueMode == RVDataChartValueLayerValueMode.YAxisValue)
                {
                    return _valueOverlay.IsAxisAnnotationEnabled;
                }
                else
                {
                    return _valueLayer.IsAxisAnnotationEnabled;
                }
            }
            set
            {
                if (_valueMode == RVDataChartValueLayerValueMode.YAxisValue)
                {
                    _valueOverlay.IsAxisAnnotationEnabled = value;
                }
                else
                {
                    _valueLayer.IsAxisAnnotationEnabled = value;
                }
            }
        }

        public double Thickness
        {
            get
            {
                if (_valueMode == RVDataChartValueLayerValueMode.YAxisValue)
                {
                    return _valueOverlay.Thickness;
                }
                else
                {
                    return _valueLayer.Thickness;
                }
            }
            set
            {
                if (_valueMode == RVDataChartValueLayerValueMode.YAxisValue)
                {
                    _valueOverlay.Thickness = value;
                }
                else
                {
                    _valueLayer.Thickness = value;
                }

                // Re-applies the current style so the active element gets a freshly built dash
                // array after every thickness change. During construction this runs before
                // LineStyle is first set, while _lineStyle still holds the enum's default value.
                LineStyle = _lineStyle;
            }
        }

        public string Title
        {
            get
            {
                if (_valueMode == RVDataChartValueLayerValueMode.YAxisValue)
                {
                    return (string)_valueOverlay.Title;
                }
                else
                {
                    return (string)_valueLayer.Title;
                }
            }
            set
            {
                if (_valueMode == RVDataChartValueLayerValueMode.YAxisValue)
                {
                    _valueOverlay.Title = value;
                }
                else
                {
                    _valueLayer.Title = value;
                }
            }
        }

        /// <summary>
        /// Unlike the other properties, this always reads and writes the ValueOverlay, whatever the
        /// mode.
        /// </summary>
        public double Value
        {
            get
            {
                return _valueOverlay.Value;
            }
            set
            {
                _valueOverlay.Value = value;
            }
        }

        private RVDataChartValueLayerValueMode _valueMode;
        public RVDataChartValueLayerValueMode ValueMode
        {
            get
            {
                return _valueMode;
            }
            set
            {
                // The mode is stored first because GetNativeElement and all the routing properties
                // branch on it. A later change does not copy settings between the two elements; it
                // only switches which one is used from then on.
                _valueMode = value;

                // YAxisValue stops here because it is served by the overlay, not the layer. Each
                // other listed mode maps to the chart ValueLayerValueMode of the same name.
                if (_valueMode == RVDataChartValueLayerValueMode.YAxisValue)
                {
                    return;
                }

                if (value == RVDataChartValueLayerValueMode.Average)
                {
                    _valueLayer.ValueMode = Infragistics.Reveal.Controls.Charts.ValueLayerValueMode.Average;
                }
                else if (value == RVDataChartValueLayerValueMode.GlobalAverage)
                {
                    _valueLayer.ValueMode = Infragistics.Reveal.Controls.Charts.ValueLayerValueMode.GlobalAverage;
                }
                else if (value == RVDataChartValueLayerValueMode.GlobalMinimum)
                {
                    _valueLayer.ValueMode = Infragistics.Reveal.Controls.Charts.ValueLayerValueMode.GlobalMinimum;
                }
                else if (value == RVDataChartValueLayerValueMode.GlobalMaximum)
                {
                    _valueLayer.ValueMode = Infragistics.Reveal.Controls.Charts.ValueLayerValueMode.GlobalMaximum;
                }
                else if (value == RVDataChartValueLayerValueMode.Maximum)
                {
                    _valueLayer.ValueMode = Infragistics.Reveal.Controls.Charts.ValueLayerValueMode.Maximum;
                }
                else if (value == RVDataChartValueLayerValueMode.Minimum)
                {
                    _valueLayer.ValueMode = Infragistics.Reveal.Controls.Charts.ValueLayerValueMode.Minimum;
                }
            }
        }

        #endregion

        //INIT

        public RVDataChartValueOverlay (RVDataChartValueLayerValueMode valueMode)
        {
            // The mode must be stored and both elements created before SetupNativeElement runs.
            // The defaults it applies go through setters that branch on _valueMode and dereference
            // the chosen element.
            _valueMode = valueMode;
            _valueLayer = new Infragistics.Reveal.Controls.Charts.ValueLayer();
            _valueOverlay = new Infragistics.Reveal.Controls.Charts.ValueOverlay();
            SetupNativeElement(_valueOverlay);
        }
        
        //NATIVE

        #region Native Element

        Infragistics.Reveal.Controls.Charts.ValueLayer _valueLayer;
        Infragistics.Reveal.Controls.Charts.ValueOverlay _valueOverlay;

        /// <summary>
        /// Pass the chart the element returned once the mode is final. A later ValueMode change
        /// switches which element this returns and which one the setters touch.
        /// </summary>
        public object GetNativeElement()
        {
            if (_valueMode == RVDataChartValueLayerValueMode.YAxisValue)
            {
                return _valueOverlay;
            }
            else
            {
                return _valueLayer;
            }
        }

        /// <summary>
        /// Ignores its argument. It applies the defaults (thickness 2, annotation shown, the
        /// current mode and a solid line) through the properties, so only the active element
        /// receives them.
        /// </summary>
        public void SetupNativeElement(object nativeElement)
        {
            Thickness = 2;
            ShowValue = true;
            ValueMode = _valueMode;
            LineStyle = Infragistics.ReportPlus.DashboardModel.DashboardChartLineStyle.Solid;
        }

        /// <summary>
        /// Attaches GetFormattedNumber to the layer's two annotation label events and to the
        /// overlay's one, whichever element is active.
        /// </summary>
        private void EnableFormattingHandler()
        {
            _valueLayer.XAxisAnnotationFormatLabel += GetFormattedNumber;
            _valueLayer.YAxisAnnotationFormatLabel += GetFormattedNumber;
            _valueOverlay.AxisAnnotationFormatLabel += GetFormattedNumber;
        }

        /// <summary>
        /// Without a stored spec, the number is turned into plain text. Otherwise, the spec is cast
        /// to NumberFormattingSpec and the number is formatted through BaseVisualization with
        /// precision handling.
        /// </summary>
        private string GetFormattedNumber(object sender, object number)
        {
            if (_formatting == null)
            {
                return NativeStringUtility.ToString(number);
            }
            
            return BaseVisualization.GetFormattedNumberValueWithPrecision(number,
                (Infragistics.ReportPlus.DashboardModel.NumberFormattingSpec)_formatting, 
                true);
        }

        #endregion
    }
}
