namespace Infragistics.Controls.Charts
{
    using System.ComponentModel;
    using System.Windows;
    using System.Windows.Automation.Peers;
    using System.Windows.Automation.Provider;
    using System.Windows.Controls;
    using System.Windows.Media;
    using System.Windows.Media.Effects;
    using System.Windows.Threading;

    /// <summary>
    /// Represents a <see cref="XamDataChart"/> legend that displays legend items based on series currently in the chart.
    /// </summary>
    public partial class XamDataLegend : Control, INotifyPropertyChanged, IDataLegend
    {
        #region Properties

        #region IncludedSeries

        /// <summary>
        /// Identifies the <see cref="IncludedSeries"/> dependency property.
        /// </summary>
        /// <seealso cref="IncludedSeries"/>
        public static readonly DependencyProperty IncludedSeriesProperty = DependencyProperty.Register("IncludedSeries", typeof(string[]), typeof(XamDataLegend), new PropertyMetadata((s, e) => ((XamDataLegend)s).OnPropertyChanged("IncludedSeries", e.OldValue, e.NewValue)));

        #endregion IncludedSeries

        #region ExcludedSeries

        /// <summary>
        /// Identifies the <see cref="ExcludedSeries"/> dependency property.
        /// </summary>
        /// <seealso cref="ExcludedSeries"/>
        public static readonly DependencyProperty ExcludedSeriesProperty = DependencyProperty.Register("ExcludedSeries", typeof(string[]), typeof(XamDataLegend), new PropertyMetadata((s, e) => ((XamDataLegend)s).OnPropertyChanged("ExcludedSeries", e.OldValue, e.NewValue)));

        #endregion ExcludedSeries

        #region IncludedColumns

        /// <summary>
        /// Identifies the <see cref="IncludedColumns"/> dependency property.
        /// </summary>
        /// <seealso cref="IncludedColumns"/>
        public static readonly DependencyProperty IncludedColumnsProperty = DependencyProperty.Register("IncludedColumns", typeof(string[]), typeof(XamDataLegend), new PropertyMetadata((s, e) => ((XamDataLegend)s).OnPropertyChanged("IncludedColumns", e.OldValue, e.NewValue)));

        #endregion IncludedColumns

        #region ExcludedColumns

        /// <summary>
        /// Identifies the <see cref="ExcludedColumns"/> dependency property.
        /// </summary>
        /// <seealso cref="ExcludedColumns"/>
        public static readonly DependencyProperty ExcludedColumnsProperty = DependencyProperty.Register("ExcludedColumns", typeof(string[]), typeof(XamDataLegend), new PropertyMetadata((s, e) => ((XamDataLegend)s).OnPropertyChanged("ExcludedColumns", e.OldValue, e.NewValue)));

        #endregion ExcludedColumns

        #region ShouldUpdateWhenSeriesDataChanges

        /// <summary>
        /// Identifies the <see cref="ShouldUpdateWhenSeriesDataChanges"/> dependency property.
        /// </summary>
        /// <seealso cref="ShouldUpdateWhenSeriesDataChanges"/>
        public static readonly DependencyProperty ShouldUpdateWhenSeriesDataChangesProperty = DependencyProperty.Register("ShouldUpdateWhenSeriesDataChanges", typeof(bool), typeof(XamDataLegend), new PropertyMetadata(true, (s, e) => ((XamDataLegend)s).OnPropertyChanged("ShouldUpdateWhenSeriesDataChanges", e.OldValue, e.NewValue)));

        #endregion ShouldUpdateWhenSeriesDataChanges

        #region ValueFormatAbbreviation

        /// <summary>
        /// Identifies the <see cref="ValueFormatAbbreviation"/> dependency property.
        /// </summary>
        /// <seealso cref="ValueFormatAbbreviation"/>
        public static readonly DependencyProperty ValueFormatAbbreviationProperty =
            DependencyProperty.Register("ValueFormatAbbreviation", typeof(DataAbbreviationMode), typeof(XamDataLegend), new PropertyMetadata(DataAbbreviationMode.None,
                (s, e) => ((XamDataLegend)s).OnPropertyChanged("ValueFormatAbbreviation", e.OldValue, e.NewValue)));

        #endregion // ValueFormatAbbreviation

        #region ValueFormatMaxFractions

        /// <summary>
        /// Identifies the <see cref="ValueFormatMaxFractions"/> dependency property.
        /// </summary>
        /// <seealso cref="ValueFormatMaxFractions"/>
        public static readonly DependencyProperty ValueFormatMaxFractionsProperty =
            DependencyProperty.Register("ValueFormatMaxFractions", typeof(int), typeof(XamDataLegend), new PropertyMetadata(-1,
                (s, e) => ((XamDataLegend)s).OnPropertyChanged("ValueFormatMaxFractions", e.OldValue, e.NewValue)));

        #endregion // ValueFormatMaxFractions

        #region ValueFormatMinFractions

        /// <summary>
        /// Identifies the <see cref="ValueFormatMinFractions"/> dependency property.
        /// </summary>
        /// <seealso cref="ValueFormatMinFractions"/>
        public static readonly DependencyProperty ValueFormatMinFractionsProperty =
            DependencyProperty.Register("ValueFormatMinFractions", typeof(int), typeof(XamDataLegend), new PropertyMetadata(-1,
                (s, e) => ((XamDataLegend)s).OnPropertyChanged("ValueFormatMinFractions", e.OldValue, e.NewValue)));

        #endregion // ValueFormatMinFractions

        #region ValueFormatMode

        /// <summary>
        /// Identifies the <see cref="ValueFormatMode"/> dependency property.
        /// </summary>
        /// <seealso cref="ValueFormatMode"/>
        public static readonly DependencyProperty ValueFormatModeProperty =
            DependencyProperty.Register("ValueFormatMode", typeof(DataLegendValueMode), typeof(XamDataLegend), new PropertyMetadata(DataLegendValueMode.Default,
                (o, e) => ((XamDataLegend)o).OnPropertyChanged("ValueFormatMode", e.OldValue, e.NewValue)));

        #endregion // ValueFormatMode

        #region ValueFormatCulture

        /// <summary>
        /// Identifies the <see cref="ValueFormatCulture"/> dependency property.
        /// </summary>
        /// <seealso cref="ValueFormatCulture"/>
        public static readonly DependencyProperty ValueFormatCultureProperty =
            DependencyProperty.Register("ValueFormatCulture", typeof(string), typeof(XamDataLegend), new PropertyMetadata(string.Empty,
                (o, e) =>
                    {
                        ((XamDataLegend)o).OnPropertyChanged("ValueFormatCulture", e.OldValue, e.NewValue);
                    }));

        #endregion // ValueFormatCulture

        #region ValueFormatUseGrouping

        /// <summary>
        /// Identifies the <see cref="ValueFormatUseGrouping"/> dependency property.
        /// </summary>
        /// <seealso cref="ValueFormatUseGrouping"/>
        public static readonly DependencyProperty ValueFormatUseGroupingProperty =
            DependencyProperty.Register("ValueFormatUseGrouping", typeof(bool), typeof(XamDataLegend), new PropertyMetadata(true,
                (o, e) =>
                {
                    ((XamDataLegend)o).OnPropertyChanged("ValueFormatUseGrouping", e.OldValue, e.NewValue);
                }));

        #endregion // ValueFormatUseGrouping

        #region ValueFormatString

