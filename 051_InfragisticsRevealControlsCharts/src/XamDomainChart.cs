using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace Infragistics.Reveal.Controls.Charts
{
    /// <summary>
    /// Provides a base class for domain charts such as Category and Scatter charts
    /// </summary>
    public abstract partial class XamDomainChart : Control, INotifyPropertyChanged, Infragistics.Reveal.Controls.Toolbar.IToolbarTarget, IWidgetExternalObject
    {
        #region Properties

        #region Callouts

        /// <summary>
        /// Gets or sets whether the user wants the callout outline to be the same color as the item border color when CalloutStyle is set to Hidden
        /// </summary>
        public bool CalloutsUseItemColorForOutline
        {
            get
            {
                // Unboxing to bool needs a boxed bool in the property store. A null there throws
                // NullReferenceException and any other type throws InvalidCastException, so the
                // registered default has to be a bool.
                return (bool)base.GetValue(CalloutsUseItemColorForOutlineProperty);
            }
            set
            {
                // The XAML loader, bindings, styles and animations write through the dependency
                // property rather than through this setter, so logic added here would not run for
                // them. Such logic belongs in a property-changed callback.
                this.SetValue(CalloutsUseItemColorForOutlineProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets whether the callout will be displayed
        /// </summary>
        public bool CalloutsVisible
        {
            get
            {
                return (bool)base.GetValue(CalloutsVisibleProperty);
            }
            set
            {
                // Setting a value here stores a local value, which outranks style and default
                // values and replaces a one-way binding on the property.
                this.SetValue(CalloutsVisibleProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the member name in bound data which will be used for the x value of the callout.
        /// </summary>
        public string CalloutsXMemberPath
        {
            get
            {
                return (string)base.GetValue(CalloutsXMemberPathProperty);
            }
            set
            {
                this.SetValue(CalloutsXMemberPathProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the member name in bound data which will be used for the y value of the callout.
        /// </summary>
        public string CalloutsYMemberPath
        {
            get
            {
                return (string)base.GetValue(CalloutsYMemberPathProperty);
            }
            set
            {
                this.SetValue(CalloutsYMemberPathProperty, value);
            }
        }

        #endregion // Callouts

        #region CommandCompleted

        /// <summary>
        /// Gets or sets the Action invoked when a Toolbar command mutated the target
        /// </summary>
        public Action<Toolbar.ToolCommand> CommandCompleted
        {
            get
            {
                // Nothing in this getter substitutes anything for null, so whoever invokes the
                // action needs its own null check.
                return (Action<Toolbar.ToolCommand>)base.GetValue(CommandCompletedProperty);
            }
            set
            {
                // Assigning replaces the stored delegate rather than adding to it as an event
                // subscription would. To keep an earlier handler, combine the delegates first: +=
                // on this property reads through the getter, combines, and writes the result back
                // here.
                this.SetValue(CommandCompletedProperty, value);
            }
        }

        #endregion // CommandCompleted

        #region ComputedPlotAreaMarginMode

        /// <summary>
        /// Gets or sets whether the PlotMargin of the underlying XamDataChart is computed
        /// </summary>
        public ComputedPlotAreaMarginMode ComputedPlotAreaMarginMode
        {
            // Unboxing to an enum accepts the enum or its underlying integer type when boxed. A
            // numeric value with no named member passes this cast unchanged.
            get { return (ComputedPlotAreaMarginMode)GetValue(ComputedPlotAreaMarginModeProperty); }
            set
            {
                SetValue(ComputedPlotAreaMarginModeProperty, value);
            }
        }

        #endregion // ComputedPlotAreaMarginMode

        #region Crosshairs

        /// <summary>
        /// Gets/ sets whether the crosshairs annotation layer is enabled.
        /// </summary>
        public bool CrosshairsAnnotationEnabled
        {
            get { return (bool)GetValue(CrosshairsAnnotationEnabledProperty); }
            set
            {
                SetValue(CrosshairsAnnotationEnabledProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the fill color of the x axis annotation for the crosshairs
        /// </summary>
        public Brush CrosshairsAnnotationXAxisBackground
        {
            // Brush is a reference type, so this returns the stored instance. If that brush is
            // frozen, changing its colour throws; assigning a fresh brush is the way to recolour.
            get { return (Brush)GetValue(CrosshairsAnnotationXAxisBackgroundProperty); }
            set
            {
                SetValue(CrosshairsAnnotationXAxisBackgroundProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the precision of the x axis crosshair annotation - will be overriden if CrosshairsAnnotationXAxisFormatString is set
        /// </summary>
        public int CrosshairsAnnotationXAxisPrecision
        {
            // Unboxing requires exactly a boxed int; a stored long or double throws
            // InvalidCastException instead of being converted.
            get { return (int)GetValue(CrosshairsAnnotationXAxisPrecisionProperty); }
            set
            {
                // This setter checks no range. Any limit on precision has to come from the
                // property's registration or from the code that formats the label.
                SetValue(CrosshairsAnnotationXAxisPrecisionProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the color of the text in the crosshair annotation
        /// </summary>
        public Brush CrosshairsAnnotationXAxisTextColor
        {
            get { return (Brush)GetValue(CrosshairsAnnotationXAxisTextColorProperty); }
            set
            {
                SetValue(CrosshairsAnnotationXAxisTextColorProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the fill color of the y axis annotation for the crosshairs
        /// </summary>
        public Brush CrosshairsAnnotationYAxisBackground
        {
            get { return (Brush)GetValue(CrosshairsAnnotationYAxisBackgroundProperty); }
            set
            {
                SetValue(CrosshairsAnnotationYAxisBackgroundProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the precision of the y axis crosshair annotation - will be overriden if CrosshairsAnnotationYAxisFormatString is set
        /// </summary>
        public int CrosshairsAnnotationYAxisPrecision
        {
            get { return (int)GetValue(CrosshairsAnnotationYAxisPrecisionProperty); }
            set
            {
                SetValue(CrosshairsAnnotationYAxisPrecisionProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the color of the text in the crosshair annotation
        /// </summary>
        public Brush CrosshairsAnnotationYAxisTextColor
        {
            get { return (Brush)GetValue(CrosshairsAnnotationYAxisTextColorProperty); }
            set
            {
                SetValue(CrosshairsAnnotationYAxisTextColorProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets whether the crosshairs display will be applied to the plot area lying within range of either axis, or only as a band across the whole plot area
        /// </summary>
        public CrosshairsDisplayMode CrosshairsDisplayMode
        {
            get { return (CrosshairsDisplayMode)GetValue(CrosshairsDisplayModeProperty); }
            set
            {
                SetValue(CrosshairsDisplayModeProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the line stroke
        /// </summary>
        public Brush CrosshairsLineHorizontalStroke
        {
            get { return (Brush)GetValue(CrosshairsLineHorizontalStrokeProperty); }
            set
            {
                SetValue(CrosshairsLineHorizontalStrokeProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the line thickness (aka stroke thickness)
        /// </summary>
        public double CrosshairsLineThickness
        {
            // Unboxing to double fails on a boxed int, so code that writes this property through
            // SetValue must pass 2.0, not 2.
            get { return (double)GetValue(CrosshairsLineThicknessProperty); }
            set
            {
                SetValue(CrosshairsLineThicknessProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the line stroke
        /// </summary>
        public Brush CrosshairsLineVerticalStroke
        {
            get { return (Brush)GetValue(CrosshairsLineVerticalStrokeProperty); }
            set
            {
                SetValue(CrosshairsLineVerticalStrokeProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets whether the crosshairs annotation snaps to the data or not
        /// </summary>
        public bool CrosshairsSnapToData
        {
            get { return (bool)GetValue(CrosshairsSnapToDataProperty); }
            set
            {
                SetValue(CrosshairsSnapToDataProperty, value);
            }
        }

        #endregion // Crosshairs

        #region Data Tooltips

        /// <summary>
        /// Gets or sets the margin for the badge row.
        /// </summary>
        public Thickness DataToolTipBadgeMargin
        {
            get
            {
                // Thickness is a struct, so this getter yields a copy. C# rejects
                // DataToolTipBadgeMargin.Left = 4 outright, and editing a local copy changes
                // nothing until the whole value is assigned back, e.g. var m =
                // DataToolTipBadgeMargin; m.Left = 4; DataToolTipBadgeMargin = m.
                return (Thickness)GetValue(DataToolTipBadgeMarginProperty);
            }
            set
            {
                SetValue(DataToolTipBadgeMarginProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the shape used in the badges for the items in the data tooltip
        /// </summary>
        public LegendItemBadgeShape DataToolTipBadgeShape
        {
            get
            {
                return (LegendItemBadgeShape)GetValue(DataToolTipBadgeShapeProperty);
            }
            set
            {
                SetValue(DataToolTipBadgeShapeProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the (x) offset for the data tooltip when its position mode is Default
        /// </summary>
        public double DataToolTipDefaultPositionOffsetX
        {
            get
            {
                return (double)GetValue(DataToolTipDefaultPositionOffsetXProperty);
            }
            set
            {
                // NaN and infinities pass through this setter unchecked, like any other double.
                SetValue(DataToolTipDefaultPositionOffsetXProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the (y) offset for the data tooltip when its position mode is Default
        /// </summary>
        public double DataToolTipDefaultPositionOffsetY
        {
            get
            {
                return (double)GetValue(DataToolTipDefaultPositionOffsetYProperty);
            }
            set
            {
                SetValue(DataToolTipDefaultPositionOffsetYProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the names of data columns which should not be displayed in the data tooltip
        /// </summary>
        [TypeConverter(typeof(StringArrayConverter))]
        public string[] DataToolTipExcludedColumns
        {
            get
            {
                // The cast hands back the stored array itself, not a copy. Editing its elements in
                // place changes what every reader sees but raises no property change, because the
                // property system never learns of the edit.
                return (string[])GetValue(DataToolTipExcludedColumnsProperty);
            }
            set
            {
                // The property system treats a value equal to the current one as no change, and
                // arrays compare by reference. Reassigning the same edited instance therefore
                // notifies nobody; assign a new array for the change to take effect.
                SetValue(DataToolTipExcludedColumnsProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the names of series which should not be displayed in the data tooltip
        /// </summary>
        [TypeConverter(typeof(StringArrayConverter))]
        public string[] DataToolTipExcludedSeries
        {
            get
            {
                return (string[])GetValue(DataToolTipExcludedSeriesProperty);
            }
            set
            {
                SetValue(DataToolTipExcludedSeriesProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the x mode for positioning the data tooltip when its position mode is Grouped
        /// </summary>
        public DataTooltipGroupedPositionX DataToolTipGroupedPositionModeX
        {
            get
            {
                return (DataTooltipGroupedPositionX)GetValue(DataToolTipGroupedPositionModeXProperty);
            }
            set
            {
                SetValue(DataToolTipGroupedPositionModeXProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the y mode for positioning the data tooltip when its position mode is Grouped
        /// </summary>
        public DataTooltipGroupedPositionY DataToolTipGroupedPositionModeY
        {
            get
            {
                return (DataTooltipGroupedPositionY)GetValue(DataToolTipGroupedPositionModeYProperty);
            }
            set
            {
                SetValue(DataToolTipGroupedPositionModeYProperty, value);
            }
        }

        /// <summary>
        /// Sets the grouping mode for the underlying XamDataTooltip.
        /// </summary>
        public DataToolTipLayerGroupingMode DataToolTipGroupingMode
        {
            get
            {
                return (DataToolTipLayerGroupingMode)GetValue(DataToolTipGroupingModeProperty);
            }
            set
            {
                SetValue(DataToolTipGroupingModeProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the margin for the group row.
        /// </summary>
        public Thickness DataToolTipGroupRowMargin
        {
            get
            {
                return (Thickness)GetValue(DataToolTipGroupRowMarginProperty);
            }
            set
            {
                SetValue(DataToolTipGroupRowMarginProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets whether the group row should display in the data tooltip
        /// </summary>
        public bool DataToolTipGroupRowVisible
        {
            get
            {
                return (bool)GetValue(DataToolTipGroupRowVisibleProperty);
            }
            set
            {
                SetValue(DataToolTipGroupRowVisibleProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the text color of the group name
        /// </summary>
        public Brush DataToolTipGroupTextColor
        {
            get
            {
                return (Brush)GetValue(DataToolTipGroupTextColorProperty);
            }
            set
            {
                SetValue(DataToolTipGroupTextColorProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontFamily of the group name
        /// </summary>
        public FontFamily DataToolTipGroupTextFontFamily
        {
            get
            {
                // FontFamily is a reference type and null passes through this getter unchanged.
                return (FontFamily)GetValue(DataToolTipGroupTextFontFamilyProperty);
            }
            set
            {
                SetValue(DataToolTipGroupTextFontFamilyProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontSize of the group name.
        /// </summary>
        public double DataToolTipGroupTextFontSize
        {
            get
            {
                // No check here keeps the size positive, so zero or a negative number reaches the
                // property system as given.
                return (double)GetValue(DataToolTipGroupTextFontSizeProperty);
            }
            set
            {
                SetValue(DataToolTipGroupTextFontSizeProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontStyle of the group name
        /// </summary>
        public FontStyle DataToolTipGroupTextFontStyle
        {
            get
            {
                // FontStyle is a struct that compares by value, so assigning the same style twice
                // counts as a single change.
                return (FontStyle)GetValue(DataToolTipGroupTextFontStyleProperty);
            }
            set
            {
                SetValue(DataToolTipGroupTextFontStyleProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontWeight of the group name
        /// </summary>
        public FontWeight DataToolTipGroupTextFontWeight
        {
            get
            {
                // FontWeight is a struct compared by its numeric weight, so reassigning an equal
                // weight raises no change.
                return (FontWeight)GetValue(DataToolTipGroupTextFontWeightProperty);
            }
            set
            {
                SetValue(DataToolTipGroupTextFontWeightProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the margin for the group name.
        /// </summary>
        public Thickness DataToolTipGroupTextMargin
        {
            get
            {
                return (Thickness)GetValue(DataToolTipGroupTextMarginProperty);
            }
            set
            {
                SetValue(DataToolTipGroupTextMarginProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the correct culture to use when formatting the general values in the data tooltip.
        /// </summary>
        public string DataToolTipHeaderFormatCulture
        {
            // The culture is kept as a plain string and is not validated as a culture name here;
            // null passes through unchanged.
            get { return (string)GetValue(DataToolTipHeaderFormatCultureProperty); }
            set
            {
                SetValue(DataToolTipHeaderFormatCultureProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the mode to use when formatting a date in the data tooltip.
        /// </summary>
        public DataLegendHeaderDateMode DataToolTipHeaderFormatDate
        {
            get { return (DataLegendHeaderDateMode)GetValue(DataToolTipHeaderFormatDateProperty); }
            set
            {
                SetValue(DataToolTipHeaderFormatDateProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the format specifiers to use when formatting a number in the data tooltip.
        /// </summary>
        [JsonAPITreatAsCollection("FormatSpecifier")]
        public object[] DataToolTipHeaderFormatSpecifiers
        {
            // Array covariance lets a stored string[] or any other reference-typed array pass this
            // cast. Writing an element of a different type into the returned array then throws
            // ArrayTypeMismatchException. The cast checks only the array, never its elements, so
            // each specifier can be any object, including null.
            get { return (object[])GetValue(DataToolTipHeaderFormatSpecifiersProperty); }
            set
            {
                SetValue(DataToolTipHeaderFormatSpecifiersProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the format string to use when formatting the header values in the data tooltip.
        /// </summary>
        public string DataToolTipHeaderFormatString
        {
            get { return (string)GetValue(DataToolTipHeaderFormatStringProperty); }
            set
            {
                SetValue(DataToolTipHeaderFormatStringProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the mode to use when formatting a time in the data tooltip.
        /// </summary>
        public DataLegendHeaderTimeMode DataToolTipHeaderFormatTime
        {
            get { return (DataLegendHeaderTimeMode)GetValue(DataToolTipHeaderFormatTimeProperty); }
            set
            {
                SetValue(DataToolTipHeaderFormatTimeProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the margin for the header row.
        /// </summary>
        public Thickness DataToolTipHeaderRowMargin
        {
            get
            {
                return (Thickness)GetValue(DataToolTipHeaderRowMarginProperty);
            }
            set
            {
                SetValue(DataToolTipHeaderRowMarginProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets whether the header row should display in the data tooltip
        /// </summary>
        public bool DataToolTipHeaderRowVisible
        {
            get
            {
                return (bool)GetValue(DataToolTipHeaderRowVisibleProperty);
            }
            set
            {
                SetValue(DataToolTipHeaderRowVisibleProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the text to display as the header of the data tooltip
        /// </summary>
        public string DataToolTipHeaderText
        {
            get
            {
                // Null passes through this getter as is; no substitute text is supplied here.
                return (string)GetValue(DataToolTipHeaderTextProperty);
            }
            set
            {
                SetValue(DataToolTipHeaderTextProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the text color of the header name
        /// </summary>
        public Brush DataToolTipHeaderTextColor
        {
            get
            {
                return (Brush)GetValue(DataToolTipHeaderTextColorProperty);
            }
            set
            {
                SetValue(DataToolTipHeaderTextColorProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontFamily of the header name
        /// </summary>
        public FontFamily DataToolTipHeaderTextFontFamily
        {
            get
            {
                return (FontFamily)GetValue(DataToolTipHeaderTextFontFamilyProperty);
            }
            set
            {
                SetValue(DataToolTipHeaderTextFontFamilyProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontSize of the header name
        /// </summary>
        public double DataToolTipHeaderTextFontSize
        {
            get
            {
                return (double)GetValue(DataToolTipHeaderTextFontSizeProperty);
            }
            set
            {
                SetValue(DataToolTipHeaderTextFontSizeProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontStyle of the header name
        /// </summary>
        public FontStyle DataToolTipHeaderTextFontStyle
        {
            get
            {
                return (FontStyle)GetValue(DataToolTipHeaderTextFontStyleProperty);
            }
            set
            {
                SetValue(DataToolTipHeaderTextFontStyleProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontWeight of the header name
        /// </summary>
        public FontWeight DataToolTipHeaderTextFontWeight
        {
            get
            {
                return (FontWeight)GetValue(DataToolTipHeaderTextFontWeightProperty);
            }
            set
            {
                SetValue(DataToolTipHeaderTextFontWeightProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the margin for the header text.
        /// </summary>
        public Thickness DataToolTipHeaderTextMargin
        {
            get
            {
                return (Thickness)GetValue(DataToolTipHeaderTextMarginProperty);
            }
            set
            {
                SetValue(DataToolTipHeaderTextMarginProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the names of data columns which should be displayed in the data tooltip
        /// </summary>
        [TypeConverter(typeof(StringArrayConverter))]
        public string[] DataToolTipIncludedColumns
        {
            get
            {
                return (string[])GetValue(DataToolTipIncludedColumnsProperty);
            }
            set
            {
                // Included and excluded lists are stored independently. A name placed in both
                // stays in both, and nothing here reconciles the two.
                SetValue(DataToolTipIncludedColumnsProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the names of series which should be displayed in the data tooltip
        /// </summary>
        [TypeConverter(typeof(StringArrayConverter))]
        public string[] DataToolTipIncludedSeries
        {
            get
            {
                return (string[])GetValue(DataToolTipIncludedSeriesProperty);
            }
            set
            {
                SetValue(DataToolTipIncludedSeriesProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the mode to use for displaying the labels in the data tooltip.
        /// </summary>
        public DataLegendLabelMode DataToolTipLabelDisplayMode
        {
            get { return (DataLegendLabelMode)GetValue(DataToolTipLabelDisplayModeProperty); }
            set
            {
                SetValue(DataToolTipLabelDisplayModeProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the text color of the series name
        /// </summary>
        public Brush DataToolTipLabelTextColor
        {
            get
            {
                return (Brush)GetValue(DataToolTipLabelTextColorProperty);
            }
            set
            {
                SetValue(DataToolTipLabelTextColorProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontFamily of the series name
        /// </summary>
        public FontFamily DataToolTipLabelTextFontFamily
        {
            get
            {
                return (FontFamily)GetValue(DataToolTipLabelTextFontFamilyProperty);
            }
            set
            {
                SetValue(DataToolTipLabelTextFontFamilyProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontSize of the label text.
        /// </summary>
        public double DataToolTipLabelTextFontSize
        {
            get
            {
                return (double)GetValue(DataToolTipLabelTextFontSizeProperty);
            }
            set
            {
                SetValue(DataToolTipLabelTextFontSizeProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontStyle of the series name
        /// </summary>
        public FontStyle DataToolTipLabelTextFontStyle
        {
            get
            {
                return (FontStyle)GetValue(DataToolTipLabelTextFontStyleProperty);
            }
            set
            {
                SetValue(DataToolTipLabelTextFontStyleProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontWeight of the series name
        /// </summary>
        public FontWeight DataToolTipLabelTextFontWeight
        {
            get
            {
                return (FontWeight)GetValue(DataToolTipLabelTextFontWeightProperty);
            }
            set
            {
                SetValue(DataToolTipLabelTextFontWeightProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the margin for the label text.
        /// </summary>
        public Thickness DataToolTipLabelTextMargin
        {
            get
            {
                return (Thickness)GetValue(DataToolTipLabelTextMarginProperty);
            }
            set
            {
                SetValue(DataToolTipLabelTextMarginProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the (x) offset for the data tooltip when its position mode is Proportional
        /// </summary>
        public double DataToolTipPositionOffsetX
        {
            get
            {
                return (double)GetValue(DataToolTipPositionOffsetXProperty);
            }
            set
            {
                // These offsets are stored apart from the Default-mode offsets, so changing one
                // pair leaves the other untouched.
                SetValue(DataToolTipPositionOffsetXProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the (y) offset for the data tooltip when its position mode is Proportional
        /// </summary>
        public double DataToolTipPositionOffsetY
        {
            get
            {
                return (double)GetValue(DataToolTipPositionOffsetYProperty);
            }
            set
            {
                SetValue(DataToolTipPositionOffsetYProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets whether the appearance of the data tooltip should be updated when the series data changes.
        /// </summary>
        public bool DataToolTipShouldUpdateWhenSeriesDataChanges
        {
            // Reads and writes only the stored flag; nothing in this accessor itself reacts to
            // series data.
            get { return (bool)GetValue(DataToolTipShouldUpdateWhenSeriesDataChangesProperty); }
            set 
            { 
                SetValue(DataToolTipShouldUpdateWhenSeriesDataChangesProperty, value); 
            }
        }

        /// <summary>
        /// Gets or sets the text of the data tooltip's label
        /// </summary>
        public string DataToolTipSummaryLabelText
        {
            get
            {
                return (string)GetValue(DataToolTipSummaryLabelTextProperty);
            }
            set
            {
                SetValue(DataToolTipSummaryLabelTextProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the text color for the summary label
        /// </summary>
        public Brush DataToolTipSummaryLabelTextColor
        {
            get
            {
                return (Brush)GetValue(DataToolTipSummaryLabelTextColorProperty);
            }
            set
            {
                SetValue(DataToolTipSummaryLabelTextColorProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontFamily for the summary label
        /// </summary>
        public FontFamily DataToolTipSummaryLabelTextFontFamily
        {
            get
            {
                return (FontFamily)GetValue(DataToolTipSummaryLabelTextFontFamilyProperty);
            }
            set
            {
                SetValue(DataToolTipSummaryLabelTextFontFamilyProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontSize for the label text
        /// </summary>
        public double DataToolTipSummaryLabelTextFontSize
        {
            get
            {
                return (double)GetValue(DataToolTipSummaryLabelTextFontSizeProperty);
            }
            set
            {
                SetValue(DataToolTipSummaryLabelTextFontSizeProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontStyle of the summary label
        /// </summary>
        public FontStyle DataToolTipSummaryLabelTextFontStyle
        {
            get
            {
                return (FontStyle)GetValue(DataToolTipSummaryLabelTextFontStyleProperty);
            }
            set
            {
                SetValue(DataToolTipSummaryLabelTextFontStyleProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontWeight of the summary label
        /// </summary>
        public FontWeight DataToolTipSummaryLabelTextFontWeight
        {
            get
            {
                return (FontWeight)GetValue(DataToolTipSummaryLabelTextFontWeightProperty);
            }
            set
            {
                SetValue(DataToolTipSummaryLabelTextFontWeightProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the margin for the summary row and labels.
        /// </summary>
        public Thickness DataToolTipSummaryRowMargin
        {
            get
            {
                return (Thickness)GetValue(DataToolTipSummaryRowMarginProperty);
            }
            set
            {
                SetValue(DataToolTipSummaryRowMarginProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the text of the data tooltip's title
        /// </summary>
        public string DataToolTipSummaryTitleText
        {
            get
            {
                // Kept separately from DataToolTipSummaryLabelText and
                // DataToolTipSummaryUnitsText; each string is stored and returned on its own.
                return (string)GetValue(DataToolTipSummaryTitleTextProperty);
            }
            set
            {
                SetValue(DataToolTipSummaryTitleTextProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the text color for the title
        /// </summary>
        public Brush DataToolTipSummaryTitleTextColor
        {
            get
            {
                return (Brush)GetValue(DataToolTipSummaryTitleTextColorProperty);
            }
            set
            {
                SetValue(DataToolTipSummaryTitleTextColorProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontFamily for the title
        /// </summary>
        public FontFamily DataToolTipSummaryTitleTextFontFamily
        {
            get
            {
                return (FontFamily)GetValue(DataToolTipSummaryTitleTextFontFamilyProperty);
            }
            set
            {
                SetValue(DataToolTipSummaryTitleTextFontFamilyProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontSize for the title text
        /// </summary>
        public double DataToolTipSummaryTitleTextFontSize
        {
            get
            {
                return (double)GetValue(DataToolTipSummaryTitleTextFontSizeProperty);
            }
            set
            {
                SetValue(DataToolTipSummaryTitleTextFontSizeProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontStyle of the title
        /// </summary>
        public FontStyle DataToolTipSummaryTitleTextFontStyle
        {
            get
            {
                return (FontStyle)GetValue(DataToolTipSummaryTitleTextFontStyleProperty);
            }
            set
            {
                SetValue(DataToolTipSummaryTitleTextFontStyleProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontWeight of the title
        /// </summary>
        public FontWeight DataToolTipSummaryTitleTextFontWeight
        {
            get
            {
                return (FontWeight)GetValue(DataToolTipSummaryTitleTextFontWeightProperty);
            }
            set
            {
                SetValue(DataToolTipSummaryTitleTextFontWeightProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the margin for the summary title.
        /// </summary>
        public Thickness DataToolTipSummaryTitleTextMargin
        {
            get
            {
                // Thickness is a struct, so this getter yields a copy. A change to one side must
                // be assigned back as a whole value.
                return (Thickness)GetValue(DataToolTipSummaryTitleTextMarginProperty);
            }
            set
            {
                SetValue(DataToolTipSummaryTitleTextMarginProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the type of summary label to display.
        /// </summary>
        public DataLegendSummaryType DataToolTipSummaryType
        {
            get
            {
                return (DataLegendSummaryType)GetValue(DataToolTipSummaryTypeProperty);
            }
            set
            {
                // The enum is stored as given, and no other summary property changes when this one
                // does.
                SetValue(DataToolTipSummaryTypeProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the text of the data tooltip's units
        /// </summary>
        public string DataToolTipSummaryUnitsText
        {
            get
            {
                return (string)GetValue(DataToolTipSummaryUnitsTextProperty);
            }
            set
            {
                SetValue(DataToolTipSummaryUnitsTextProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the text color for the summary units
        /// </summary>
        public Brush DataToolTipSummaryUnitsTextColor
        {
            get
            {
                return (Brush)GetValue(DataToolTipSummaryUnitsTextColorProperty);
            }
            set
            {
                SetValue(DataToolTipSummaryUnitsTextColorProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontFamily for the summary
        /// </summary>
        public FontFamily DataToolTipSummaryUnitsTextFontFamily
        {
            get
            {
                return (FontFamily)GetValue(DataToolTipSummaryUnitsTextFontFamilyProperty);
            }
            set
            {
                SetValue(DataToolTipSummaryUnitsTextFontFamilyProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontSize for the summary's text
        /// </summary>
        public double DataToolTipSummaryUnitsTextFontSize
        {
            get
            {
                return (double)GetValue(DataToolTipSummaryUnitsTextFontSizeProperty);
            }
            set
            {
                SetValue(DataToolTipSummaryUnitsTextFontSizeProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontStyle for the summary
        /// </summary>
        public FontStyle DataToolTipSummaryUnitsTextFontStyle
        {
            get
            {
                return (FontStyle)GetValue(DataToolTipSummaryUnitsTextFontStyleProperty);
            }
            set
            {
                SetValue(DataToolTipSummaryUnitsTextFontStyleProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontWeight for the summary
        /// </summary>
        public FontWeight DataToolTipSummaryUnitsTextFontWeight
        {
            get
            {
                return (FontWeight)GetValue(DataToolTipSummaryUnitsTextFontWeightProperty);
            }
            set
            {
                SetValue(DataToolTipSummaryUnitsTextFontWeightProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the text color for the summary value
        /// </summary>
        public Brush DataToolTipSummaryValueTextColor
        {
            get
            {
                return (Brush)GetValue(DataToolTipSummaryValueTextColorProperty);
            }
            set
            {
                SetValue(DataToolTipSummaryValueTextColorProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontFamily for the summary value
        /// </summary>
        public FontFamily DataToolTipSummaryValueTextFontFamily
        {
            get
            {
                return (FontFamily)GetValue(DataToolTipSummaryValueTextFontFamilyProperty);
            }
            set
            {
                SetValue(DataToolTipSummaryValueTextFontFamilyProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontSize for the summary's text
        /// </summary>
        public double DataToolTipSummaryValueTextFontSize
        {
            get
            {
                return (double)GetValue(DataToolTipSummaryValueTextFontSizeProperty);
            }
            set
            {
                SetValue(DataToolTipSummaryValueTextFontSizeProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontStyle for the summary
        /// </summary>
        public FontStyle DataToolTipSummaryValueTextFontStyle
        {
            get
            {
                return (FontStyle)GetValue(DataToolTipSummaryValueTextFontStyleProperty);
            }
            set
            {
                SetValue(DataToolTipSummaryValueTextFontStyleProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontWeight for the summary
        /// </summary>
        public FontWeight DataToolTipSummaryValueTextFontWeight
        {
            get
            {
                return (FontWeight)GetValue(DataToolTipSummaryValueTextFontWeightProperty);
            }
            set
            {
                SetValue(DataToolTipSummaryValueTextFontWeightProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the text color of the title text
        /// </summary>
        public Brush DataToolTipTitleTextColor
        {
            get
            {
                return (Brush)GetValue(DataToolTipTitleTextColorProperty);
            }
            set
            {
                SetValue(DataToolTipTitleTextColorProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontFamily of the title text
        /// </summary>
        public FontFamily DataToolTipTitleTextFontFamily
        {
            get
            {
                return (FontFamily)GetValue(DataToolTipTitleTextFontFamilyProperty);
            }
            set
            {
                SetValue(DataToolTipTitleTextFontFamilyProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontSize of the title text.
        /// </summary>
        public double DataToolTipTitleTextFontSize
        {
            get
            {
                return (double)GetValue(DataToolTipTitleTextFontSizeProperty);
            }
            set
            {
                SetValue(DataToolTipTitleTextFontSizeProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontStyle of the title text
        /// </summary>
        public FontStyle DataToolTipTitleTextFontStyle
        {
            get
            {
                return (FontStyle)GetValue(DataToolTipTitleTextFontStyleProperty);
            }
            set
            {
                SetValue(DataToolTipTitleTextFontStyleProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontWeight of the title text
        /// </summary>
        public FontWeight DataToolTipTitleTextFontWeight
        {
            get
            {
                return (FontWeight)GetValue(DataToolTipTitleTextFontWeightProperty);
            }
            set
            {
                SetValue(DataToolTipTitleTextFontWeightProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the margin for the title text.
        /// </summary>
        public Thickness DataToolTipTitleTextMargin
        {
            get
            {
                return (Thickness)GetValue(DataToolTipTitleTextMarginProperty);
            }
            set
            {
                SetValue(DataToolTipTitleTextMarginProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the mode to use when formatting the unit text in the data tooltip.
        /// </summary>
        public DataLegendUnitsMode DataToolTipUnitsDisplayMode
        {
            get { return (DataLegendUnitsMode)GetValue(DataToolTipUnitsDisplayModeProperty); }
            set
            {
                SetValue(DataToolTipUnitsDisplayModeProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the text to use when formatting the units in the data tooltip.
        /// </summary>
        public string DataToolTipUnitsText
        {
            // Kept separately from DataToolTipSummaryUnitsText, so setting one does not fill in
            // the other.
            get { return (string)GetValue(DataToolTipUnitsTextProperty); }
            set
            {
                SetValue(DataToolTipUnitsTextProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the text color of the units text
        /// </summary>
        public Brush DataToolTipUnitsTextColor
        {
            get
            {
                return (Brush)GetValue(DataToolTipUnitsTextColorProperty);
            }
            set
            {
                SetValue(DataToolTipUnitsTextColorProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontFamily of the units text
        /// </summary>
        public FontFamily DataToolTipUnitsTextFontFamily
        {
            get
            {
                return (FontFamily)GetValue(DataToolTipUnitsTextFontFamilyProperty);
            }
            set
            {
                SetValue(DataToolTipUnitsTextFontFamilyProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontSize of the units text.
        /// </summary>
        public double DataToolTipUnitsTextFontSize
        {
            get
            {
                return (double)GetValue(DataToolTipUnitsTextFontSizeProperty);
            }
            set
            {
                SetValue(DataToolTipUnitsTextFontSizeProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontStyle of the units text
        /// </summary>
        public FontStyle DataToolTipUnitsTextFontStyle
        {
            get
            {
                return (FontStyle)GetValue(DataToolTipUnitsTextFontStyleProperty);
            }
            set
            {
                SetValue(DataToolTipUnitsTextFontStyleProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the FontWeight of the units text
        /// </summary>
        public FontWeight DataToolTipUnitsTextFontWeight
        {
            get
            {
                return (FontWeight)GetValue(DataToolTipUnitsTextFontWeightProperty);
            }
            set
            {
                SetValue(DataToolTipUnitsTextFontWeightProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the margin for the units text.
        /// </summary>
        public Thickness DataToolTipUnitsTextMargin
        {
            get
            {
                return (Thickness)GetValue(DataToolTipUnitsTextMarginProperty);
            }
            set
            {
                SetValue(DataToolTipUnitsTextMarginProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the mode to use when abbreviating the values in the data tooltip.
        /// </summary>
        public DataAbbreviationMode DataToolTipValueFormatAbbreviation
        {
            // The enum is unboxed as stored, so a numeric value with no named member survives the
            // cast.
            get { return (DataAbbreviationMode)GetValue(DataToolTipValueFormatAbbreviationProperty); }
            set
            {
                SetValue(DataToolTipValueFormatAbbreviationProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the correct culture to use when formatting the values in the data tooltip.
        /// </summary>
        public string DataToolTipValueFormatCulture
        {
            // Stored independently of the header culture, so header and value text can be
            // formatted under different cultures.
            get { return (string)GetValue(DataToolTipValueFormatCultureProperty); }
            set
            {
                SetValue(DataToolTipValueFormatCultureProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the max fractions to use when formatting a number in the data tooltip.
        /// </summary>
        public int DataToolTipValueFormatMaxFractions
        {
            get { return (int)GetValue(DataToolTipValueFormatMaxFractionsProperty); }
            set
            {
                // This setter checks no range; a negative count is stored exactly as passed.
                SetValue(DataToolTipValueFormatMaxFractionsProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the min fractions to use when formatting a number in the data tooltip.
        /// </summary>
        public int DataToolTipValueFormatMinFractions
        {
            // Min and max fractions are stored independently, and nothing here keeps MinFractions
            // at or below MaxFractions. For example, min 4 with max 2 is accepted as given.
            get { return (int)GetValue(DataToolTipValueFormatMinFractionsProperty); }
            set
            {
                SetValue(DataToolTipValueFormatMinFractionsProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the mode to use when formatting the value in the data tooltip.
        /// </summary>
        public DataLegendValueMode DataToolTipValueFormatMode
        {
            get { return (DataLegendValueMode)GetValue(DataToolTipValueFormatModeProperty); }
            set
            {
                SetValue(DataToolTipValueFormatModeProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the format specifiers to use when formatting a number in the data tooltip.
        /// </summary>
        [JsonAPITreatAsCollection("FormatSpecifier")]
        public object[] DataToolTipValueFormatSpecifiers
        {
            // Same covariance rule as the header specifiers: this cast accepts any reference-typed
            // array and checks no element. Storing an element of the wrong type into a covariant
            // array throws ArrayTypeMismatchException.
            get { return (object[])GetValue(DataToolTipValueFormatSpecifiersProperty); }
            set
            {
                SetValue(DataToolTipValueFormatSpecifiersProperty, value);
            }
        }

        #endregion // Data Tooltips

        #endregion // Properties
    }
}
