/*
 * Shows a single numeric value from a widget's data table on a gauge. The abstract base builds the
 * gauge in its constructor through CreateGauge, adds it to the view and then calls
 * CreateAdditionalUIElements. On each ReloadData it picks a value column, reads that column's
 * number formatting into ValueFormattingSpec and passes the column index to SetGaugeWithColumn.
 * When no column or no data is found, it shows the no-data state instead.
 * CircularGaugeVisualization fills in SetGaugeWithColumn with a radial gauge that reads the first
 * row, fits a min/max range around it and any highlighted data, and colours the range from the
 * matching band.
 */
using System;
using System.Linq;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.QueryPerformance;

namespace Infragistics
{
    public abstract class GaugeVisualizationBase : InteractiveVisualization
    {
        #region Variables

        /// <summary>
        /// Assigned once in the constructor from CreateGauge and returned by GetGauge.
        /// </summary>
        protected IRVDataVisualizationVisualElement GaugeChart;
        /// <summary>
        /// Refreshed by ReloadData before each SetGaugeWithColumn call, so subclasses read the
        /// current column's formatting there.
        /// </summary>
        protected FormattingSpec ValueFormattingSpec;

        private CPTimer _delayVizTimer;

        #endregion

        #region Abstract Methods

        public abstract IRVDataVisualizationVisualElement CreateGauge();
        public abstract void CreateAdditionalUIElements();
        protected abstract void SetGaugeWithColumn(int colIndex, bool animate);

        #endregion

        #region Properties

        /// <summary>
        /// Prefers the widget's live visualization settings and falls back to the wrapper's initial
        /// settings. Returns null when neither is a GaugeVisualizationSettings.
        /// </summary>
        public virtual GaugeVisualizationSettings Settings
        {
            get
            {
                if (this.WidgetWrapper.Widget.VisualizationSettings is GaugeVisualizationSettings)
                {
                    return (GaugeVisualizationSettings)this.WidgetWrapper.Widget.VisualizationSettings;
                }
                else if (this.WidgetWrapper.InitialVisualizationSettings is GaugeVisualizationSettings)
                {
                    return (GaugeVisualizationSettings)this.WidgetWrapper.InitialVisualizationSettings;
                }

                return null;
            }
        }

        #endregion

        #region Constructor

        public GaugeVisualizationBase(String contextId)
            : base(contextId)
        {
            // CreateGauge is a virtual call made from the base constructor, so it runs before any
            // derived constructor body; subclasses assign their own gauge fields inside
            // CreateGauge.
            GaugeChart = CreateGauge();
            GaugeChart.AddElementToView(this);

            // Runs after the gauge is in the view, so any extra elements a subclass adds are added
            // after the gauge.
            CreateAdditionalUIElements();

            this.ClipToBounds = true;           
        }

        #endregion

        #region Override Base Methods

        public override void ApplyTheme()
        {
            base.ApplyTheme();
        }

        public IRVDataVisualizationVisualElement GetGauge()
        {
            return GaugeChart;
        }

        protected override void ReloadData()
        {
            base.ReloadData();

            IDataTableResult data = this.WidgetWrapper.Data;

            if (HasData())
            {
                int colIndex;

                // With no data spec, or an empty one, the value column is looked up by the
                // configured column name. Otherwise the table's last column is taken as the value
                // column.
                if (this.WidgetWrapper.Widget.VisualizationDataSpec == null || this.WidgetWrapper.Widget.VisualizationDataSpec.IsEmpty)
                {
                    colIndex = DataTableResultHelper.ResolveColumnIndexForFieldName(data, Settings.ValueColumnName);
                }
                else
                {
                    colIndex = data.Table.ColumnCount - 1;
                }

                // A lookup that finds no column gives -1, which leads to the no-data state rather
                // than a gauge update.
                if (colIndex != -1)
                {
                    ValueFormattingSpec = DataTableResultHelper.ResolveNumberSpec(DataTableResultHelper.GetColumnAtIndex(data, colIndex));

                    // Animation is requested only when the wrapper reports the widget has not
                    // loaded before, so later reloads update without animating.
                    this.SetGaugeWithColumn(colIndex, !this.WidgetWrapper.AlreadyLoaded);
                }
                else
                {
                    ToggleNoData(false);
                }
            }
            else
            {
                ToggleNoData(false);
            }
        }

        public override void ResetVisualization(Boolean hard)
        {
            base.ResetVisualization(hard);
        }

        protected override void ToggleNoData(Boolean hasData)
        {
            base.ToggleNoData(hasData);
        }

        #endregion

        #region Native Methods

        //Called by view when it unloads in order to release any resources.
        public override void Unload()
        {
            base.Unload();
            CleanupDelayTimer();
        }

        /// <summary>
        /// Stops the timer and drops the reference; Unload calls this after the base unload.
        /// </summary>
        private void CleanupDelayTimer()
        {
            if (_delayVizTimer != null)
            {
                _delayVizTimer.Stop();
                _delayVizTimer = null;
            }
        }
        #endregion
    }

    public class CircularGaugeVisualization : GaugeVisualizationBase
    {
        private RVRadialGauge _gauge;

        public CircularGaugeVisualization(String contextId)
            : base(contextId)
        {
        }

        public override IRVDataVisualizationVisualElement CreateGauge()
        {
            // The radial gauge is stored in _gauge before it is returned, because ApplyTheme,
            // ResetVisualization and SizeChanged all use that field.
            _gauge = new RVRadialGauge(ContextId);

            // Themes
            _gauge.SetTitleFont(CurrentTheme.RegularFont, CurrentTheme.RegularFontName, CurrentTheme.FontSizeH4);
            _gauge.SetSubtitleFont(CurrentTheme.RegularFont, CurrentTheme.RegularFontName, CurrentTheme.FontSizeH1);

            return _gauge;
        }