        /// <summary>
        /// Identifies the <see cref="ValueFormatString"/> dependency property.
        /// </summary>
        /// <seealso cref="ValueFormatString"/>
        public static readonly DependencyProperty ValueFormatStringProperty =
            DependencyProperty.Register("ValueFormatString", typeof(string), typeof(XamDataLegend), new PropertyMetadata(null,
                (o, e) =>
                {
                    ((XamDataLegend)o).OnPropertyChanged("ValueFormatString", e.OldValue, e.NewValue);
                }));

        #endregion // ValueFormatString

        #region ValueFormatSpecifiers

        /// <summary>
        /// Identifies the <see cref="ValueFormatSpecifiers"/> dependency property.
        /// </summary>
        /// <seealso cref="ValueFormatSpecifiers"/>
        public static readonly DependencyProperty ValueFormatSpecifiersProperty =
            DependencyProperty.Register("ValueFormatSpecifiers", typeof(object[]), typeof(XamDataLegend), new PropertyMetadata(null, (s, e) => ((XamDataLegend)s).OnPropertyChanged("ValueFormatSpecifiers", e.OldValue, e.NewValue)));

        #endregion // ValueFormatSpecifiers

        #region ValueRowMargin

        /// <summary>
        /// Identifies the <see cref="ValueRowMargin"/> dependency property.
        /// </summary>
        /// <seealso cref="ValueRowMargin"/>
        public static readonly DependencyProperty ValueRowMarginProperty =
            DependencyProperty.Register("ValueRowMargin", typeof(Thickness), typeof(XamDataLegend), new PropertyMetadata(new Thickness(5),
                (o, e) => ((XamDataLegend)o).OnPropertyChanged("ValueRowMargin", e.OldValue, e.NewValue)));

        #endregion // ValueRowMargin

        #region ValueRowVisible

        /// <summary>
        /// Identifies the <see cref="ValueRowVisible"/> dependency property.
        /// </summary>
        /// <seealso cref="ValueRowVisible"/>
        public static readonly DependencyProperty ValueRowVisibleProperty =
            DependencyProperty.Register("ValueRowVisible", typeof(bool), typeof(XamDataLegend), new PropertyMetadata(true, (s, e) => ((XamDataLegend)s).OnPropertyChanged("ValueRowVisible", e.OldValue, e.NewValue)));

        #endregion // ValueRowVisible

        #region ValueTextWhenMissingData

        /// <summary>
        /// Identifies the <see cref="ValueTextWhenMissingData"/> dependency property.
        /// </summary>
        /// <seealso cref="ValueTextWhenMissingData"/>
        public static readonly DependencyProperty ValueTextWhenMissingDataProperty =
            DependencyProperty.Register("ValueTextWhenMissingData", typeof(string), typeof(XamDataLegend), new PropertyMetadata("N/A", (s, e) => ((XamDataLegend)s).OnPropertyChanged("ValueTextWhenMissingData", e.OldValue, e.NewValue)));

        #endregion // ValueTextWhenMissingData

        #region ValueTextUseSeriesColors

        /// <summary>
        /// Identifies the <see cref="ValueTextUseSeriesColors"/> dependency property.
        /// </summary>
        /// <seealso cref="ValueTextUseSeriesColors"/>
        public static readonly DependencyProperty ValueTextUseSeriesColorsProperty =
            DependencyProperty.Register("ValueTextUseSeriesColors", typeof(bool), typeof(XamDataLegend), new PropertyMetadata(false, (s, e) => ((XamDataLegend)s).OnPropertyChanged("ValueTextUseSeriesColors", e.OldValue, e.NewValue)));

        #endregion // ValueTextUseSeriesColors

        #region ValueTextMargin

        /// <summary>
        /// Identifies the <see cref="ValueTextMargin"/> dependency property.
        /// </summary>
        /// <seealso cref="ValueTextMargin"/>
        public static readonly DependencyProperty ValueTextMarginProperty =
            DependencyProperty.Register("ValueTextMargin", typeof(Thickness), typeof(XamDataLegend), new PropertyMetadata(new Thickness(2, 0, 2, 0),
                (o, e) => ((XamDataLegend)o).OnPropertyChanged("ValueTextMargin", e.OldValue, e.NewValue)));

        #endregion // ValueTextMargin

        #region ValueTextColor

        /// <summary>
        /// Identifies the <see cref="ValueTextColor"/> dependency property.
        /// </summary>
        /// <seealso cref="ValueTextColor"/>
        public static readonly DependencyProperty ValueTextColorProperty =
            DependencyProperty.Register("ValueTextColor", typeof(Brush), typeof(XamDataLegend), new PropertyMetadata(null, (s, e) => ((XamDataLegend)s).OnPropertyChanged("ValueTextColor", e.OldValue, e.NewValue)));

        #endregion // ValueTextColor

        #region ValueTextFontFamily

        /// <summary>
        /// Identifies the <see cref="ValueTextFontFamily"/> dependency property.
        /// </summary>
        /// <seealso cref="ValueTextFontFamily"/>
        public static readonly DependencyProperty ValueTextFontFamilyProperty =
            DependencyProperty.Register("ValueTextFontFamily", typeof(FontFamily), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontFamily, (s, e) => ((XamDataLegend)s).OnPropertyChanged("ValueTextFontFamily", e.OldValue, e.NewValue)));

        #endregion // ValueTextFontFamily

        #region ValueTextFontSize

