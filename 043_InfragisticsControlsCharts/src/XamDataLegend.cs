namespace Infragistics.Controls.Charts
{
  using System.Collections.Generic;
  using System.ComponentModel;
  using System.Windows;
  using System.Windows.Controls;
  using System.Windows.Media;
  using Infragistics;
  using Infragistics.Controls;
  using System.Runtime.CompilerServices;
 
  /// <summary>
  /// A control for displaying data or status information from a XamDataChart's series within a separate, detached legend.
  /// </summary>
  [Widget("DataLegend")]
  [MainWidget("DataLegend")]
  [WidgetModule("Legend")]
  [XamWrapperWidget("XamDataLegend")]
  [XamiOSWidget("DataLegendView")]
  [XamAndroidWidget("DataLegendView")]
  [WFWidget("UltraDataLegend", IsLicensed = true)]
  [WfWidgetDescription(true)]
  [UwpWidget("XamDataLegend")]
  [WidgetElement]
  [XamWrapper]
  [WidgetDependencyProperty]
  public partial class XamDataLegend : Control, INotifyPropertyChanged, IDataLegend
  {
        /// <summary>
        /// Column filter lookups keyed by column name. Keys in a Dictionary are unique, so a name
        /// given twice holds only one entry.
        /// </summary>
        private Dictionary<string, int> _seriesColumnsToInclude;
        private Dictionary<string, int> _seriesColumnsToExclude;
        /// <summary>
        /// Series filter lookups keyed by series name. As with the column lookups, each name can
        /// appear only once.
        /// </summary>
        private Dictionary<string, int> _seriesNamesToInclude;
        private Dictionary<string, int> _seriesNamesToExclude;
        /// <summary>
        /// A flag that lets refresh requests be coalesced into one pending refresh instead of one
        /// per change.
        /// </summary>
        private bool _refreshQueued;
        /// <summary>
        /// The series currently shown in the legend, together with the largest number of value
        /// columns among them. The two fields describe the same set and should be updated together.
        /// </summary>
        private List<IDataLegendSeries> _currentSeries;
        private int _currentSeriesMaxValueColumns;

        /// <summary>
        /// Names passed to OnPropertyChanged for the cursor positions. They must match the property
        /// names exactly, or listeners that compare names will miss the change.
        /// </summary>
        private const string ActualCursorPositionXPropertyName = "ActualCursorPositionX";
        private const string ActualCursorPositionYPropertyName = "ActualCursorPositionY";

        /// <summary>
        /// These property-name strings are used in change notifications. Each must equal the name
        /// of its property, so renaming a property means updating its constant too.
        /// </summary>
        internal const string SummaryLabelTextFontFamilyPropertyName = "SummaryLabelTextFontFamily";
        internal const string SummaryLabelTextFontSizePropertyName = "SummaryLabelTextFontSize";
        internal const string SummaryLabelTextFontStretchPropertyName = "SummaryLabelTextFontStretch";
        internal const string SummaryLabelTextFontStylePropertyName = "SummaryLabelTextFontStyle";
        internal const string SummaryLabelTextFontWeightPropertyName = "SummaryLabelTextFontWeight";
        internal const string SummaryUnitsTextPropertyName = "SummaryUnitsText";
        internal const string SummaryUnitsTextColorPropertyName = "SummaryUnitsTextColor";
        internal const string SummaryUnitsTextFontFamilyPropertyName = "SummaryUnitsTextFontFamily";
        internal const string SummaryUnitsTextFontSizePropertyName = "SummaryUnitsTextFontSize";
        internal const string SummaryUnitsTextFontStretchPropertyName = "SummaryUnitsTextFontStretch";
        internal const string SummaryUnitsTextFontStylePropertyName = "SummaryUnitsTextFontStyle";
        internal const string SummaryUnitsTextFontWeightPropertyName = "SummaryUnitsTextFontWeight";
        internal const string BadgeMarginPropertyName = "BadgeMargin";
        internal const string BadgeShapePropertyName = "BadgeShape";
        internal const string TargetCursorPositionXPropertyName = "TargetCursorPositionX";
        internal const string TargetCursorPositionYPropertyName = "TargetCursorPositionY";
        internal const string TargetPropertyName = "Target";
        internal const string UnitsDisplayModePropertyName = "UnitsDisplayMode";
        internal const string UnitsTextPropertyName = "UnitsText";
        internal const string UnitsTextColorPropertyName = "UnitsTextColor";
        internal const string UnitsTextMarginPropertyName = "UnitsTextMargin";
        internal const string UnitsTextFontFamilyPropertyName = "UnitsTextFontFamily";
        internal const string UnitsTextFontSizePropertyName = "UnitsTextFontSize";
        internal const string UnitsTextFontStretchPropertyName = "UnitsTextFontStretch";
        internal const string UnitsTextFontStylePropertyName = "UnitsTextFontStyle";
        internal const string UnitsTextFontWeightPropertyName = "UnitsTextFontWeight";
        internal const string TitleTextMarginPropertyName = "TitleTextMargin";
        internal const string TitleTextColorPropertyName = "TitleTextColor";
        internal const string TitleTextFontFamilyPropertyName = "TitleTextFontFamily";
        internal const string TitleTextFontSizePropertyName = "TitleTextFontSize";
        internal const string TitleTextFontStretchPropertyName = "TitleTextFontStretch";
        internal const string TitleTextFontStylePropertyName = "TitleTextFontStyle";
        internal const string TitleTextFontWeightPropertyName = "TitleTextFontWeight";
        internal const string LabelDisplayModePropertyName = "LabelDisplayMode";
        internal const string LabelTextColorPropertyName = "LabelTextColor";
        internal const string LabelTextMarginPropertyName = "LabelTextMargin";
        internal const string LabelTextFontFamilyPropertyName = "LabelTextFontFamily";
        internal const string LabelTextFontSizePropertyName = "LabelTextFontSize";
        internal const string LabelTextFontStretchPropertyName = "LabelTextFontStretch";
        internal const string LabelTextFontStylePropertyName = "LabelTextFontStyle";
        internal const string LabelTextFontWeightPropertyName = "LabelTextFontWeight";
        #region Properties

        [WidgetActualPropertyBooleanOnly]
        public bool ActualBadgesVisible { get; private set; }

        /// <summary>
        /// Raises a change only when the stored value actually differs. Because NaN != NaN is true
        /// for double, assigning NaN again over NaN still raises a notification each time.
        /// </summary>
        protected double ActualCursorPositionX
        {
            get
            {
                return this._actualCursorPositionX;
            }
            set
            {
                // The old value is captured before the field is overwritten so that listeners get
                // both the previous and the new position.
                double temp = _actualCursorPositionX;
                this._actualCursorPositionX = value;
                if (temp != _actualCursorPositionX)
                {
                    this.OnPropertyChanged(ActualCursorPositionXPropertyName, temp, _actualCursorPositionX);
                }
            }
        }

        /// <summary>
        /// Works the same way as ActualCursorPositionX. The X and Y positions notify separately, so
        /// a move along both axes raises two changes, X first only when the caller sets X first.
        /// </summary>
        protected double ActualCursorPositionY
        {
            get
            {
                return this._actualCursorPositionY;
            }
            set
            {
                // The old value is captured before the field is overwritten so that listeners get
                // both the previous and the new position.
                double temp = _actualCursorPositionY;
                this._actualCursorPositionY = value;
                if (temp != _actualCursorPositionY)
                {
                    this.OnPropertyChanged(ActualCursorPositionYPropertyName, temp, _actualCursorPositionY);
                }
            }
        }

        /// <summary>
        /// Read-only font bundles for each text role. They are exposed without setters, so other
        /// code can only read the current FontInfo and cannot replace it.
        /// </summary>
        private FontInfo _HeaderTextStyle;
        internal FontInfo HeaderTextStyle { get { return this._HeaderTextStyle; } }
        private FontInfo _SummaryTitleTextStyle;
        internal FontInfo SummaryTitleTextStyle { get { return this._SummaryTitleTextStyle; } }
        private FontInfo _LabelTextStyle;
        internal FontInfo LabelTextStyle { get { return this._LabelTextStyle; } }
        private FontInfo _ValueTextStyle;
        internal FontInfo ValueTextStyle { get { return this._ValueTextStyle; } }
        private FontInfo _UnitsTextStyle;
        internal FontInfo UnitsTextStyle { get { return this._UnitsTextStyle; } }
        private FontInfo _TitleTextStyle;
        internal FontInfo TitleTextStyle { get { return this._TitleTextStyle; } }
        private FontInfo _SummaryLabelTextStyle;
        internal FontInfo SummaryLabelTextStyle { get { return this._SummaryLabelTextStyle; } }
        private FontInfo _SummaryValueTextStyle;
        internal FontInfo SummaryValueTextStyle { get { return this._SummaryValueTextStyle; } }
        private FontInfo _SummaryUnitsTextStyle;
        internal FontInfo SummaryUnitsTextStyle { get { return this._SummaryUnitsTextStyle; } }

        /// <summary>
        /// Gets or sets which series should be included in the legend. The header, value, and label texts will be updated to reflect values from each included series.
        /// These can be provided either as the series' explicit <see cref="IDataLegendSeries.Name"/> value set (or the actual series object), or via a string with a wildcard (*) suffix to enable partial string matching.
        /// </summary>
        /// <remarks>
        /// This property supports partial string matching.
        /// To enable it, the value should begin with a wildcard (*) character and end with a string to search on.
        ///<para>
        /// For example: [ "*Temp", "*Humidity", "SeriesNamedPrecisely"].
        ///</para>
        /// </remarks>
        [TypeConverter(typeof(StringArrayConverter))]
        public string[] IncludedSeries
        {
            // Returns the same array instance that is stored in the dependency property. Editing
            // its elements in place never calls SetValue, so no property change is raised. Assign
            // a new array to trigger an update.
            get
            {
                return (string[])this.GetValue(XamDataLegend.IncludedSeriesProperty);
            }
            set
            {
                // Bindings, styles and XAML call SetValue on IncludedSeriesProperty directly and
                // skip this setter. Logic added here would not run for those paths, so it belongs
                // in the property-changed callback instead.
                this.SetValue(XamDataLegend.IncludedSeriesProperty, value);
            }
        }

        internal const string IncludedSeriesPropertyName = "IncludedSeries";

        /// <summary>
        /// Gets or sets which series should be excluded from the legend. The header, value, and label texts will be updated to reflect values from each non-excluded series.
        /// These can be provided either as the series' explicit <see cref="IDataLegendSeries.Name"/> value set (or the actual series object), or via a string with a wildcard (*) suffix to enable partial string matching.
        /// </summary>
        /// <remarks>
        /// This property supports partial string matching.
        /// To enable it, the value should begin with a wildcard (*) character and end with a string to search on.
        ///<para>
        /// For example: [ "*Smart", "*Efficient", "SeriesNamedPrecisely"].
        ///</para>
        /// </remarks>
        [TypeConverter(typeof(StringArrayConverter))]
        public string[] ExcludedSeries
        {
            get
            {
                // The cast requires the stored value to be a string[] or null. A value of any
                // other type would throw InvalidCastException here.
                return (string[])this.GetValue(XamDataLegend.ExcludedSeriesProperty);
            }
            set
            {
                // Like the other wrappers, this setter is skipped by bindings and XAML. Put
                // reactions in the property-changed callback, not here.
                this.SetValue(XamDataLegend.ExcludedSeriesProperty, value);
            }
        }
        internal const string ExcludedSeriesPropertyName = "ExcludedSeries";

        /// <summary>
        /// Gets or sets which data columns should be included for each series in the legend. These should be provided as an array, of the column names.
        /// These can be provided either as values explicitly set on the series' <see cref="IDataLegendSeries.ValueColumns"/> collection, or via a string with a wildcard (*) suffix to enable partial string matching.
        /// </summary>
        /// <remarks>
        /// This property supports partial string matching.
        /// To enable it, the value should begin with a wildcard (*) character and end with a string to search on.
        ///<para>
        /// For example: [ "*Temp", "*Humidity", "ColumnNamedPrecisely"].
        ///</para>
        /// </remarks>
        [TypeConverter(typeof(StringArrayConverter))]
        public string[] IncludedColumns
        {
            get
            {
                // The same array reference is shared with callers. Mutating its elements does not
                // notify the legend.
                return (string[])this.GetValue(XamDataLegend.IncludedColumnsProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.IncludedColumnsProperty, value);
            }
        }
        internal const string IncludedColumnsPropertyName = "IncludedColumns";

        /// <summary>
        /// Gets or sets which data columns should be excluded for each series in the legend. These should be provided as an array, of the column names.
        /// These can be provided either as values explicitly set on the series' <see cref="IDataLegendSeries.ValueColumns"/> collection, or via a string with a wildcard (*) suffix to enable partial string matching.
        /// </summary>
        /// <remarks>
        /// This property supports partial string matching.
        /// To enable it, the value should begin with a wildcard (*) character and end with a string to search on.
        ///<para>
        /// For example: [ "*Error", "*Calibration", "ColumnNamedPrecisely"].
        ///</para>
        /// </remarks>
        [TypeConverter(typeof(StringArrayConverter))]
        public string[] ExcludedColumns
        {
            get
            {
                // The same array reference is shared with callers. Mutating its elements does not
                // notify the legend.
                return (string[])this.GetValue(XamDataLegend.ExcludedColumnsProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.ExcludedColumnsProperty, value);
            }
        }
        internal const string ExcludedColumnsPropertyName = "ExcludedColumns";

        /// <summary>
        /// Gets or sets a value indicating if changes to the series DataContext should be reflected by the legend.
        /// </summary>
        [WidgetDefaultBoolean(true)]
        public bool ShouldUpdateWhenSeriesDataChanges
        {
            get
            {
                // Unboxes the stored value as bool. The property must always hold a bool, so a
                // null value would throw here.
                return (bool)this.GetValue(XamDataLegend.ShouldUpdateWhenSeriesDataChangesProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.ShouldUpdateWhenSeriesDataChangesProperty, value);
            }
        }
        internal const string ShouldUpdateWhenSeriesDataChangesPropertyName = "ShouldUpdateWhenSeriesDataChanges";

        /// <summary>
        /// Returns the cached value for ShouldUpdateWhenSeriesDataChanges, as users could conceivably set it prior to the control loading.
        /// </summary>
        internal bool CachedShouldUpdateWhenSeriesDataChanges
        {
            // A plain field-backed copy, separate from the dependency property. It can hold a
            // different value from ShouldUpdateWhenSeriesDataChanges until something copies one
            // into the other.
            get;
            set;
        }

        /// <summary>
        /// Gets or sets a value that indicates how values of the series should be represented in abbreviated form. Valid values are found on the DataAbbreviationMode enumeration.
        /// </summary>
        [WidgetDefaultString("auto")]
        public DataAbbreviationMode ValueFormatAbbreviation
        {
            get
            {
                // Unboxing an enum requires the stored object to be that exact enum type. A plain
                // int stored in the property would throw InvalidCastException.
                return (DataAbbreviationMode)this.GetValue(XamDataLegend.ValueFormatAbbreviationProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.ValueFormatAbbreviationProperty, value);
            }
        }

        internal const string ValueFormatAbbreviationPropertyName = "ValueFormatAbbreviation";

        /// <summary>
        /// Gets or sets the largest precision after the decimal separator to be used in the value format.
        /// </summary>
        [WidgetDefaultNumber(-1)]
        public int ValueFormatMaxFractions
        {
            get
            {
                // Unboxes as int. The default of -1 given by the attribute is a sentinel outside
                // the valid range of fraction digits.
                return (int)this.GetValue(XamDataLegend.ValueFormatMaxFractionsProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.ValueFormatMaxFractionsProperty, value);
            }
        }

        internal const string ValueFormatMaxFractionsPropertyName = "ValueFormatMaxFractions";

        /// <summary>
        /// Gets or sets the smallest precision after the decimal separator to be used in the value format.
        /// </summary>
        [WidgetDefaultNumber(-1)]
        public int ValueFormatMinFractions
        {
            get
            {
                // Unboxes as int with the same -1 default as ValueFormatMaxFractions. When both
                // are set, a minimum larger than the maximum is not prevented here.
                return (int)this.GetValue(XamDataLegend.ValueFormatMinFractionsProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.ValueFormatMinFractionsProperty, value);
            }
        }

        internal const string ValueFormatMinFractionsPropertyName = "ValueFormatMinFractions";


        /// <summary>
        /// Gets or sets a value that indicates if the series values should be formatted to plain numbers or to currencies, percentages, or use a custom format.
        /// Valid values are found on the DataLegendValueMode enumeration.
        /// </summary>
        [WidgetDefaultString("auto")]
        public DataLegendValueMode ValueFormatMode
        {
            get
            {
                return (DataLegendValueMode)this.GetValue(XamDataLegend.ValueFormatModeProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.ValueFormatModeProperty, value);
            }
        }

        internal const string ValueFormatModePropertyName = "ValueFormatMode";

        /// <summary>
        /// Gets or sets the Culture to be used when formatting the values for series in the legend to a specific language and region. This should be set as a string with a Culture code. "en-US" is one
        /// example. When provided, this also affects the numeric grouping seperator character.
        /// </summary>
        public string ValueFormatCulture
        {
            get
            {
                // The culture is kept as a string code such as "en-US". This wrapper does not
                // validate it, so an unknown code is stored as-is.
                return (string)this.GetValue(XamDataLegend.ValueFormatCultureProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.ValueFormatCultureProperty, value);
            }
        }

        internal const string ValueFormatCulturePropertyName = "ValueFormatCulture";

        /// <summary>
        /// Gets or sets a value indicating whether numeric values should use the numeric grouping separator character applicable to the language/culture set in <see cref="ValueFormatCulture"/>, or "," if not set.
        /// </summary>
        [WidgetDefaultBoolean(true)]
        public bool ValueFormatUseGrouping
        {
            get
            {
                // Unboxes as bool, so the property must never hold null.
                return (bool)this.GetValue(XamDataLegend.ValueFormatUseGroupingProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.ValueFormatUseGroupingProperty, value);
            }
        }

        internal const string ValueFormatUseGroupingPropertyName = "ValueFormatUseGrouping";

        /// <summary>
        /// Gets or sets a custom format string.
        /// You cannot customize the unit symbol by defining custom formats.
        /// </summary>
        public string ValueFormatString
        {
            get
            {
                return (string)this.GetValue(XamDataLegend.ValueFormatStringProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.ValueFormatStringProperty, value);
            }
        }

        internal const string ValueFormatStringPropertyName = "ValueFormatString";


        /// <summary>
        /// Gets or sets a format array to easily specify a set of value format options together.
        /// You can pass the format options as sub-arrays of string-object value pairs, where the string is the name of the format option.
        /// </summary>
        [JsonAPITreatAsCollection("FormatSpecifier")]
        [JsonAPIMustSetInCodePlatforms("WebComponents;Blazor;React;WPF;Angular")]
        public object[] ValueFormatSpecifiers
        {
            get
            {
                // Returns the stored object[] reference. Changing its elements does not raise a
                // property change.
                return (object[])this.GetValue(XamDataLegend.ValueFormatSpecifiersProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.ValueFormatSpecifiersProperty, value);
            }
        }

        internal const string ValueFormatSpecifiersPropertyName = "ValueFormatSpecifiers";

        /// <summary>
        /// Gets or sets the margins of the value rows in the legend.
        /// </summary>
        [WidgetPropertyToFlatten("ValueRowMargin")]
        [JSSuppressWidgetMember]
        public Thickness ValueRowMargin
        {
            get
            {
                // Thickness is a struct, so the caller receives a copy. Changing a field on that
                // copy does not affect the legend until it is assigned back.
                return (Thickness)this.GetValue(XamDataLegend.ValueRowMarginProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.ValueRowMarginProperty, value);
            }
        }
        internal const string ValueRowMarginPropertyName = "ValueRowMargin";

        /// <summary>
        /// Gets or sets a value indicating whether the value row visibility in the legend.
        /// </summary>
        [WidgetDefaultBoolean(true)]
        public bool ValueRowVisible
        {
            get
            {
                // Unboxes as bool, so the property must never hold null.
                return (bool)this.GetValue(XamDataLegend.ValueRowVisibleProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.ValueRowVisibleProperty, value);
            }
        }

        internal const string ValueRowVisiblePropertyName = "ValueRowVisible";

        /// <summary>
        /// Gets or sets the text of the value label that is displayed when an included series' value column(s) has no value (has a NaN or null value).
        /// </summary>
        [WidgetDefaultString("N/A")]
        public string ValueTextWhenMissingData
        {
            get
            {
                // Shown in place of a value when the data is NaN or null. An empty string here
                // leaves that value slot with no text.
                return (string)this.GetValue(XamDataLegend.ValueTextWhenMissingDataProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.ValueTextWhenMissingDataProperty, value);
            }
        }

        internal const string ValueTextWhenMissingDataPropertyName = "ValueTextWhenMissingData";

        /// <summary>
        /// Gets or sets a value indicating whether the value texts in the legend inherit color from the series they're assigned to.
        /// </summary>
        [WidgetDefaultBoolean(false)]
        public bool ValueTextUseSeriesColors
        {
            get
            {
                // Unboxes as bool, so the property must never hold null.
                return (bool)this.GetValue(XamDataLegend.ValueTextUseSeriesColorsProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.ValueTextUseSeriesColorsProperty, value);
            }
        }

        internal const string ValueTextUseSeriesColorsPropertyName = "ValueTextUseSeriesColors";

        /// <summary>
        /// Gets or sets the margins of the value texts within the rows in the legend.
        /// </summary>
        [WidgetPropertyToFlatten("ValueTextMargin")]
        [JSSuppressWidgetMember]
        public Thickness ValueTextMargin
        {
            get
            {
                // Thickness is a struct, so edits to the returned copy are not seen until they are
                // assigned back.
                return (Thickness)this.GetValue(XamDataLegend.ValueTextMarginProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.ValueTextMarginProperty, value);
            }
        }

        internal const string ValueTextMarginPropertyName = "ValueTextMargin";

        /// <summary>
        /// Gets or sets the color of the value label.
        /// </summary>
        public Brush ValueTextColor
        {
            get
            {
                // Returns the shared Brush instance. A frozen brush cannot be modified, so to
                // change the colour, assign a new brush.
                return (Brush)this.GetValue(XamDataLegend.ValueTextColorProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.ValueTextColorProperty, value);
            }
        }

        internal const string ValueTextColorPropertyName = "ValueTextColor";

        /// <summary>
        /// Gets or sets the font family of the value label.
        /// </summary>
        public FontFamily ValueTextFontFamily
        {
            get
            {
                return (FontFamily)this.GetValue(XamDataLegend.ValueTextFontFamilyProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.ValueTextFontFamilyProperty, value);
            }
        }

        internal const string ValueTextFontFamilyPropertyName = "ValueTextFontFamily";

        /// <summary>
        /// Gets or sets the value font size in the legend.
        /// </summary>
        public double ValueTextFontSize
        {
            get
            {
                // Unboxes as double. WPF rejects a non-positive or NaN value when this size is
                // applied as a FontSize.
                return (double)this.GetValue(XamDataLegend.ValueTextFontSizeProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.ValueTextFontSizeProperty, value);
            }
        }

        internal const string ValueTextFontSizePropertyName = "ValueTextFontSize";

        /// <summary>
        /// Gets or sets the font stretch used for the value font in the legend.
        /// </summary>
        public FontStretch ValueTextFontStretch
        {
            get
            {
                // FontStretch, FontStyle and FontWeight are structs, so each getter returns a copy
                // of the stored value.
                return (FontStretch)this.GetValue(XamDataLegend.ValueTextFontStretchProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.ValueTextFontStretchProperty, value);
            }
        }

        internal const string ValueTextFontStretchPropertyName = "ValueTextFontStretch";

        /// <summary>
        /// Gets or sets the font style used for the value font in the legend.
        /// </summary>
        public FontStyle ValueTextFontStyle
        {
            get
            {
                return (FontStyle)this.GetValue(XamDataLegend.ValueTextFontStyleProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.ValueTextFontStyleProperty, value);
            }
        }

        internal const string ValueTextFontStylePropertyName = "ValueTextFontStyle";

        /// <summary>
        /// Gets or sets the font weight used for the value label in the legend.
        /// </summary>
        public FontWeight ValueTextFontWeight
        {
            get
            {
                return (FontWeight)this.GetValue(XamDataLegend.ValueTextFontWeightProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.ValueTextFontWeightProperty, value);
            }
        }

        internal const string ValueTextFontWeightPropertyName = "ValueTextFontWeight";

        /// <summary>
        /// Gets or sets a custom format string for the <see cref="HeaderText"/>.
        /// </summary>
        public string HeaderFormatString
        {
            get
            {
                return (string)this.GetValue(XamDataLegend.HeaderFormatStringProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.HeaderFormatStringProperty, value);
            }
        }

        internal const string HeaderFormatStringPropertyName = "HeaderFormatString";


        /// <summary>
        /// Gets or sets a format array to easily specify a set of Header Format options together.
        /// You can pass the format options as sub-arrays of string-object value pairs, where the string is the name of the format option.
        /// </summary>
        [JsonAPITreatAsCollection("FormatSpecifier")]
        [JsonAPIMustSetInCodePlatforms("WebComponents;Blazor;React;WPF;Angular")]
        public object[] HeaderFormatSpecifiers
        {
            get
            {
                // Returns the stored object[] reference. Editing it in place does not notify the
                // legend.
                return (object[])this.GetValue(XamDataLegend.HeaderFormatSpecifiersProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.HeaderFormatSpecifiersProperty, value);
            }
        }

        internal const string HeaderFormatSpecifiersPropertyName = "HeaderFormatSpecifiers";

        /// <summary>
        /// Gets or sets the Locale to be used when formatting the Header Text to a specific language and region. This should be set as a string with a Culture code.
        /// "en-US" is one example. 
        /// When provided, this also affects the numeric grouping seperator character.
        /// </summary>
        public string HeaderFormatCulture
        {
            get
            {
                // The culture is kept as a string code, and this wrapper does not validate it.
                return (string)this.GetValue(XamDataLegend.HeaderFormatCultureProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.HeaderFormatCultureProperty, value);
            }
        }

        internal const string HeaderFormatCulturePropertyName = "HeaderFormatCulture";

        /// <summary>
        /// Gets or sets a value that indicates if the HeaderText should include the current date.
        /// </summary>
        [WidgetDefaultString("auto")]
        public DataLegendHeaderDateMode HeaderFormatDate
        {
            get
            {
                // The stored value must be exactly this enum type for the unboxing cast to
                // succeed.
                return (DataLegendHeaderDateMode)this.GetValue(XamDataLegend.HeaderFormatDateProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.HeaderFormatDateProperty, value);
            }
        }

        internal const string HeaderFormatDatePropertyName = "HeaderFormatDate";

        /// <summary>
        /// Gets or sets a value that indicates whether the HeaderText should include the current time
        /// or it can determine which part of the time to include (hour or minute).
        /// </summary>
        [WidgetDefaultString("auto")]
        public DataLegendHeaderTimeMode HeaderFormatTime
        {
            get
            {
                // The stored value must be exactly this enum type for the unboxing cast to
                // succeed.
                return (DataLegendHeaderTimeMode)this.GetValue(XamDataLegend.HeaderFormatTimeProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.HeaderFormatTimeProperty, value);
            }
        }

        internal const string HeaderFormatTimePropertyName = "HeaderFormatTime";

        /// <summary>
        /// Gets or sets the core text used for header text in the title text. Will be appended with the current date and/or time if applicable.
        /// </summary>
        public string HeaderText
        {
            get
            {
                // This is only the base header text. Any date or time part is added elsewhere, so
                // this value never contains it.
                return (string)this.GetValue(XamDataLegend.HeaderTextProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.HeaderTextProperty, value);
            }
        }

        internal const string HeaderTextPropertyName = "HeaderText";

        /// <summary>
        /// Gets or sets the color of the the header row.
        /// </summary>
        public Brush HeaderTextColor
        {
            get
            {
                return (Brush)this.GetValue(XamDataLegend.HeaderTextColorProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.HeaderTextColorProperty, value);
            }
        }

        internal const string HeaderTextColorPropertyName = "HeaderTextColor";

        /// <summary>
        /// Gets or sets the margins of the text in the header row.
        /// </summary>
        [WidgetPropertyToFlatten("HeaderTextMargin")]
        [JSSuppressWidgetMember]
        public Thickness HeaderTextMargin
        {
            get
            {
                // Thickness is a struct, so edits to the returned copy are not seen until they are
                // assigned back.
                return (Thickness)this.GetValue(XamDataLegend.HeaderTextMarginProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.HeaderTextMarginProperty, value);
            }
        }

        internal const string HeaderTextMarginPropertyName = "HeaderTextMargin";

        /// <summary>
        /// Gets or sets the margins of the header row.
        /// </summary>
        [WidgetPropertyToFlatten("HeaderRowMargin")]
        [JSSuppressWidgetMember]
        public Thickness HeaderRowMargin
        {
            get
            {
                // Thickness is a struct, so edits to the returned copy are not seen until they are
                // assigned back.
                return (Thickness)this.GetValue(XamDataLegend.HeaderRowMarginProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.HeaderRowMarginProperty, value);
            }
        }

        internal const string HeaderRowMarginPropertyName = "HeaderRowMargin";

        /// <summary>
        /// Gets or sets the visibility of the header row.
        /// </summary>
        [WidgetDefaultBoolean(true)]
        public bool HeaderRowVisible
        {
            get
            {
                // Unboxes as bool, so the property must never hold null.
                return (bool)this.GetValue(XamDataLegend.HeaderRowVisibleProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.HeaderRowVisibleProperty, value);
            }
        }

        internal const string HeaderRowVisiblePropertyName = "HeaderRowVisible";

        /// <summary>
        /// Gets or sets the font family of the the header row.
        /// </summary>
        public FontFamily HeaderTextFontFamily
        {
            get
            {
                return (FontFamily)this.GetValue(XamDataLegend.HeaderTextFontFamilyProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.HeaderTextFontFamilyProperty, value);
            }
        }

        internal const string HeaderTextFontFamilyPropertyName = "HeaderTextFontFamily";

        /// <summary>
        /// Gets or sets the font size of the header row.
        /// </summary>
        public double HeaderTextFontSize
        {
            get
            {
                return (double)this.GetValue(XamDataLegend.HeaderTextFontSizeProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.HeaderTextFontSizeProperty, value);
            }
        }

        internal const string HeaderTextFontSizePropertyName = "HeaderTextFontSize";

        /// <summary>
        /// Gets or sets the font stretch of the header row.
        /// </summary>
        public FontStretch HeaderTextFontStretch
        {
            get
            {
                return (FontStretch)this.GetValue(XamDataLegend.HeaderTextFontStretchProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.HeaderTextFontStretchProperty, value);
            }
        }

        internal const string HeaderTextFontStretchPropertyName = "HeaderTextFontStretch";

        /// <summary>
        /// Gets or sets the font styles of the header row.
        /// </summary>
        public FontStyle HeaderTextFontStyle
        {
            get
            {
                return (FontStyle)this.GetValue(XamDataLegend.HeaderTextFontStyleProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.HeaderTextFontStyleProperty, value);
            }
        }

        internal const string HeaderTextFontStylePropertyName = "HeaderTextFontStyle";

        /// <summary>
        /// Gets or sets the font weights of the header row.
        /// </summary>
        public FontWeight HeaderTextFontWeight
        {
            get
            {
                return (FontWeight)this.GetValue(XamDataLegend.HeaderTextFontWeightProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.HeaderTextFontWeightProperty, value);
            }
        }

        internal const string HeaderTextFontWeightPropertyName = "HeaderTextFontWeight";

        /// <summary>
        /// Gets or sets the color of the summary title row.
        /// </summary>
        public Brush SummaryTitleTextColor
        {
            get
            {
                return (Brush)this.GetValue(XamDataLegend.SummaryTitleTextColorProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.SummaryTitleTextColorProperty, value);
            }
        }

        internal const string SummaryTitleTextColorPropertyName = "SummaryTitleTextColor";

        /// <summary>
        /// Gets or sets the font family of the summary title row.
        /// </summary>
        public FontFamily SummaryTitleTextFontFamily
        {
            get
            {
                return (FontFamily)this.GetValue(XamDataLegend.SummaryTitleTextFontFamilyProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.SummaryTitleTextFontFamilyProperty, value);
            }
        }

        internal const string SummaryTitleTextFontFamilyPropertyName = "SummaryTitleTextFontFamily";

        /// <summary>
        /// Gets or sets the font size of the summary title row.
        /// </summary>
        public double SummaryTitleTextFontSize
        {
            get
            {
                return (double)this.GetValue(XamDataLegend.SummaryTitleTextFontSizeProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.SummaryTitleTextFontSizeProperty, value);
            }
        }

        internal const string SummaryTitleTextFontSizePropertyName = "SummaryTitleTextFontSize";

        /// <summary>
        /// Gets or sets the font stretch of the summary title row.
        /// </summary>
        public FontStretch SummaryTitleTextFontStretch
        {
            get
            {
                return (FontStretch)this.GetValue(XamDataLegend.SummaryTitleTextFontStretchProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.SummaryTitleTextFontStretchProperty, value);
            }
        }

        internal const string SummaryTitleTextFontStretchPropertyName = "SummaryTitleTextFontStretch";

        /// <summary>
        /// Gets or sets the font style of the summary title row.
        /// </summary>
        public FontStyle SummaryTitleTextFontStyle
        {
            get
            {
                return (FontStyle)this.GetValue(XamDataLegend.SummaryTitleTextFontStyleProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.SummaryTitleTextFontStyleProperty, value);
            }
        }

        internal const string SummaryTitleTextFontStylePropertyName = "SummaryTitleTextFontStyle";

        /// <summary>
        /// Gets or sets the font weight of the summary title row.
        /// </summary>
        public FontWeight SummaryTitleTextFontWeight
        {
            get
            {
                return (FontWeight)this.GetValue(XamDataLegend.SummaryTitleTextFontWeightProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.SummaryTitleTextFontWeightProperty, value);
            }
        }

        internal const string SummaryTitleTextFontWeightPropertyName = "SummaryTitleTextFontWeight";

        /// <summary>
        /// Gets or sets which type of summary to display for the included series. Additional types can be enabled by binding to those properties directly.
        /// This value can be set to any of the <see cref="DataLegendSummaryType"/> values.
        /// </summary>
        [WidgetDefaultString("auto")]
        public DataLegendSummaryType SummaryType
        {
            get
            {
                // The stored value must be exactly DataLegendSummaryType for the unboxing cast to
                // succeed.
                return (DataLegendSummaryType)this.GetValue(XamDataLegend.SummaryTypeProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.SummaryTypeProperty, value);
            }
        }

        internal const string SummaryTypePropertyName = "SummaryType";

        /// <summary>
        /// Gets or sets the summary title text. If left unset, will generate one automatically.
        /// </summary>
        public string SummaryTitleText
        {
            get
            {
                // A null value here is the unset state in which a title is generated. An empty
                // string is a set value, so it is not treated the same as null.
                return (string)this.GetValue(XamDataLegend.SummaryTitleTextProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.SummaryTitleTextProperty, value);
            }
        }

        internal const string SummaryTitleTextPropertyName = "SummaryTitleText";

        /// <summary>
        /// Gets or sets the margins of the text within the summary title row.
        /// </summary>
        [WidgetPropertyToFlatten("SummaryTitleTextMargin")]
        [JSSuppressWidgetMember]
        public Thickness SummaryTitleTextMargin
        {
            get
            {
                // Thickness is a struct, so edits to the returned copy are not seen until they are
                // assigned back.
                return (Thickness)this.GetValue(XamDataLegend.SummaryTitleTextMarginProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.SummaryTitleTextMarginProperty, value);
            }
        }

        internal const string SummaryTitleTextMarginPropertyName = "SummaryTitleTextMargin";

        /// <summary>
        /// Gets or sets the margins of the summary title row or data row.
        /// </summary>
        [WidgetPropertyToFlatten("SummaryRowMargin")]
        [JSSuppressWidgetMember]
        public Thickness SummaryRowMargin
        {
            get
            {
                // Thickness is a struct, so edits to the returned copy are not seen until they are
                // assigned back.
                return (Thickness)this.GetValue(XamDataLegend.SummaryRowMarginProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.SummaryRowMarginProperty, value);
            }
        }

        internal const string SummaryRowMarginPropertyName = "SummaryRowMargin";

        /// <summary>
        /// Gets or sets the color of the value in the summary data row.
        /// </summary>
        public Brush SummaryValueTextColor
        {
            get
            {
                return (Brush)this.GetValue(XamDataLegend.SummaryValueTextColorProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.SummaryValueTextColorProperty, value);
            }
        }

        internal const string SummaryValueTextColorPropertyName = "SummaryValueTextColor";

        /// <summary>
        /// Gets or sets the font family of the value in the summary data row.
        /// </summary>
        public FontFamily SummaryValueTextFontFamily
        {
            get
            {
                return (FontFamily)this.GetValue(XamDataLegend.SummaryValueTextFontFamilyProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.SummaryValueTextFontFamilyProperty, value);
            }
        }

        internal const string SummaryValueTextFontFamilyPropertyName = "SummaryValueTextFontFamily";

        /// <summary>
        /// Gets or sets the font size of the value in the summary data row.
        /// </summary>
        public double SummaryValueTextFontSize
        {
            get
            {
                return (double)this.GetValue(XamDataLegend.SummaryValueTextFontSizeProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.SummaryValueTextFontSizeProperty, value);
            }
        }

        internal const string SummaryValueTextFontSizePropertyName = "SummaryValueTextFontSize";

        /// <summary>
        /// Gets or sets the font stretch of the value in the summary data row.
        /// </summary>
        public FontStretch SummaryValueTextFontStretch
        {
            get
            {
                return (FontStretch)this.GetValue(XamDataLegend.SummaryValueTextFontStretchProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.SummaryValueTextFontStretchProperty, value);
            }
        }

        internal const string SummaryValueTextFontStretchPropertyName = "SummaryValueTextFontStretch";

        /// <summary>
        /// Gets or sets the font style of the value in the summary data row.
        /// </summary>
        public FontStyle SummaryValueTextFontStyle
        {
            get
            {
                return (FontStyle)this.GetValue(XamDataLegend.SummaryValueTextFontStyleProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.SummaryValueTextFontStyleProperty, value);
            }
        }

        internal const string SummaryValueTextFontStylePropertyName = "SummaryValueTextFontStyle";

        /// <summary>
        /// Gets or sets the font weight of the value in the summary data row.
        /// </summary>
        public FontWeight SummaryValueTextFontWeight
        {
            get
            {
                return (FontWeight)this.GetValue(XamDataLegend.SummaryValueTextFontWeightProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.SummaryValueTextFontWeightProperty, value);
            }
        }

        internal const string SummaryValueTextFontWeightPropertyName = "SummaryValueTextFontWeight";

        /// <summary>
        /// Gets or sets the summary label text. If left unset, will generate one automatically.
        /// </summary>
        public string SummaryLabelText
        {
            get
            {
                // A null value here is the unset state in which a label is generated.
                return (string)this.GetValue(XamDataLegend.SummaryLabelTextProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.SummaryLabelTextProperty, value);
            }
        }

        internal const string SummaryLabelTextPropertyName = "SummaryLabelText";

        /// <summary>
        /// Gets or sets the color of the label in the summary data row.
        /// </summary>
        public Brush SummaryLabelTextColor
        {
            get
            {
                return (Brush)this.GetValue(XamDataLegend.SummaryLabelTextColorProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.SummaryLabelTextColorProperty, value);
            }
        }

        internal const string SummaryLabelTextColorPropertyName = "SummaryLabelTextColor";

        /// <summary>
        /// Gets or sets the font family of the label in the summary data row.
        /// </summary>
        public FontFamily SummaryLabelTextFontFamily
        {
            get
            {
                return (FontFamily)this.GetValue(XamDataLegend.SummaryLabelTextFontFamilyProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.SummaryLabelTextFontFamilyProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the font size of the label in the summary data row.
        /// </summary>
        public double SummaryLabelTextFontSize
        {
            get
            {
                return (double)this.GetValue(XamDataLegend.SummaryLabelTextFontSizeProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.SummaryLabelTextFontSizeProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the font stretch of the label in the summary data row.
        /// </summary>
        public FontStretch SummaryLabelTextFontStretch
        {
            get
            {
                return (FontStretch)this.GetValue(XamDataLegend.SummaryLabelTextFontStretchProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.SummaryLabelTextFontStretchProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the font style of the label in the summary data row.
        /// </summary>
        public FontStyle SummaryLabelTextFontStyle
        {
            get
            {
                return (FontStyle)this.GetValue(XamDataLegend.SummaryLabelTextFontStyleProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.SummaryLabelTextFontStyleProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the font weight of the label in the summary data row.
        /// </summary>
        public FontWeight SummaryLabelTextFontWeight
        {
            get
            {
                return (FontWeight)this.GetValue(XamDataLegend.SummaryLabelTextFontWeightProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.SummaryLabelTextFontWeightProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the units text in the summary data row.
        /// </summary>
        public string SummaryUnitsText
        {
            get
            {
                // The summary units text is stored separately from UnitsText. Setting one does not
                // change the other.
                return (string)this.GetValue(XamDataLegend.SummaryUnitsTextProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.SummaryUnitsTextProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the color of the units text in the summary data row.
        /// </summary>
        public Brush SummaryUnitsTextColor
        {
            get
            {
                return (Brush)this.GetValue(XamDataLegend.SummaryUnitsTextColorProperty);
            }
            set
            {
                this.SetValue(XamDataLegend.SummaryUnitsTextColorProperty, value);
            }
        }

        #endregion
  }
}