        public override void CreateAdditionalUIElements()
        {

        }

        public override void ApplyTheme()
        {
            base.ApplyTheme();

            _gauge.Theme = Theme;
        }

        /// <summary>
        /// Zeroes the bounds, value and highlight before the base reset.
        /// </summary>
        public override void ResetVisualization(Boolean hard)
        {
            _gauge.SetMinimumValue(0);
            _gauge.SetMaximumValue(0);
            _gauge.SetValue(0);
            _gauge.SetHighlightValue(0);
            base.ResetVisualization(hard);
        }

        protected override void SetGaugeWithColumn(int colIndex, bool animate)
        {
            _gauge.SetFormattingSpec(this.ValueFormattingSpec);
            // Only the first row of the column is shown; index [0] requires at least one value.
            double dValue = DataTableResultHelper.GetValuesForColumnAtIndex(this.WidgetWrapper.Data, colIndex)[0];
            string valueLabel = DataTableResultHelper.GetLabelForColumnAtIndex(this.WidgetWrapper.Data, colIndex);

            // The range comes from the column's data, bounded by the configured Minimum and
            // Maximum.
            MinMaxRange minMaxRange = DataTableResultHelper.FindMinMaxWithBounds(this.WidgetWrapper.Data, Settings.Minimum, Settings.Maximum, colIndex);
            if (this.WidgetWrapper.HighlightedData != null)
            {
                MinMaxRange minMaxHighlightR = DataTableResultHelper.FindMinMaxWithBounds(this.WidgetWrapper.HighlightedData, Settings.Minimum, Settings.Maximum, colIndex);
                // The minimum and maximum are widened to fit the highlighted data.
                minMaxRange.Min = minMaxHighlightR.Min < minMaxRange.Min ? minMaxHighlightR.Min : minMaxRange.Min;
                minMaxRange.Max = minMaxHighlightR.Max > minMaxRange.Max ? minMaxHighlightR.Max : minMaxRange.Max;
            }


            double min = minMaxRange.Min;
            double max = minMaxRange.Max;

            // A zero-width range is widened by one, e.g. min = max = 5 gives max 6.
            max = (min == max) ? min + 1 : max;
            minMaxRange.Max = max;

            // A value above the maximum pushes the maximum past it, e.g. value 12 with max 10
            // gives max 13.
            if (dValue > minMaxRange.Max)
            {
                minMaxRange.Max = dValue + 1;
            }

            // Use 2 decimals in the gauge value when the range is narrow compared to the minimum
            NumberFormattingSpec curValueFormattingSpec = (NumberFormattingSpec)this.ValueFormattingSpec;
            // Example: min 1000 and max 1005 give a difference of 5, which is under 1000, so a
            // spec with 0 decimals is switched to 2. Because the cast does not copy the object,
            // the change also reaches ValueFormattingSpec and the title formatted below.
            Double difference = minMaxRange.Max - min;

            if ((NumberFormattingSpec)curValueFormattingSpec != null && difference < min)
            {
                if (curValueFormattingSpec.FormatType != DashboardNumberFormattingType.DateTimeFormat &&
                    curValueFormattingSpec.MKFormat != CPMKFormattingType.NONE)
                {
                    if (curValueFormattingSpec.DecimalDigits == 0)
                    {
                        curValueFormattingSpec.DecimalDigits = 2;
                        this._gauge.SetFormattingSpec((FormattingSpec)curValueFormattingSpec);
                    }
                }
            }

            // The value is placed at the new minimum before the bounds change, and only then is it
            // set to dValue.
            _gauge.SetValue(min);

            _gauge.SetMinimumValue(min);
            _gauge.SetMaximumValue(minMaxRange.Max);

            _gauge.SetValue(dValue);

            // The highlight is switched on only when highlighted data exists, and its value is
            // that data's first row.
            _gauge.SetEnableHighlight(this.WidgetWrapper.HighlightedData != null);
            if (this.WidgetWrapper.HighlightedData != null)
            {
                double pValue = DataTableResultHelper.GetValuesForColumnAtIndex(this.WidgetWrapper.HighlightedData, colIndex)[0];
                _gauge.SetHighlightValue(pValue);
            }

            // The band that contains dValue within the final range supplies the range brush,
            // resolved against the theme.
            BandBase band = DataTableResultHelper.FindBandInNativeBandList(Settings.GaugeBands, dValue, minMaxRange);

            _gauge.SetRangeBrush(VisualizationHelper.ResolveBandColor(band.Color, Theme));

            _gauge.SetSubtitleText(valueLabel);
            // The title shows the formatted value and the subtitle shows the column label.
            _gauge.SetTitleText(GetFormattedNumberValueWithPrecision(dValue, (NumberFormattingSpec)this.ValueFormattingSpec, true));
        }

        public override void SizeChanged(double w, double h)
        {
			// The body font size is scaled for screen density on every resize.
			double myScreenDensity = NativeUIUtility.Utility().Densify(CurrentTheme.FontSizeBody);
            _gauge.SetFont(CurrentTheme.RegularFont, CurrentTheme.RegularFontName, myScreenDensity);
            // Scale labels are hidden when either side is under 300, e.g. a 400 × 250 area hides
            // them.
            _gauge.SetHideScaleLabels(((h < 300d) || (w< 300d)));
            base.SizeChanged(w, h);
            // The gauge is measured to fill the whole area after the base has handled the resize.
            this.MeasureView(_gauge, 0, 0, w, h);
        }

        protected override void ToggleNoData(Boolean hasData)
        {
            // The gauge is hidden exactly when there is no data.
            _gauge.IsHidden = !hasData;
            base.ToggleNoData(hasData);
        }
    }
}