        /// <summary>
        /// Identifies the <see cref="ValueTextFontSize"/> dependency property.
        /// </summary>
        /// <seealso cref="ValueTextFontSize"/>
        public static readonly DependencyProperty ValueTextFontSizeProperty =
            DependencyProperty.Register("ValueTextFontSize", typeof(double), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontSize, (s, e) => ((XamDataLegend)s).OnPropertyChanged("ValueTextFontSize", e.OldValue, e.NewValue)));

        #endregion // ValueTextFontSize

        #region ValueTextFontStretch

        /// <summary>
        /// Identifies the <see cref="ValueTextFontStretch"/> dependency property.
        /// </summary>
        /// <seealso cref="ValueTextFontStretch"/>
        public static readonly DependencyProperty ValueTextFontStretchProperty =
            DependencyProperty.Register("ValueTextFontStretch", typeof(FontStretch), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontStretch, (s, e) => ((XamDataLegend)s).OnPropertyChanged("ValueTextFontStretch", e.OldValue, e.NewValue)));

        #endregion // ValueTextFontStretch

        #region ValueTextFontStyle

        /// <summary>
        /// Identifies the <see cref="ValueTextFontStyle"/> dependency property.
        /// </summary>
        /// <seealso cref="ValueTextFontStyle"/>
        public static readonly DependencyProperty ValueTextFontStyleProperty =
            DependencyProperty.Register("ValueTextFontStyle", typeof(FontStyle), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontStyle, (s, e) => ((XamDataLegend)s).OnPropertyChanged("ValueTextFontStyle", e.OldValue, e.NewValue)));

        #endregion // ValueTextFontStyle

        #region ValueTextFontWeight

        /// <summary>
        /// Identifies the <see cref="ValueTextFontWeight"/> dependency property.
        /// </summary>
        /// <seealso cref="ValueTextFontWeight"/>
        public static readonly DependencyProperty ValueTextFontWeightProperty =
            DependencyProperty.Register("ValueTextFontWeight", typeof(FontWeight), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontWeight, (s, e) => ((XamDataLegend)s).OnPropertyChanged("ValueTextFontWeight", e.OldValue, e.NewValue)));

        #endregion // ValueTextFontWeight

        #region HeaderFormatString

        /// <summary>
        /// Identifies the <see cref="HeaderFormatString"/> dependency property.
        /// </summary>
        /// <seealso cref="HeaderFormatString"/>
        public static readonly DependencyProperty HeaderFormatStringProperty =
            DependencyProperty.Register("HeaderFormatString", typeof(string), typeof(XamDataLegend), new PropertyMetadata(null,
                (o, e) =>
                {
                    ((XamDataLegend)o).OnPropertyChanged("HeaderFormatString", e.OldValue, e.NewValue);
                }));

        #endregion // HeaderFormatString

        #region HeaderFormatSpecifiers

        /// <summary>
        /// Identifies the <see cref="HeaderFormatSpecifiers"/> dependency property.
        /// </summary>
        /// <seealso cref="HeaderFormatSpecifiers"/>
        public static readonly DependencyProperty HeaderFormatSpecifiersProperty =
            DependencyProperty.Register("HeaderFormatSpecifiers", typeof(object[]), typeof(XamDataLegend), new PropertyMetadata(null, (s, e) => ((XamDataLegend)s).OnPropertyChanged("HeaderFormatSpecifiers", e.OldValue, e.NewValue)));

        #endregion // HeaderFormatSpecifiers

        #region HeaderFormatCulture

        /// <summary>
        /// Identifies the <see cref="HeaderFormatCulture"/> dependency property.
        /// </summary>
        /// <seealso cref="HeaderFormatCulture"/>
        public static readonly DependencyProperty HeaderFormatCultureProperty =
            DependencyProperty.Register("HeaderFormatCulture", typeof(string), typeof(XamDataLegend), new PropertyMetadata(string.Empty,
                (o, e) =>
                {
                    ((XamDataLegend)o).OnPropertyChanged("HeaderFormatCulture", e.OldValue, e.NewValue);
                }));

        #endregion // HeaderFormatCulture

        #region HeaderFormatDate

        /// <summary>
        /// Identifies the <see cref="HeaderFormatDate"/> dependency property.
        /// </summary>
        /// <seealso cref="HeaderFormatDate"/>
        public static readonly DependencyProperty HeaderFormatDateProperty =
            DependencyProperty.Register("HeaderFormatDate", typeof(DataLegendHeaderDateMode), typeof(XamDataLegend), new PropertyMetadata(DataLegendHeaderDateMode.None,
                (o, e) =>
                {
                    ((XamDataLegend)o).OnPropertyChanged("HeaderFormatDate", e.OldValue, e.NewValue);
                }));

        #endregion // HeaderFormatDate

        #region HeaderFormatTime

        /// <summary>
        /// Identifies the <see cref="HeaderFormatTime"/> dependency property.
        /// </summary>
        /// <seealso cref="HeaderFormatTime"/>
        public static readonly DependencyProperty HeaderFormatTimeProperty =
            DependencyProperty.Register("HeaderFormatTime", typeof(DataLegendHeaderTimeMode), typeof(XamDataLegend), new PropertyMetadata(DataLegendHeaderTimeMode.None,
                (o, e) =>
                {
                    ((XamDataLegend)o).OnPropertyChanged("HeaderFormatTime", e.OldValue, e.NewValue);
                }));

        #endregion // HeaderFormatTime

        #region HeaderText

        /// <summary>
        /// Identifies the <see cref="HeaderText"/> dependency property.
        /// </summary>
        /// <seealso cref="HeaderText"/>
        public static readonly DependencyProperty HeaderTextProperty =
            DependencyProperty.Register("HeaderText", typeof(string), typeof(XamDataLegend), new PropertyMetadata(null,
                (o, e) =>
                {
                    ((XamDataLegend)o).OnPropertyChanged("HeaderText", e.OldValue, e.NewValue);
                }));

        #endregion // HeaderText

        #region HeaderTextColor

        /// <summary>
        /// Identifies the <see cref="HeaderTextColor"/> dependency property.
        /// </summary>
        /// <seealso cref="HeaderTextColor"/>
        public static readonly DependencyProperty HeaderTextColorProperty =
            DependencyProperty.Register("HeaderTextColor", typeof(Brush), typeof(XamDataLegend), new PropertyMetadata(null, (s, e) => ((XamDataLegend)s).OnPropertyChanged("HeaderTextColor", e.OldValue, e.NewValue)));

        #endregion // HeaderTextColor

        #region HeaderTextMargin

        /// <summary>
        /// Identifies the <see cref="HeaderTextMargin"/> dependency property.
        /// </summary>
        /// <seealso cref="HeaderTextMargin"/>
        public static readonly DependencyProperty HeaderTextMarginProperty =
            DependencyProperty.Register("HeaderTextMargin", typeof(Thickness), typeof(XamDataLegend), new PropertyMetadata(new Thickness(2, 0, 0, 0),
                (o, e) => ((XamDataLegend)o).OnPropertyChanged("HeaderTextMargin", e.OldValue, e.NewValue)));

        #endregion // HeaderTextMargin

        #region HeaderRowMargin

        /// <summary>
        /// Identifies the <see cref="HeaderRowMargin"/> dependency property.
        /// </summary>
        /// <seealso cref="HeaderRowMargin"/>
        public static readonly DependencyProperty HeaderRowMarginProperty =
            DependencyProperty.Register("HeaderRowMargin", typeof(Thickness), typeof(XamDataLegend), new PropertyMetadata(new Thickness(5),
                (o, e) => ((XamDataLegend)o).OnPropertyChanged("HeaderRowMargin", e.OldValue, e.NewValue)));

        #endregion // HeaderRowMargin

        #region HeaderRowVisible

        /// <summary>
        /// Identifies the <see cref="HeaderRowVisible"/> dependency property.
        /// </summary>
        /// <seealso cref="HeaderRowVisible"/>
        public static readonly DependencyProperty HeaderRowVisibleProperty =
            DependencyProperty.Register("HeaderRowVisible", typeof(bool), typeof(XamDataLegend), new PropertyMetadata(true, (s, e) => ((XamDataLegend)s).OnPropertyChanged("HeaderRowVisible", e.OldValue, e.NewValue)));

        #endregion // HeaderRowVisible

        #region HeaderTextFontFamily

        /// <summary>
        /// Identifies the <see cref="HeaderTextFontFamily"/> dependency property.
        /// </summary>
        /// <seealso cref="HeaderTextFontFamily"/>
        public static readonly DependencyProperty HeaderTextFontFamilyProperty =
            DependencyProperty.Register("HeaderTextFontFamily", typeof(FontFamily), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontFamily, (s, e) => ((XamDataLegend)s).OnPropertyChanged("HeaderTextFontFamily", e.OldValue, e.NewValue)));

        #endregion // HeaderTextFontFamily

        #region HeaderTextFontSize

        /// <summary>
        /// Identifies the <see cref="HeaderTextFontSize"/> dependency property.
        /// </summary>
        /// <seealso cref="HeaderTextFontSize"/>
        public static readonly DependencyProperty HeaderTextFontSizeProperty =
            DependencyProperty.Register("HeaderTextFontSize", typeof(double), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontSize, (s, e) => ((XamDataLegend)s).OnPropertyChanged("HeaderTextFontSize", e.OldValue, e.NewValue)));

        #endregion // HeaderTextFontSize

        #region HeaderTextFontStretch

        /// <summary>
        /// Identifies the <see cref="HeaderTextFontStretch"/> dependency property.
        /// </summary>
        /// <seealso cref="HeaderTextFontStretch"/>
        public static readonly DependencyProperty HeaderTextFontStretchProperty =
            DependencyProperty.Register("HeaderTextFontStretch", typeof(FontStretch), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontStretch, (s, e) => ((XamDataLegend)s).OnPropertyChanged("HeaderTextFontStretch", e.OldValue, e.NewValue)));

        #endregion // HeaderTextFontStretch

        #region HeaderTextFontStyle

        /// <summary>
        /// Identifies the <see cref="HeaderTextFontStyle"/> dependency property.
        /// </summary>
        /// <seealso cref="HeaderTextFontStyle"/>
        public static readonly DependencyProperty HeaderTextFontStyleProperty =
            DependencyProperty.Register("HeaderTextFontStyle", typeof(FontStyle), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontStyle, (s, e) => ((XamDataLegend)s).OnPropertyChanged("HeaderTextFontStyle", e.OldValue, e.NewValue)));

        #endregion // HeaderTextFontStyle

        #region HeaderTextFontWeight

        /// <summary>
        /// Identifies the <see cref="HeaderTextFontWeight"/> dependency property.
        /// </summary>
        /// <seealso cref="HeaderTextFontWeight"/>
        public static readonly DependencyProperty HeaderTextFontWeightProperty =
            DependencyProperty.Register("HeaderTextFontWeight", typeof(FontWeight), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendHeaderFontWeight, (s, e) => ((XamDataLegend)s).OnPropertyChanged("HeaderTextFontWeight", e.OldValue, e.NewValue)));

        #endregion // HeaderTextFontWeight

        #region SummaryTitleTextColor

        /// <summary>
        /// Identifies the <see cref="SummaryTitleTextColor"/> dependency property.
        /// </summary>
        /// <seealso cref="SummaryTitleTextColor"/>
        public static readonly DependencyProperty SummaryTitleTextColorProperty =
            DependencyProperty.Register("SummaryTitleTextColor", typeof(Brush), typeof(XamDataLegend), new PropertyMetadata(null, (s, e) => ((XamDataLegend)s).OnPropertyChanged("SummaryTitleTextColor", e.OldValue, e.NewValue)));

        #endregion // SummaryTitleTextColor

        #region SummaryTitleTextFontFamily

        /// <summary>
        /// Identifies the <see cref="SummaryTitleTextFontFamily"/> dependency property.
        /// </summary>
        /// <seealso cref="SummaryTitleTextFontFamily"/>
        public static readonly DependencyProperty SummaryTitleTextFontFamilyProperty =
            DependencyProperty.Register("SummaryTitleTextFontFamily", typeof(FontFamily), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontFamily, (s, e) => ((XamDataLegend)s).OnPropertyChanged("SummaryTitleTextFontFamily", e.OldValue, e.NewValue)));

        #endregion // SummaryTitleTextFontFamily

        #region SummaryTitleTextFontSize

        /// <summary>
        /// Identifies the <see cref="SummaryTitleTextFontSize"/> dependency property.
        /// </summary>
        /// <seealso cref="SummaryTitleTextFontSize"/>
        public static readonly DependencyProperty SummaryTitleTextFontSizeProperty =
            DependencyProperty.Register("SummaryTitleTextFontSize", typeof(double), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontSize, (s, e) => ((XamDataLegend)s).OnPropertyChanged("SummaryTitleTextFontSize", e.OldValue, e.NewValue)));

        #endregion // SummaryTitleTextFontSize

        #region SummaryTitleTextFontStretch

        /// <summary>
        /// Identifies the <see cref="SummaryTitleTextFontStretch"/> dependency property.
        /// </summary>
        /// <seealso cref="SummaryTitleTextFontStretch"/>
        public static readonly DependencyProperty SummaryTitleTextFontStretchProperty =
            DependencyProperty.Register("SummaryTitleTextFontStretch", typeof(FontStretch), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontStretch, (s, e) => ((XamDataLegend)s).OnPropertyChanged("SummaryTitleTextFontStretch", e.OldValue, e.NewValue)));

        #endregion // SummaryTitleTextFontStretch

        #region SummaryTitleTextFontStyle

        /// <summary>
        /// Identifies the <see cref="SummaryTitleTextFontStyle"/> dependency property.
        /// </summary>
        /// <seealso cref="SummaryTitleTextFontStyle"/>
        public static readonly DependencyProperty SummaryTitleTextFontStyleProperty =
            DependencyProperty.Register("SummaryTitleTextFontStyle", typeof(FontStyle), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontStyle, (s, e) => ((XamDataLegend)s).OnPropertyChanged("SummaryTitleTextFontStyle", e.OldValue, e.NewValue)));

        #endregion // SummaryTitleTextFontStyle

        #region SummaryTitleTextFontWeight

        /// <summary>
        /// Identifies the <see cref="SummaryTitleTextFontWeight"/> dependency property.
        /// </summary>
        /// <seealso cref="SummaryTitleTextFontWeight"/>
        public static readonly DependencyProperty SummaryTitleTextFontWeightProperty =
            DependencyProperty.Register("SummaryTitleTextFontWeight", typeof(FontWeight), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontWeight, (s, e) => ((XamDataLegend)s).OnPropertyChanged("SummaryTitleTextFontWeight", e.OldValue, e.NewValue)));

        #endregion // SummaryTitleTextFontWeight

        #region SummaryType

        /// <summary>
        /// Identifies the <see cref="SummaryType"/> dependency property.
        /// </summary>
        /// <seealso cref="SummaryType"/>
        public static readonly DependencyProperty SummaryTypeProperty =
            DependencyProperty.Register("SummaryType", typeof(DataLegendSummaryType), typeof(XamDataLegend), new PropertyMetadata(DataLegendSummaryType.Auto,
                (o, e) =>
                {
                    ((XamDataLegend)o).OnPropertyChanged("SummaryType", e.OldValue, e.NewValue);
                }));

        #endregion // SummaryType

        #region SummaryTitleText

        /// <summary>
        /// Identifies the <see cref="SummaryTitleText"/> dependency property.
        /// </summary>
        /// <seealso cref="SummaryTitleText"/>
        public static readonly DependencyProperty SummaryTitleTextProperty =
            DependencyProperty.Register("SummaryTitleText", typeof(string), typeof(XamDataLegend), new PropertyMetadata(null,
                (o, e) =>
                {
                    ((XamDataLegend)o).OnPropertyChanged("SummaryTitleText", e.OldValue, e.NewValue);
                }));

        #endregion // SummaryTitleText

        #region SummaryTitleTextMargin

        /// <summary>
        /// Identifies the <see cref="SummaryTitleTextMargin"/> dependency property.
        /// </summary>
        /// <seealso cref="SummaryTitleTextMargin"/>
        public static readonly DependencyProperty SummaryTitleTextMarginProperty =
            DependencyProperty.Register("SummaryTitleTextMargin", typeof(Thickness), typeof(XamDataLegend), new PropertyMetadata(new Thickness(2, 0, 4, 0),
                (o, e) => ((XamDataLegend)o).OnPropertyChanged("SummaryTitleTextMargin", e.OldValue, e.NewValue)));

        #endregion // SummaryTitleTextMargin

        #region SummaryRowMargin

        /// <summary>
        /// Identifies the <see cref="SummaryRowMargin"/> dependency property.
        /// </summary>
        /// <seealso cref="SummaryRowMargin"/>
        public static readonly DependencyProperty SummaryRowMarginProperty =
            DependencyProperty.Register("SummaryRowMargin", typeof(Thickness), typeof(XamDataLegend), new PropertyMetadata(new Thickness(5),
                (o, e) => ((XamDataLegend)o).OnPropertyChanged("SummaryRowMargin", e.OldValue, e.NewValue)));

        #endregion // SummaryRowMargin

        #region SummaryValueTextColor

        /// <summary>
        /// Identifies the <see cref="SummaryValueTextColor"/> dependency property.
        /// </summary>
        /// <seealso cref="SummaryValueTextColor"/>
        public static readonly DependencyProperty SummaryValueTextColorProperty =
            DependencyProperty.Register("SummaryValueTextColor", typeof(Brush), typeof(XamDataLegend), new PropertyMetadata(null, (s, e) => ((XamDataLegend)s).OnPropertyChanged("SummaryValueTextColor", e.OldValue, e.NewValue)));

        #endregion // SummaryValueTextColor

        #region SummaryValueTextFontFamily

        /// <summary>
        /// Identifies the <see cref="SummaryValueTextFontFamily"/> dependency property.
        /// </summary>
        /// <seealso cref="SummaryValueTextFontFamily"/>
        public static readonly DependencyProperty SummaryValueTextFontFamilyProperty =
            DependencyProperty.Register("SummaryValueTextFontFamily", typeof(FontFamily), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontFamily, (s, e) => ((XamDataLegend)s).OnPropertyChanged("SummaryValueTextFontFamily", e.OldValue, e.NewValue)));

        #endregion // SummaryValueTextFontFamily

        #region SummaryValueTextFontSize

        /// <summary>
        /// Identifies the <see cref="SummaryValueTextFontSize"/> dependency property.
        /// </summary>
        /// <seealso cref="SummaryValueTextFontSize"/>
        public static readonly DependencyProperty SummaryValueTextFontSizeProperty =
            DependencyProperty.Register("SummaryValueTextFontSize", typeof(double), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontSize, (s, e) => ((XamDataLegend)s).OnPropertyChanged("SummaryValueTextFontSize", e.OldValue, e.NewValue)));

        #endregion // SummaryValueTextFontSize

        #region SummaryValueTextFontStretch

        /// <summary>
        /// Identifies the <see cref="SummaryValueTextFontStretch"/> dependency property.
        /// </summary>
        /// <seealso cref="SummaryValueTextFontStretch"/>
        public static readonly DependencyProperty SummaryValueTextFontStretchProperty =
            DependencyProperty.Register("SummaryValueTextFontStretch", typeof(FontStretch), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontStretch, (s, e) => ((XamDataLegend)s).OnPropertyChanged("SummaryValueTextFontStretch", e.OldValue, e.NewValue)));

        #endregion // SummaryValueTextFontStretch

        #region SummaryValueTextFontStyle

        /// <summary>
        /// Identifies the <see cref="SummaryValueTextFontStyle"/> dependency property.
        /// </summary>
        /// <seealso cref="SummaryValueTextFontStyle"/>
        public static readonly DependencyProperty SummaryValueTextFontStyleProperty =
            DependencyProperty.Register("SummaryValueTextFontStyle", typeof(FontStyle), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontStyle, (s, e) => ((XamDataLegend)s).OnPropertyChanged("SummaryValueTextFontStyle", e.OldValue, e.NewValue)));

        #endregion // SummaryValueTextFontStyle

        #region SummaryValueTextFontWeight

        /// <summary>
        /// Identifies the <see cref="SummaryValueTextFontWeight"/> dependency property.
        /// </summary>
        /// <seealso cref="SummaryValueTextFontWeight"/>
        public static readonly DependencyProperty SummaryValueTextFontWeightProperty =
            DependencyProperty.Register("SummaryValueTextFontWeight", typeof(FontWeight), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontWeight, (s, e) => ((XamDataLegend)s).OnPropertyChanged("SummaryValueTextFontWeight", e.OldValue, e.NewValue)));

        #endregion // SummaryValueTextFontWeight

        #region SummaryLabelText

        /// <summary>
        /// Identifies the <see cref="SummaryLabelText"/> dependency property.
        /// </summary>
        /// <seealso cref="SummaryLabelText"/>
        public static readonly DependencyProperty SummaryLabelTextProperty =
            DependencyProperty.Register("SummaryLabelText", typeof(string), typeof(XamDataLegend), new PropertyMetadata(null,
                (o, e) =>
                {
                    ((XamDataLegend)o).OnPropertyChanged("SummaryLabelText", e.OldValue, e.NewValue);
                }));

        #endregion // SummaryLabelText

        #region SummaryLabelTextColor

        /// <summary>
        /// Identifies the <see cref="SummaryLabelTextColor"/> dependency property.
        /// </summary>
        /// <seealso cref="SummaryLabelTextColor"/>
        public static readonly DependencyProperty SummaryLabelTextColorProperty =
            DependencyProperty.Register("SummaryLabelTextColor", typeof(Brush), typeof(XamDataLegend), new PropertyMetadata(null, (s, e) => ((XamDataLegend)s).OnPropertyChanged("SummaryLabelTextColor", e.OldValue, e.NewValue)));

        #endregion // SummaryLabelTextColor

        #region SummaryLabelTextFontFamily

        /// <summary>
        /// Identifies the <see cref="SummaryLabelTextFontFamily"/> dependency property.
        /// </summary>
        /// <seealso cref="SummaryLabelTextFontFamily"/>
        public static readonly DependencyProperty SummaryLabelTextFontFamilyProperty =
            DependencyProperty.Register("SummaryLabelTextFontFamily", typeof(FontFamily), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontFamily, (s, e) => ((XamDataLegend)s).OnPropertyChanged("SummaryLabelTextFontFamily", e.OldValue, e.NewValue)));

        #endregion // SummaryLabelTextFontFamily

        #region SummaryLabelTextFontSize

        /// <summary>
        /// Identifies the <see cref="SummaryLabelTextFontSize"/> dependency property.
        /// </summary>
        /// <seealso cref="SummaryLabelTextFontSize"/>
        public static readonly DependencyProperty SummaryLabelTextFontSizeProperty =
            DependencyProperty.Register("SummaryLabelTextFontSize", typeof(double), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontSize, (s, e) => ((XamDataLegend)s).OnPropertyChanged("SummaryLabelTextFontSize", e.OldValue, e.NewValue)));

        #endregion // SummaryLabelTextFontSize

        #region SummaryLabelTextFontStretch

        /// <summary>
        /// Identifies the <see cref="SummaryLabelTextFontStretch"/> dependency property.
        /// </summary>
        /// <seealso cref="SummaryLabelTextFontStretch"/>
        public static readonly DependencyProperty SummaryLabelTextFontStretchProperty =
            DependencyProperty.Register("SummaryLabelTextFontStretch", typeof(FontStretch), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontStretch, (s, e) => ((XamDataLegend)s).OnPropertyChanged("SummaryLabelTextFontStretch", e.OldValue, e.NewValue)));

        #endregion // SummaryLabelTextFontStretch

        #region SummaryLabelTextFontStyle

        /// <summary>
        /// Identifies the <see cref="SummaryLabelTextFontStyle"/> dependency property.
        /// </summary>
        /// <seealso cref="SummaryLabelTextFontStyle"/>
        public static readonly DependencyProperty SummaryLabelTextFontStyleProperty =
            DependencyProperty.Register("SummaryLabelTextFontStyle", typeof(FontStyle), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontStyle, (s, e) => ((XamDataLegend)s).OnPropertyChanged("SummaryLabelTextFontStyle", e.OldValue, e.NewValue)));

        #endregion // SummaryLabelTextFontStyle

        #region SummaryLabelTextFontWeight

        /// <summary>
        /// Identifies the <see cref="SummaryLabelTextFontWeight"/> dependency property.
        /// </summary>
        /// <seealso cref="SummaryLabelTextFontWeight"/>
        public static readonly DependencyProperty SummaryLabelTextFontWeightProperty =
            DependencyProperty.Register("SummaryLabelTextFontWeight", typeof(FontWeight), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontWeight, (s, e) => ((XamDataLegend)s).OnPropertyChanged("SummaryLabelTextFontWeight", e.OldValue, e.NewValue)));

        #endregion // SummaryLabelTextFontWeight

        #region SummaryUnitsText

        /// <summary>
        /// Identifies the <see cref="SummaryUnitsText"/> dependency property.
        /// </summary>
        /// <seealso cref="SummaryUnitsText"/>
        public static readonly DependencyProperty SummaryUnitsTextProperty =
            DependencyProperty.Register("SummaryUnitsText", typeof(string), typeof(XamDataLegend), new PropertyMetadata(null,
                (o, e) =>
                {
                    ((XamDataLegend)o).OnPropertyChanged("SummaryUnitsText", e.OldValue, e.NewValue);
                }));

        #endregion // SummaryUnitsText

        #region SummaryUnitsTextColor

        /// <summary>
        /// Identifies the <see cref="SummaryUnitsTextColor"/> dependency property.
        /// </summary>
        /// <seealso cref="SummaryUnitsTextColor"/>
        public static readonly DependencyProperty SummaryUnitsTextColorProperty =
            DependencyProperty.Register("SummaryUnitsTextColor", typeof(Brush), typeof(XamDataLegend), new PropertyMetadata(null, (s, e) => ((XamDataLegend)s).OnPropertyChanged("SummaryUnitsTextColor", e.OldValue, e.NewValue)));

        #endregion // SummaryUnitsTextColor

        #region SummaryUnitsTextFontFamily

        /// <summary>
        /// Identifies the <see cref="SummaryUnitsTextFontFamily"/> dependency property.
        /// </summary>
        /// <seealso cref="SummaryUnitsTextFontFamily"/>
        public static readonly DependencyProperty SummaryUnitsTextFontFamilyProperty =
            DependencyProperty.Register("SummaryUnitsTextFontFamily", typeof(FontFamily), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontFamily, (s, e) => ((XamDataLegend)s).OnPropertyChanged("SummaryUnitsTextFontFamily", e.OldValue, e.NewValue)));

        #endregion // SummaryUnitsTextFontFamily

        #region SummaryUnitsTextFontSize

        /// <summary>
        /// Identifies the <see cref="SummaryUnitsTextFontSize"/> dependency property.
        /// </summary>
        /// <seealso cref="SummaryUnitsTextFontSize"/>
        public static readonly DependencyProperty SummaryUnitsTextFontSizeProperty =
            DependencyProperty.Register("SummaryUnitsTextFontSize", typeof(double), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontSize, (s, e) => ((XamDataLegend)s).OnPropertyChanged("SummaryUnitsTextFontSize", e.OldValue, e.NewValue)));

        #endregion // SummaryUnitsTextFontSize

        #region SummaryUnitsTextFontStretch

        /// <summary>
        /// Identifies the <see cref="SummaryUnitsTextFontStretch"/> dependency property.
        /// </summary>
        /// <seealso cref="SummaryUnitsTextFontStretch"/>
        public static readonly DependencyProperty SummaryUnitsTextFontStretchProperty =
            DependencyProperty.Register("SummaryUnitsTextFontStretch", typeof(FontStretch), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontStretch, (s, e) => ((XamDataLegend)s).OnPropertyChanged("SummaryUnitsTextFontStretch", e.OldValue, e.NewValue)));

        #endregion // SummaryUnitsTextFontStretch

        #region SummaryUnitsTextFontStyle

        /// <summary>
        /// Identifies the <see cref="SummaryUnitsTextFontStyle"/> dependency property.
        /// </summary>
        /// <seealso cref="SummaryUnitsTextFontStyle"/>
        public static readonly DependencyProperty SummaryUnitsTextFontStyleProperty =
            DependencyProperty.Register("SummaryUnitsTextFontStyle", typeof(FontStyle), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontStyle, (s, e) => ((XamDataLegend)s).OnPropertyChanged("SummaryUnitsTextFontStyle", e.OldValue, e.NewValue)));

        #endregion // SummaryUnitsTextFontStyle

        #region SummaryUnitsTextFontWeight

        /// <summary>
        /// Identifies the <see cref="SummaryUnitsTextFontWeight"/> dependency property.
        /// </summary>
        /// <seealso cref="SummaryUnitsTextFontWeight"/>
        public static readonly DependencyProperty SummaryUnitsTextFontWeightProperty =
            DependencyProperty.Register("SummaryUnitsTextFontWeight", typeof(FontWeight), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontWeight, (s, e) => ((XamDataLegend)s).OnPropertyChanged("SummaryUnitsTextFontWeight", e.OldValue, e.NewValue)));

        #endregion // SummaryUnitsTextFontWeight

        #region BadgeMargin

        /// <summary>
        /// Identifies the <see cref="BadgeMargin"/> dependency property.
        /// </summary>
        /// <seealso cref="BadgeMargin"/>
        public static readonly DependencyProperty BadgeMarginProperty =
            DependencyProperty.Register("BadgeMargin", typeof(Thickness), typeof(XamDataLegend), new PropertyMetadata(new Thickness(0, 0, 0, 0),
                (o, e) => ((XamDataLegend)o).OnPropertyChanged("BadgeMargin", e.OldValue, e.NewValue)));

        #endregion // BadgeMargin

        #region BadgeShape

        /// <summary>
        /// Identifies the <see cref="BadgeShape"/> dependency property.
        /// </summary>
        /// <seealso cref="BadgeShape"/>
        public static readonly DependencyProperty BadgeShapeProperty =
            DependencyProperty.Register("BadgeShape", typeof(LegendItemBadgeShape), typeof(XamDataLegend), new PropertyMetadata(LegendItemBadgeShape.Default,
                (o, e) => ((XamDataLegend)o).OnPropertyChanged("BadgeShape", e.OldValue, e.NewValue)));

        #endregion // BadgeShape

        #region TargetCursorPositionX

        /// <summary>
        /// Identifies the <see cref="TargetCursorPositionX"/> dependency property.
        /// </summary>
        /// <seealso cref="TargetCursorPositionX"/>
        public static readonly DependencyProperty TargetCursorPositionXProperty =
            DependencyProperty.Register("TargetCursorPositionX", typeof(double), typeof(XamDataLegend), new PropertyMetadata(double.NaN,
                (o, e) => ((XamDataLegend)o).OnPropertyChanged("TargetCursorPositionX", e.OldValue, e.NewValue)));

        #endregion // TargetCursorPositionX

        #region TargetCursorPositionY

        /// <summary>
        /// Identifies the <see cref="TargetCursorPositionY"/> dependency property.
        /// </summary>
        /// <seealso cref="TargetCursorPositionY"/>
        public static readonly DependencyProperty TargetCursorPositionYProperty =
            DependencyProperty.Register("TargetCursorPositionY", typeof(double), typeof(XamDataLegend), new PropertyMetadata(double.NaN,
                (o, e) => ((XamDataLegend)o).OnPropertyChanged("TargetCursorPositionY", e.OldValue, e.NewValue)));

        #endregion // TargetCursorPositionY

        #region Target

        /// <summary>
        /// Identifies the <see cref="Target"/> dependency property.
        /// </summary>
        /// <seealso cref="Target"/>
        public static readonly DependencyProperty TargetProperty =
            DependencyProperty.Register("Target", typeof(object), typeof(XamDataLegend), new PropertyMetadata(null,
                (o, e) => ((XamDataLegend)o).OnPropertyChanged("Target", e.OldValue, e.NewValue)));

        #endregion // Target

        #region UnitsDisplayMode

        /// <summary>
        /// Identifies the <see cref="UnitsDisplayMode"/> dependency property.
        /// </summary>
        /// <seealso cref="UnitsDisplayMode"/>
        public static readonly DependencyProperty UnitsDisplayModeProperty =
            DependencyProperty.Register("UnitsDisplayMode", typeof(DataLegendUnitsMode), typeof(XamDataLegend), new PropertyMetadata(DataLegendUnitsMode.Default,
                (o, e) => ((XamDataLegend)o).OnPropertyChanged("UnitsDisplayMode", e.OldValue, e.NewValue)));

        #endregion // UnitsDisplayMode

        #region UnitsText

        /// <summary>
        /// Identifies the <see cref="UnitsText"/> dependency property.
        /// </summary>
        /// <seealso cref="UnitsText"/>
        public static readonly DependencyProperty UnitsTextProperty =
            DependencyProperty.Register("UnitsText", typeof(string), typeof(XamDataLegend), new PropertyMetadata(null,
                (o, e) => ((XamDataLegend)o).OnPropertyChanged("UnitsText", e.OldValue, e.NewValue)));

        #endregion // UnitsText

        #region UnitsTextColor

        /// <summary>
        /// Identifies the <see cref="UnitsTextColor"/> dependency property.
        /// </summary>
        /// <seealso cref="UnitsTextColor"/>
        public static readonly DependencyProperty UnitsTextColorProperty =
            DependencyProperty.Register("UnitsTextColor", typeof(Brush), typeof(XamDataLegend), new PropertyMetadata(null, (s, e) => ((XamDataLegend)s).OnPropertyChanged("UnitsTextColor", e.OldValue, e.NewValue)));

        #endregion // UnitsTextColor

        #region UnitsTextMargin

        /// <summary>
        /// Identifies the <see cref="UnitsTextMargin"/> dependency property.
        /// </summary>
        /// <seealso cref="UnitsTextMargin"/>
        public static readonly DependencyProperty UnitsTextMarginProperty =
            DependencyProperty.Register("UnitsTextMargin", typeof(Thickness), typeof(XamDataLegend), new PropertyMetadata(new Thickness(0, 0, 0, 0),
                (o, e) => ((XamDataLegend)o).OnPropertyChanged("UnitsTextMargin", e.OldValue, e.NewValue)));

        #endregion // UnitsTextMargin

        #region UnitsTextFontFamily

        /// <summary>
        /// Identifies the <see cref="UnitsTextFontFamily"/> dependency property.
        /// </summary>
        /// <seealso cref="UnitsTextFontFamily"/>
        public static readonly DependencyProperty UnitsTextFontFamilyProperty =
            DependencyProperty.Register("UnitsTextFontFamily", typeof(FontFamily), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontFamily, (s, e) => ((XamDataLegend)s).OnPropertyChanged("UnitsTextFontFamily", e.OldValue, e.NewValue)));

        #endregion // UnitsTextFontFamily

        #region UnitsTextFontSize

        /// <summary>
        /// Identifies the <see cref="UnitsTextFontSize"/> dependency property.
        /// </summary>
        /// <seealso cref="UnitsTextFontSize"/>
        public static readonly DependencyProperty UnitsTextFontSizeProperty =
            DependencyProperty.Register("UnitsTextFontSize", typeof(double), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontSize, (s, e) => ((XamDataLegend)s).OnPropertyChanged("UnitsTextFontSize", e.OldValue, e.NewValue)));

        #endregion // UnitsTextFontSize

        #region UnitsTextFontStretch

        /// <summary>
        /// Identifies the <see cref="UnitsTextFontStretch"/> dependency property.
        /// </summary>
        /// <seealso cref="UnitsTextFontStretch"/>
        public static readonly DependencyProperty UnitsTextFontStretchProperty =
            DependencyProperty.Register("UnitsTextFontStretch", typeof(FontStretch), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontStretch, (s, e) => ((XamDataLegend)s).OnPropertyChanged("UnitsTextFontStretch", e.OldValue, e.NewValue)));

        #endregion // UnitsTextFontStretch

        #region UnitsTextFontStyle

        /// <summary>
        /// Identifies the <see cref="UnitsTextFontStyle"/> dependency property.
        /// </summary>
        /// <seealso cref="UnitsTextFontStyle"/>
        public static readonly DependencyProperty UnitsTextFontStyleProperty =
            DependencyProperty.Register("UnitsTextFontStyle", typeof(FontStyle), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontStyle, (s, e) => ((XamDataLegend)s).OnPropertyChanged("UnitsTextFontStyle", e.OldValue, e.NewValue)));

        #endregion // UnitsTextFontStyle

        #region UnitsTextFontWeight

        /// <summary>
        /// Identifies the <see cref="UnitsTextFontWeight"/> dependency property.
        /// </summary>
        /// <seealso cref="UnitsTextFontWeight"/>
        public static readonly DependencyProperty UnitsTextFontWeightProperty =
            DependencyProperty.Register("UnitsTextFontWeight", typeof(FontWeight), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontWeight, (s, e) => ((XamDataLegend)s).OnPropertyChanged("UnitsTextFontWeight", e.OldValue, e.NewValue)));

        #endregion // UnitsTextFontWeight

        #region TitleTextMargin

        /// <summary>
        /// Identifies the <see cref="TitleTextMargin"/> dependency property.
        /// </summary>
        /// <seealso cref="TitleTextMargin"/>
        public static readonly DependencyProperty TitleTextMarginProperty =
            DependencyProperty.Register("TitleTextMargin", typeof(Thickness), typeof(XamDataLegend), new PropertyMetadata(new Thickness(0, 0, 4, 0),
                (o, e) => ((XamDataLegend)o).OnPropertyChanged("TitleTextMargin", e.OldValue, e.NewValue)));

        #endregion // TitleTextMargin

        #region TitleTextColor

        /// <summary>
        /// Identifies the <see cref="TitleTextColor"/> dependency property.
        /// </summary>
        /// <seealso cref="TitleTextColor"/>
        public static readonly DependencyProperty TitleTextColorProperty =
            DependencyProperty.Register("TitleTextColor", typeof(Brush), typeof(XamDataLegend), new PropertyMetadata(null, (s, e) => ((XamDataLegend)s).OnPropertyChanged("TitleTextColor", e.OldValue, e.NewValue)));

        #endregion // TitleTextColor

        #region TitleTextFontFamily

        /// <summary>
        /// Identifies the <see cref="TitleTextFontFamily"/> dependency property.
        /// </summary>
        /// <seealso cref="TitleTextFontFamily"/>
        public static readonly DependencyProperty TitleTextFontFamilyProperty =
            DependencyProperty.Register("TitleTextFontFamily", typeof(FontFamily), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontFamily, (s, e) => ((XamDataLegend)s).OnPropertyChanged("TitleTextFontFamily", e.OldValue, e.NewValue)));

        #endregion // TitleTextFontFamily

        #region TitleTextFontSize

        /// <summary>
        /// Identifies the <see cref="TitleTextFontSize"/> dependency property.
        /// </summary>
        /// <seealso cref="TitleTextFontSize"/>
        public static readonly DependencyProperty TitleTextFontSizeProperty =
            DependencyProperty.Register("TitleTextFontSize", typeof(double), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontSize, (s, e) => ((XamDataLegend)s).OnPropertyChanged("TitleTextFontSize", e.OldValue, e.NewValue)));

        #endregion // TitleTextFontSize

        #region TitleTextFontStretch

        /// <summary>
        /// Identifies the <see cref="TitleTextFontStretch"/> dependency property.
        /// </summary>
        /// <seealso cref="TitleTextFontStretch"/>
        public static readonly DependencyProperty TitleTextFontStretchProperty =
            DependencyProperty.Register("TitleTextFontStretch", typeof(FontStretch), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontStretch, (s, e) => ((XamDataLegend)s).OnPropertyChanged("TitleTextFontStretch", e.OldValue, e.NewValue)));

        #endregion // TitleTextFontStretch

        #region TitleTextFontStyle

        /// <summary>
        /// Identifies the <see cref="TitleTextFontStyle"/> dependency property.
        /// </summary>
        /// <seealso cref="TitleTextFontStyle"/>
        public static readonly DependencyProperty TitleTextFontStyleProperty =
            DependencyProperty.Register("TitleTextFontStyle", typeof(FontStyle), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontStyle, (s, e) => ((XamDataLegend)s).OnPropertyChanged("TitleTextFontStyle", e.OldValue, e.NewValue)));

        #endregion // TitleTextFontStyle

        #region TitleTextFontWeight

        /// <summary>
        /// Identifies the <see cref="TitleTextFontWeight"/> dependency property.
        /// </summary>
        /// <seealso cref="TitleTextFontWeight"/>
        public static readonly DependencyProperty TitleTextFontWeightProperty =
            DependencyProperty.Register("TitleTextFontWeight", typeof(FontWeight), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontWeight, (s, e) => ((XamDataLegend)s).OnPropertyChanged("TitleTextFontWeight", e.OldValue, e.NewValue)));

        #endregion // TitleTextFontWeight

        #region LabelDisplayMode

        /// <summary>
        /// Identifies the <see cref="LabelDisplayMode"/> dependency property.
        /// </summary>
        /// <seealso cref="LabelDisplayMode"/>
        public static readonly DependencyProperty LabelDisplayModeProperty =
            DependencyProperty.Register("LabelDisplayMode", typeof(DataLegendLabelMode), typeof(XamDataLegend), new PropertyMetadata(DataLegendLabelMode.Auto,
                (o, e) => ((XamDataLegend)o).OnPropertyChanged("LabelDisplayMode", e.OldValue, e.NewValue)));

        #endregion // LabelDisplayMode

        #region LabelTextColor

        /// <summary>
        /// Identifies the <see cref="LabelTextColor"/> dependency property.
        /// </summary>
        /// <seealso cref="LabelTextColor"/>
        public static readonly DependencyProperty LabelTextColorProperty =
            DependencyProperty.Register("LabelTextColor", typeof(Brush), typeof(XamDataLegend), new PropertyMetadata(null, (s, e) => ((XamDataLegend)s).OnPropertyChanged("LabelTextColor", e.OldValue, e.NewValue)));

        #endregion // LabelTextColor

        #region LabelTextMargin

        /// <summary>
        /// Identifies the <see cref="LabelTextMargin"/> dependency property.
        /// </summary>
        /// <seealso cref="LabelTextMargin"/>
        public static readonly DependencyProperty LabelTextMarginProperty =
            DependencyProperty.Register("LabelTextMargin", typeof(Thickness), typeof(XamDataLegend), new PropertyMetadata(new Thickness(12, 0, 0, 0),
                (o, e) => ((XamDataLegend)o).OnPropertyChanged("LabelTextMargin", e.OldValue, e.NewValue)));

        #endregion // LabelTextMargin

        #region LabelTextFontFamily

        /// <summary>
        /// Identifies the <see cref="LabelTextFontFamily"/> dependency property.
        /// </summary>
        /// <seealso cref="LabelTextFontFamily"/>
        public static readonly DependencyProperty LabelTextFontFamilyProperty =
            DependencyProperty.Register("LabelTextFontFamily", typeof(FontFamily), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontFamily, (s, e) => ((XamDataLegend)s).OnPropertyChanged("LabelTextFontFamily", e.OldValue, e.NewValue)));

        #endregion // LabelTextFontFamily

        #region LabelTextFontSize

        /// <summary>
        /// Identifies the <see cref="LabelTextFontSize"/> dependency property.
        /// </summary>
        /// <seealso cref="LabelTextFontSize"/>
        public static readonly DependencyProperty LabelTextFontSizeProperty =
            DependencyProperty.Register("LabelTextFontSize", typeof(double), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontSize, (s, e) => ((XamDataLegend)s).OnPropertyChanged("LabelTextFontSize", e.OldValue, e.NewValue)));

        #endregion // LabelTextFontSize

        #region LabelTextFontStretch

        /// <summary>
        /// Identifies the <see cref="LabelTextFontStretch"/> dependency property.
        /// </summary>
        /// <seealso cref="LabelTextFontStretch"/>
        public static readonly DependencyProperty LabelTextFontStretchProperty =
            DependencyProperty.Register("LabelTextFontStretch", typeof(FontStretch), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontStretch, (s, e) => ((XamDataLegend)s).OnPropertyChanged("LabelTextFontStretch", e.OldValue, e.NewValue)));

        #endregion // LabelTextFontStretch

        #region LabelTextFontStyle

        /// <summary>
        /// Identifies the <see cref="LabelTextFontStyle"/> dependency property.
        /// </summary>
        /// <seealso cref="LabelTextFontStyle"/>
        public static readonly DependencyProperty LabelTextFontStyleProperty =
            DependencyProperty.Register("LabelTextFontStyle", typeof(FontStyle), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontStyle, (s, e) => ((XamDataLegend)s).OnPropertyChanged("LabelTextFontStyle", e.OldValue, e.NewValue)));

        #endregion // LabelTextFontStyle

        #region LabelTextFontWeight

        /// <summary>
        /// Identifies the <see cref="LabelTextFontWeight"/> dependency property.
        /// </summary>
        /// <seealso cref="LabelTextFontWeight"/>
        public static readonly DependencyProperty LabelTextFontWeightProperty =
            DependencyProperty.Register("LabelTextFontWeight", typeof(FontWeight), typeof(XamDataLegend), new PropertyMetadata(Infragistics.Controls.FontDefaults.DataLegendFontWeight, (s, e) => ((XamDataLegend)s).OnPropertyChanged("LabelTextFontWeight", e.OldValue, e.NewValue)));

        #endregion // LabelTextFontWeight

        #endregion // Properties
    }
}
