/*
 * Holds the shared state of an abstract chart type built around a XamDataChart, and leaves the
 * chart-specific work to subclasses: the XamDomainChart factory, the supported series and adapter
 * rules, series and axis building, axis walking and marker application. Most of the body pairs a
 * private backing field with a string constant whose value equals the property name. Those strings
 * are the form PropertyChangedEventArgs carries for INotifyPropertyChanged, which the class
 * implements. The pairs are grouped by feature: data tooltips, sorting, grouping, filtering and
 * summaries, selection and focus, brushes and markers, callouts, crosshairs, scrollbars, titles
 * and transitions. Until assigned, every field keeps its C# default: null references, false flags,
 * zero-valued enums.
 */
using System.Windows.Media.Animation;
using Infragistics.Reveal.Controls.Charts.DataAdapters;
using Infragistics.Reveal.Controls.DataSource;
using System.Windows.Markup;
using System;
using System.Collections.Generic;
using System.Collections.Concurrent;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using Infragistics.Reveal.AnalyticsObjects;
using Infragistics.Reveal.Controls.ParameterSystem;
using Infragistics.Reveal.Controls.Toolbar;
using Infragistics.Reveal.Controls.Toolbar.ToolbarButtons;
using Infragistics.Reveal.Controls.Toolbar.ToolbarButtons.ToolbarDropDownButtons.ToolbarMenuItems;
using Infragistics.Reveal.Core;
using Infragistics.Reveal.RuntimeManagers;

namespace Infragistics.Reveal.Controls.Charts
{
    /// <summary>
    /// Represents a chart based on a <see cref="XamDataChart"/> control.
    /// </summary>
    
    [WpfWidget("XamDomainChart")]
    [WidgetElement]
    [XamWidget("DomainChartView")]
    [XamWrapperWidget("XamDomainChart")]
    [XamWrapper]
    [WidgetDependencyProperty]
    [WFWidget("UltraDomainChart", IsLicensed = true)]
    [Widget]
    [TSImportModule("igniteui-core/type", "TypeRegistrar")]
    [TSImportModule("igniteui-core/ObservableColorCollection", "ObservableColorCollection")]
    [JsonAPIMainWidget]
    [JAVAMainWidget]
    [SwiftMainWidget]    
    internal abstract partial class DomainChart : IWidgetInternalObject, INotifyPropertyChanged, IDataLegendTarget, IToolbarTarget
    {
        #region Properties

        #region Attachments

        /// <summary>
        /// Typed as XamDomainChart, the same type the abstract CreateExternalObject factory
        /// returns, so any subclass's factory result fits here. Being internal, any code in the
        /// assembly can read or replace it, and it stays null until something assigns it.
        /// </summary>
        internal XamDomainChart ExternalObject;

        #region Properties

        /// <summary>
        /// The value equals the member name it labels, which is the string form
        /// PropertyChangedEventArgs expects. Being protected, subclasses can reuse the one literal,
        /// so the sender and any listener cannot drift apart through a typo in a copied string.
        /// </summary>
        protected const string DataChartPropertyName = "DataChart";

        /// <summary>
        /// Reference to the wrapped XamDataChart; as a reference field it reads null until
        /// assigned, so any code that can run before setup has to allow for null.
        /// </summary>
        private XamDataChart _DataChart;
        #endregion

        #endregion
        #endregion

        /// <summary>
        /// Starts false, as every C# bool field does; it is kept apart from _isDestroyed, so either
        /// state can be recorded without the other being set.
        /// </summary>
        private bool _isDetached;

        /// <summary>
        /// Starts false; a separate flag from _isDetached, so being destroyed and being detached
        /// are never inferred from each other.
        /// </summary>
        private bool _isDestroyed;


        /// <summary>
        /// Creates the type specific <see cref="XamDomainChart"/>
        /// </summary>
        /// <returns></returns>
        internal abstract XamDomainChart CreateExternalObject();

        #region Constructor

        /// <summary>
        /// Integer counter starting at 0; as a plain int, incrementing past int.MaxValue
        /// (2,147,483,647) wraps to int.MinValue in an unchecked context instead of failing.
        /// </summary>
        private int _seriesID;
        /// <summary>
        /// Explicitly initialized to false, the same value C# would give it anyway; the series flag
        /// and the highlighted-series flag on the next line are independent, so one can be set
        /// while the other is clear.
        /// </summary>
        private bool IsRepopulatingSeries = false;
        /// <summary>
        /// Paired with the highlighted items-source fields (_HighlightedItemsSource,
        /// _ActualHighlightedItemsSource) by name only; its state is separate from
        /// IsRepopulatingSeries, so clearing one leaves the other untouched.
        /// </summary>
        private bool IsRepopulatingHighlightedSeries = false;
        /// <summary>
        /// The field initializer runs for every new instance before any constructor body, building
        /// a fresh AnnotationLayerProxyProvider and keeping only the proxy it returns; the provider
        /// object itself is not stored, so it cannot be asked again later.
        /// </summary>
        private IAnnotationLayerProxy _annotationLayerProxy = new AnnotationLayerProxyProvider().GetAnnotationLayerProxy();


        /// <summary>
        /// Protected, so subclasses can fill or read it; the list is null until assigned, and Color
        /// is the WPF System.Windows.Media.Color from the imported namespace.
        /// </summary>
        protected List<Color>  _defaultPaletteColors;

        

        #endregion

        #region Data Source Support

        /// <summary>
        /// Gets the supported data series list.
        /// 
        /// Overridden by all subclasses 
        /// </summary>
        protected abstract List<DataSeriesType> SupportedDataSeries { get; } 

        /// <summary>
        /// Gets the supported data rules list.
        /// 
        /// Overridden by all subclasses 
        /// </summary>
        protected abstract List<IDataSeriesAdapterRule> SupportedDataRules { get; }

        #endregion


        /// <summary>
        /// Abstract, so each subclass decides which Axis objects are visited and how the subCharts
        /// flag changes that set; work is passed in as an Action&lt;Axis&gt; callback, so callers
        /// never receive an axis collection they could modify.
        /// </summary>
        protected abstract void ForAllAxes(Action<Axis> action, bool subCharts);


        #region Legend

        /// <summary>
        /// The attached legend is held through the IDataLegend interface and starts null, while
        /// _isLegendAttached below starts false; attachment is therefore recorded in two fields
        /// that must be kept in step by whatever sets them.
        /// </summary>
        [WeakAttribute]
        private IDataLegend _attachedLegend;
        private bool _isLegendAttached;

        #endregion

        #region Toolbar
        /// <summary>
        /// No access modifier, so C# makes the field private; typed by interface, it accepts any
        /// IDomainChartToolbarProvider implementation and is null until assigned, alongside the
        /// class's IToolbarTarget implementation.
        /// </summary>
        IDomainChartToolbarProvider _domainChartToolbarProvider;
        #endregion

        #region Methods

        #region Series

        /// <summary>
        /// Gets the series type to use for the given data series
        /// </summary>
        /// <param name="ds"></param>
        protected abstract DataSeriesType GetSeriesType(DataSeries ds);

        /// <summary>
        /// Do the actual creation of the series and assigns all other series properties
        /// </summary>
        protected abstract Series CreateSeries(DataSeries ds, DataSeriesType  resolvedSeries);


        /// <summary>
        /// No body here, so every concrete subclass must say how series are rebuilt from a single
        /// DataSeries; unlike CreateSeries it receives no resolved DataSeriesType, so any
        /// resolution it needs happens inside the override.
        /// </summary>
        protected abstract void  RepopulateSeriesBasedOn(DataSeries ds);       

        /// <summary>
        /// Axis counterpart taking the same DataSeries argument, again left entirely to the
        /// subclass.
        /// </summary>
        protected abstract void RepopulateAxisBasedOn(DataSeries ds);

        /// <summary>
        /// Takes no arguments and returns nothing, so an override can only act on instance state
        /// such as the axes reachable through ForAllAxes.
        /// </summary>
        protected abstract void ResetAxes();

        /// <summary>
        /// Also parameterless; since ResetAxes and CreateAxes are separate abstract members, a
        /// subclass can clear axes and build them independently, and the order in which callers
        /// invoke them decides what survives.
        /// </summary>
        protected abstract void CreateAxes();

        

        /// <summary>
        /// Receives the Series together with an int position, so any choice of marker that varies
        /// by series position is made inside the subclass override.
        /// </summary>
        protected abstract void ApplyMarkers(Series series, int index);

        #endregion

        #endregion

        #region Properties

        #region Public

        #region DataToolTipGroupingMode

        #region Meta

        /// <summary>
        /// Backing value of type DataToolTipLayerGroupingMode; it holds the enum's zero value until
        /// first set.
        /// </summary>
        private DataToolTipLayerGroupingMode _dataToolTipGroupingMode;
        /// <summary>
        /// Private, unlike most DataToolTip name constants in this class, which are internal;
        /// subclasses and other assembly code cannot refer to this name through the constant.
        /// </summary>
        private const string DataToolTipGroupingModePropertyName = "DataToolTipGroupingMode";

        #endregion



        #endregion DataToolTipGroupingMode

        #region DataToolTipPositionOffsetX

        /// <summary>
        /// The X and Y offset names share one region; both are internal, so they are visible across
        /// the assembly but not to outside callers.
        /// </summary>
        internal const string DataToolTipPositionOffsetXPropertyName = "DataToolTipPositionOffsetX";
        internal const string DataToolTipPositionOffsetYPropertyName = "DataToolTipPositionOffsetY";

        #endregion DataToolTipPositionOffsetX

        #region DataToolTipDefaultPositionOffsetX

        /// <summary>
        /// The default-offset names come as separate X and Y constants, each in its own region,
        /// mirroring the plain offset pair above.
        /// </summary>
        internal const string DataToolTipDefaultPositionOffsetXPropertyName = "DataToolTipDefaultPositionOffsetX";

        #endregion DataToolTipDefaultPositionOffsetX

        #region DataToolTipDefaultPositionOffsetY

        internal const string DataToolTipDefaultPositionOffsetYPropertyName = "DataToolTipDefaultPositionOffsetY";

        #endregion DataToolTipDefaultPositionOffsetY

        #region DataToolTipGroupedPositionModeX
        /// <summary>
        /// The enum type is spelled DataTooltipGroupedPositionX with a lower-case t, unlike the
        /// ToolTip spelling used in the property names.
        /// </summary>
        private DataTooltipGroupedPositionX _dataToolTipGroupedPositionX;

        /// <summary>
        /// The name string includes "Mode" while the backing field above does not, so notifications
        /// for this value should be matched against this constant rather than a name built from the
        /// field.
        /// </summary>
        internal const string DataToolTipGroupedPositionModeXPropertyName = "DataToolTipGroupedPositionModeX";

        #endregion

        #region DataToolTipGroupedPositionModeY
        /// <summary>
        /// Vertical counterpart of the grouped-position field, with its own enum type,
        /// DataTooltipGroupedPositionY.
        /// </summary>
        private DataTooltipGroupedPositionY _dataToolTipGroupedPositionY;

        /// <summary>
        /// Like the X constant, this one carries "Mode" in its string while the backing field omits
        /// it.
        /// </summary>
        internal const string DataToolTipGroupedPositionModeYPropertyName = "DataToolTipGroupedPositionModeY";

        #endregion

        #region DataToolTipShouldUpdateWhenSeriesDataChanges

        /// <summary>
        /// Internal name string for the flag that ties tooltip updates to series data changes.
        /// </summary>
        internal const string DataToolTipShouldUpdateWhenSeriesDataChangesPropertyName = "DataToolTipShouldUpdateWhenSeriesDataChanges";

        #endregion DataToolTipShouldUpdateWhenSeriesDataChanges

        #region DataToolTipIncludedSeries

        /// <summary>
        /// A string array, null until assigned; C# arrays permit duplicates, null elements and
        /// empty strings, so none of those is excluded by the field itself.
        /// </summary>
        private string[] _dataToolTipIncludedSeries;
        internal const string DataToolTipIncludedSeriesPropertyName = "DataToolTipIncludedSeries";

        #endregion DataToolTipIncludedSeries

        #region DataToolTipExcludedSeries

        /// <summary>
        /// Excluded-series list kept as an array separate from the included one, so nothing in the
        /// fields stops the same entry from appearing in both.
        /// </summary>
        private string[] _dataToolTipExcludedSeries;
        internal const string DataToolTipExcludedSeriesPropertyName = "DataToolTipExcludedSeries";

        #endregion DataToolTipExcludedSeries

        #region DataToolTipIncludedProperties

        /// <summary>
        /// The region is labelled IncludedProperties, but the field and the name string both say
        /// Columns; the constant's value, "DataToolTipIncludedColumns", is the name in effect.
        /// </summary>
        private string[] _dataToolTipIncludedColumns;
        internal const string DataToolTipIncludedColumnsPropertyName = "DataToolTipIncludedColumns";

        #endregion DataToolTipIncludedProperties

        #region DataToolTipExcludedProperties

        /// <summary>
        /// Same mismatch as the included list: the region says ExcludedProperties while the field
        /// and constant say Columns.
        /// </summary>
        private string[] _dataToolTipExcludedColumns;
        internal const string DataToolTipExcludedColumnsPropertyName = "DataToolTipExcludedColumns";

        #endregion DataToolTipExcludedProperties

        #region DataToolTipValueFormatAbbreviation
        /// <summary>
        /// Stores a DataAbbreviationMode; until set it holds that enum's zero value.
        /// </summary>
        private DataAbbreviationMode _dataToolTipValueFormatAbbreviation;

        internal const string DataToolTipValueFormatAbbreviationPropertyName = "DataToolTipValueFormatAbbreviation";

        #endregion

        #region DataToolTipValueFormatMaxFractions

        /// <summary>
        /// The maximum and minimum fraction names are separate constants, so the two limits are
        /// named and set independently.
        /// </summary>
        internal const string DataToolTipValueFormatMaxFractionsPropertyName = "DataToolTipValueFormatMaxFractions";

        #endregion DataToolTipValueFormatMaxFractions

        #region DataToolTipValueFormatMinFractions

        internal const string DataToolTipValueFormatMinFractionsPropertyName = "DataToolTipValueFormatMinFractions";

        #endregion DataToolTipValueFormatMinFractions

        #region DataToolTipValueFormatMode
        /// <summary>
        /// Uses the DataLegendValueMode type; several tooltip fields in this class reuse DataLegend
        /// enums, matching the IDataLegendTarget interface the class implements.
        /// </summary>
        private DataLegendValueMode _dataToolTipValueFormatMode;
        internal const string DataToolTipValueFormatModePropertyName = "DataToolTipValueFormatMode";

        #endregion

        #region DataToolTipValueFormatCulture
        #region Meta

        /// <summary>
        /// Name string for the value-format culture; it sits inside its own Meta region like the
        /// other Meta-grouped names.
        /// </summary>
        internal const string DataToolTipValueFormatCulturePropertyName = "DataToolTipValueFormatCulture";

        #endregion

        #endregion DataToolTipValueFormatCulture

        #region DataToolTipValueFormatUseGrouping

        /// <summary>
        /// Internal name string for the value-format grouping switch.
        /// </summary>
        internal const string DataToolTipValueFormatUseGroupingPropertyName = "DataToolTipValueFormatUseGrouping";

        #endregion DataToolTipValueFormatUseGrouping

        #region DataToolTipValueFormatString

        /// <summary>
        /// Plain string, null until assigned; an empty string is a distinct value from null for any
        /// code that tests it.
        /// </summary>
        private string _dataToolTipValueFormatString;
        internal const string DataToolTipValueFormatStringPropertyName = "DataToolTipValueFormatString";

        #endregion DataToolTipValueFormatString


        #region DataToolTipValueFormatSpecifiers
        #region Meta

        /// <summary>
        /// Declared as object[], so the array can hold elements of mixed types; the compiler checks
        /// nothing about what goes in.
        /// </summary>
        private object[] _dataToolTipValueFormatSpecifiers;
        internal const string DataToolTipValueFormatSpecifiersPropertyName = "DataToolTipValueFormatSpecifiers";

        #endregion

        #endregion DataToolTipValueFormatSpecifiers

        #region DataToolTipValueRowMargin

        /// <summary>
        /// Row margin and row visibility for the value row are separate names, so each can be
        /// changed without the other.
        /// </summary>
        internal const string DataToolTipValueRowMarginPropertyName = "DataToolTipValueRowMargin";

        #endregion DataToolTipValueRowMargin

        #region DataToolTipValueRowVisible

        internal const string DataToolTipValueRowVisiblePropertyName = "DataToolTipValueRowVisible";

        #endregion DataToolTipValueRowVisible

        #region DataToolTipValueTextWhenMissingData

        /// <summary>
        /// Name string for the text shown where value data is missing.
        /// </summary>
        internal const string DataToolTipValueTextWhenMissingDataPropertyName = "DataToolTipValueTextWhenMissingData";

        #endregion DataToolTipValueTextWhenMissingData

        #region DataToolTipValueTextUseSeriesColors
        /// <summary>
        /// Starts false, the C# bool default.
        /// </summary>
        private bool _dataToolTipValueTextUseSeriesColors;

        internal const string DataToolTipValueTextUseSeriesColorsPropertyName = "DataToolTipValueTextUseSeriesColors";

        #endregion

        #region DataToolTipValueTextMargin

        /// <summary>
        /// Internal name string for the value text margin.
        /// </summary>
        internal const string DataToolTipValueTextMarginPropertyName = "DataToolTipValueTextMargin";

        #endregion DataToolTipValueTextMargin

        #region DataToolTipValueTextColor

        #region Meta

        /// <summary>
        /// A WPF Brush reference, null until assigned.
        /// </summary>
        private Brush _dataToolTipValueTextColor;
        internal const string DataToolTipValueTextColorPropertyName = "DataToolTipValueTextColor";

        #endregion

        #endregion DataToolTipValueTextColor

        #region DataToolTipValueTextStyle

        #region Meta

        /// <summary>
        /// FontInfo reference for the value text style; null until assigned.
        /// </summary>
        private FontInfo _dataToolTipValueTextStyle;
        internal const string DataToolTipValueTextStylePropertyName = "DataToolTipValueTextStyle";

        #endregion

        #endregion DataToolTipValueTextStyle

        #region DataToolTipHeaderFormatString

        /// <summary>
        /// Header format string; null until assigned and independent of the value format string.
        /// </summary>
        private string _dataToolTipHeaderFormatString;
        internal const string DataToolTipHeaderFormatStringPropertyName = "DataToolTipHeaderFormatString";

        #endregion DataToolTipHeaderFormatString

        #region DataToolTipHeaderFormatSpecifiers

        /// <summary>
        /// object[] like the value specifiers, so it takes elements of any type.
        /// </summary>
        private object[] _dataToolTipHeaderFormatSpecifiers;
        internal const string DataToolTipHeaderFormatSpecifiersPropertyName = "DataToolTipHeaderFormatSpecifiers";

        #endregion DataToolTipHeaderFormatSpecifiers

        #region DataToolTipHeaderFormatCulture

        /// <summary>
        /// Header culture name, kept apart from the value-format culture name.
        /// </summary>
        internal const string DataToolTipHeaderFormatCulturePropertyName = "DataToolTipHeaderFormatCulture";

        #endregion DataToolTipHeaderFormatCulture

        #region DataToolTipHeaderFormatDate
        /// <summary>
        /// Header date mode uses the DataLegendHeaderDateMode enum and starts at that enum's zero
        /// value.
        /// </summary>
        private DataLegendHeaderDateMode _dataToolTipHeaderFormatDate;

        internal const string DataToolTipHeaderFormatDatePropertyName = "DataToolTipHeaderFormatDate";

        #endregion

        #region DataToolTipHeaderFormatTime
        /// <summary>
        /// Time counterpart of the date mode, with its own DataLegendHeaderTimeMode enum.
        /// </summary>
        private DataLegendHeaderTimeMode _dataToolTipHeaderFormatTime;

        internal const string DataToolTipHeaderFormatTimePropertyName = "DataToolTipHeaderFormatTime";

        #endregion

        #region DataToolTipHeaderText

        /// <summary>
        /// Literal header text; null until assigned.
        /// </summary>
        private string _dataToolTipHeaderText;
        internal const string DataToolTipHeaderTextPropertyName = "DataToolTipHeaderText";

        #endregion DataToolTipHeaderText

        #region DataToolTipHeaderTextColor

        #region Meta

        /// <summary>
        /// Header text Brush, null until assigned.
        /// </summary>
        private Brush _dataToolTipHeaderTextColor;
        internal const string DataToolTipHeaderTextColorPropertyName = "DataToolTipHeaderTextColor";

        #endregion

        #endregion DataToolTipHeaderTextColor

        #region DataToolTipHeaderTextMargin

        /// <summary>
        /// The header text margin and header row margin are separate names, so the text and its row
        /// are spaced independently.
        /// </summary>
        internal const string DataToolTipHeaderTextMarginPropertyName = "DataToolTipHeaderTextMargin";

        #endregion DataToolTipHeaderTextMargin

        #region DataToolTipHeaderRowMargin

        internal const string DataToolTipHeaderRowMarginPropertyName = "DataToolTipHeaderRowMargin";

        #endregion DataToolTipHeaderRowMargin

        #region DataToolTipHeaderRowVisible

        /// <summary>
        /// Internal name string for the header row visibility.
        /// </summary>
        internal const string DataToolTipHeaderRowVisiblePropertyName = "DataToolTipHeaderRowVisible";

        #endregion DataToolTipHeaderRowVisible

        #region DataToolTipHeaderTextStyle

        #region Meta

        /// <summary>
        /// FontInfo for the header text style; null until assigned.
        /// </summary>
        private FontInfo _dataToolTipHeaderTextStyle;
        internal const string DataToolTipHeaderTextStylePropertyName = "DataToolTipHeaderTextStyle";

        #endregion

        #endregion DataToolTipHeaderTextStyle
        #region DataToolTipGroupTextColor

        #region Meta

        /// <summary>
        /// Brush for group text; null until assigned.
        /// </summary>
        private Brush _dataToolTipGroupTextColor;
        internal const string DataToolTipGroupTextColorPropertyName = "DataToolTipGroupTextColor";

        #endregion

        #endregion DataToolTipGroupTextColor

        #region DataToolTipGroupTextMargin

        /// <summary>
        /// Group text margin and group row margin follow the same text-versus-row split as the
        /// header names.
        /// </summary>
        internal const string DataToolTipGroupTextMarginPropertyName = "DataToolTipGroupTextMargin";

        #endregion DataToolTipGroupTextMargin

        #region DataToolTipGroupRowMargin

        internal const string DataToolTipGroupRowMarginPropertyName = "DataToolTipGroupRowMargin";

        #endregion DataToolTipGroupRowMargin


        #region DataToolTipGroupRowVisible
        /// <summary>
        /// Starts false, the C# bool default.
        /// </summary>
        private bool _dataToolTipGroupRowVisible;

        internal const string DataToolTipGroupRowVisiblePropertyName = "DataToolTipGroupRowVisible";

        #endregion

        #region DataToolTipGroupTextStyle

        #region Meta

        /// <summary>
        /// FontInfo for group text; null until assigned.
        /// </summary>
        private FontInfo _dataToolTipGroupTextStyle;
        internal const string DataToolTipGroupTextStylePropertyName = "DataToolTipGroupTextStyle";

        #endregion

        #endregion DataToolTipGroupTextStyle

        #region DataToolTipSummaryTitleTextColor

        #region Meta

        /// <summary>
        /// Summary-title Brush, null until assigned; the summary group has separate title, value,
        /// label and units colors.
        /// </summary>
        private Brush _dataToolTipSummaryTitleTextColor;
        internal const string DataToolTipSummaryTitleTextColorPropertyName = "DataToolTipSummaryTitleTextColor";

        #endregion

        #endregion DataToolTipSummaryTitleTextColor

        #region DataToolTipSummaryTitleTextStyle

        #region Meta

        /// <summary>
        /// FontInfo for the summary title; null until assigned.
        /// </summary>
        private FontInfo _dataToolTipSummaryTitleTextStyle;
        internal const string DataToolTipSummaryTitleTextStylePropertyName = "DataToolTipSummaryTitleTextStyle";

        #endregion

        #endregion DataToolTipSummaryTitleTextStyle


        #region DataToolTipSummaryType
        /// <summary>
        /// Uses the DataLegendSummaryType enum; it starts at the enum's zero value.
        /// </summary>
        private DataLegendSummaryType _dataToolTipSummaryType;

        internal const string DataToolTipSummaryTypePropertyName = "DataToolTipSummaryType";

        #endregion

        #region DataToolTipSummaryTitleText

        /// <summary>
        /// Summary title text, a plain string that is null until assigned.
        /// </summary>
        private string _dataToolTipSummaryTitleText;
        internal const string DataToolTipSummaryTitleTextPropertyName = "DataToolTipSummaryTitleText";

        #endregion DataToolTipSummaryTitleText

        #region DataToolTipSummaryTitleTextMargin

        /// <summary>
        /// Summary title margin and summary row margin are named separately.
        /// </summary>
        internal const string DataToolTipSummaryTitleTextMarginPropertyName = "DataToolTipSummaryTitleTextMargin";

        #endregion DataToolTipSummaryTitleTextMargin

        #region DataToolTipSummaryRowMargin

        internal const string DataToolTipSummaryRowMarginPropertyName = "DataToolTipSummaryRowMargin";

        #endregion DataToolTipSummaryRowMargin

        #region DataToolTipSummaryValueTextColor

        #region Meta

        /// <summary>
        /// Summary value text Brush; null until assigned.
        /// </summary>
        private Brush _dataToolTipSummaryValueTextColor;
        internal const string DataToolTipSummaryValueTextColorPropertyName = "DataToolTipSummaryValueTextColor";

        #endregion

        #endregion DataToolTipSummaryValueTextColor

        #region DataToolTipSummaryValueTextStyle

        #region Meta

        /// <summary>
        /// FontInfo for summary values; null until assigned.
        /// </summary>
        private FontInfo _dataToolTipSummaryValueTextStyle;
        internal const string DataToolTipSummaryValueTextStylePropertyName = "DataToolTipSummaryValueTextStyle";

        #endregion

        #endregion DataToolTipSummaryValueTextStyle

        #region DataToolTipSummaryLabelText

        /// <summary>
        /// Summary label text; null until assigned.
        /// </summary>
        private string _dataToolTipSummaryLabelText;
        internal const string DataToolTipSummaryLabelTextPropertyName = "DataToolTipSummaryLabelText";

        #endregion DataToolTipSummaryLabelText

        #region DataToolTipSummaryLabelTextColor

        #region Meta

        /// <summary>
        /// Summary label Brush, separate from the summary title and value brushes.
        /// </summary>
        private Brush _dataToolTipSummaryLabelTextColor;
        internal const string DataToolTipSummaryLabelTextColorPropertyName = "DataToolTipSummaryLabelTextColor";

        #endregion

        #endregion DataToolTipSummaryLabelTextColor

        #region DataToolTipSummaryLabelTextStyle

        #region Meta

        /// <summary>
        /// FontInfo for summary labels; null until assigned.
        /// </summary>
        private FontInfo _dataToolTipSummaryLabelTextStyle;
        internal const string DataToolTipSummaryLabelTextStylePropertyName = "DataToolTipSummaryLabelTextStyle";

        #endregion

        #endregion DataToolTipSummaryLabelTextStyle

        #region DataToolTipSummaryUnitsText

        /// <summary>
        /// Summary units text, which is separate from the general tooltip units text held in
        /// _dataToolTipUnitsText.
        /// </summary>
        private string _dataToolTipSummaryUnitsText;
        internal const string DataToolTipSummaryUnitsTextPropertyName = "DataToolTipSummaryUnitsText";

        #endregion DataToolTipSummaryUnitsText

        #region DataToolTipSummaryUnitsTextColor

        #region Meta

        /// <summary>
        /// Brush for summary units; null until assigned.
        /// </summary>
        private Brush _dataToolTipSummaryUnitsTextColor;
        internal const string DataToolTipSummaryUnitsTextColorPropertyName = "DataToolTipSummaryUnitsTextColor";

        #endregion

        #endregion DataToolTipSummaryUnitsTextColor

        #region DataToolTipSummaryUnitsTextStyle

        #region Meta

        /// <summary>
        /// FontInfo for summary units; null until assigned.
        /// </summary>
        private FontInfo _dataToolTipSummaryUnitsTextStyle;
        internal const string DataToolTipSummaryUnitsTextStylePropertyName = "DataToolTipSummaryUnitsTextStyle";

        #endregion

        #endregion DataToolTipSummaryUnitsTextStyle

        #region DataToolTipBadgeMargin

        /// <summary>
        /// Internal name string for the badge margin.
        /// </summary>
        internal const string DataToolTipBadgeMarginPropertyName = "DataToolTipBadgeMargin";

        #endregion DataToolTipBadgeMargin
        #region DataToolTipBadgeShape
        /// <summary>
        /// Uses LegendItemBadgeShape, the same enum type as the chart-wide _LegendItemBadgeShape
        /// field, but stored separately, so the tooltip and the legend can hold different shapes.
        /// </summary>
        private LegendItemBadgeShape _dataToolTipBadgeShape;

        internal const string DataToolTipBadgeShapePropertyName = "DataToolTipBadgeShape";

        #endregion

        #region DataToolTipUnitsDisplayMode
        /// <summary>
        /// Uses the DataLegendUnitsMode enum and starts at its zero value.
        /// </summary>
        private DataLegendUnitsMode _dataToolTipUnitsDisplayMode;

        internal const string DataToolTipUnitsDisplayModePropertyName = "DataToolTipUnitsDisplayMode";

        #endregion

        #region DataToolTipUnitsText

        /// <summary>
        /// General tooltip units text; null until assigned.
        /// </summary>
        private string _dataToolTipUnitsText;
        internal const string DataToolTipUnitsTextPropertyName = "DataToolTipUnitsText";

        #endregion DataToolTipUnitsText

        #region DataToolTipUnitsTextColor

        #region Meta

        /// <summary>
        /// Units text Brush; null until assigned.
        /// </summary>
        private Brush _dataToolTipUnitsTextColor;
        internal const string DataToolTipUnitsTextColorPropertyName = "DataToolTipUnitsTextColor";

        #endregion

        #endregion DataToolTipUnitsTextColor

        #region DataToolTipUnitsTextMargin

        /// <summary>
        /// Internal name string for the units text margin.
        /// </summary>
        internal const string DataToolTipUnitsTextMarginPropertyName = "DataToolTipUnitsTextMargin";

        #endregion DataToolTipUnitsTextMargin

        #region DataToolTipUnitsTextStyle

        #region Meta

        /// <summary>
        /// FontInfo for units text; null until assigned.
        /// </summary>
        private FontInfo _dataToolTipUnitsTextStyle;
        internal const string DataToolTipUnitsTextStylePropertyName = "DataToolTipUnitsTextStyle";

        #endregion

        #endregion DataToolTipUnitsTextStyle

        #region DataToolTipTitleTextMargin

        /// <summary>
        /// Title margin, color and style form one more text group built like the header, group and
        /// summary groups.
        /// </summary>
        internal const string DataToolTipTitleTextMarginPropertyName = "DataToolTipTitleTextMargin";

        #endregion DataToolTipTitleTextMargin

        #region DataToolTipTitleTextColor

        #region Meta

        /// <summary>
        /// Title text Brush; null until assigned.
        /// </summary>
        private Brush _dataToolTipTitleTextColor;
        internal const string DataToolTipTitleTextColorPropertyName = "DataToolTipTitleTextColor";

        #endregion

        #endregion DataToolTipTitleTextColor

        #region DataToolTipTitleTextStyle

        #region Meta

        /// <summary>
        /// FontInfo for title text; null until assigned.
        /// </summary>
        private FontInfo _dataToolTipTitleTextStyle;
        internal const string DataToolTipTitleTextStylePropertyName = "DataToolTipTitleTextStyle";

        #endregion

        #endregion DataToolTipTitleTextStyle

        #region DataToolTipLabelDisplayMode
        /// <summary>
        /// Uses the DataLegendLabelMode enum and starts at its zero value.
        /// </summary>
        private DataLegendLabelMode _dataToolTipLabelDisplayMode;

        internal const string DataToolTipLabelDisplayModePropertyName = "DataToolTipLabelDisplayMode";

        #endregion
        #region DataToolTipLabelTextColor

        #region Meta

        /// <summary>
        /// Label text Brush; null until assigned.
        /// </summary>
        private Brush _dataToolTipLabelTextColor;
        internal const string DataToolTipLabelTextColorPropertyName = "DataToolTipLabelTextColor";

        #endregion

        #endregion DataToolTipLabelTextColor

        #region DataToolTipLabelTextMargin

        /// <summary>
        /// Internal name string for the label text margin.
        /// </summary>
        internal const string DataToolTipLabelTextMarginPropertyName = "DataToolTipLabelTextMargin";

        #endregion DataToolTipLabelTextMargin

        #region DataToolTipLabelTextStyle

        #region Meta

        /// <summary>
        /// FontInfo for label text; null until assigned.
        /// </summary>
        private FontInfo _dataToolTipLabelTextStyle;
        internal const string DataToolTipLabelTextStylePropertyName = "DataToolTipLabelTextStyle";

        #endregion

        #endregion DataToolTipLabelTextStyle


        #region AreAxesInitialized

        /// <summary>
        /// Starts false; it has no name constant beside it, unlike most fields in this class.
        /// </summary>
        private bool _areAxesInitialized;

        #endregion AreAxesInitialized
        #region SortDescriptions

        /// <summary>
        /// Group sorts and group descriptions are both typed ChartSortDescriptionCollection, so the
        /// field type alone does not tell grouping apart from sorting; all three sort-typed
        /// collections are null until assigned.
        /// </summary>
        private ChartSortDescriptionCollection _sortDescriptions;
        private ChartSortDescriptionCollection _groupSortDescriptions;
        private ChartSortDescriptionCollection _groupDescriptions;
        /// <summary>
        /// Two separate FilterExpressionCollection fields, one plain and one for highlighting, so
        /// each filter set can be replaced without touching the other.
        /// </summary>
        private FilterExpressionCollection _filterExpressions;
        private FilterExpressionCollection _highlightFilterExpressions;
        /// <summary>
        /// The summary collection and the two parser fields are reference types and start null.
        /// </summary>
        private ChartSummaryDescriptionCollection _summaryDescriptions;
        /// <summary>
        /// A SortGroupParser and a SummaryParser are kept next to the string-valued Initial* fields
        /// further down; both are null until assigned.
        /// </summary>
        private SortGroupParser _sortGroupParser;
        private SummaryParser _summaryParser;
 
        #endregion SortDescriptions
        #region InitialSortDescriptions

        /// <summary>
        /// Initial sort collection, held apart from _sortDescriptions, so the starting set and the
        /// current set are two different references.
        /// </summary>
        private ChartSortDescriptionCollection _initialSortDescriptions;

        #endregion InitialSortDescriptions
        #region InitialGroupSortDescriptions

        /// <summary>
        /// Initial group sort collection, kept separately from _groupSortDescriptions.
        /// </summary>
        private ChartSortDescriptionCollection _initialGroupSortDescriptions;

        #endregion InitialGroupSortDescriptions

        #region InitialGroupDescriptions

        /// <summary>
        /// Initial group collection; as with the live groups, it uses the sort-description
        /// collection type.
        /// </summary>
        private ChartSortDescriptionCollection _initialGroupDescriptions;

        #endregion InitialGroupDescriptions

        #region InitialHighlightFilterExpressions

        /// <summary>
        /// Initial highlight filter collection, separate from the live _highlightFilterExpressions.
        /// </summary>
        private FilterExpressionCollection _initialHighlightFilterExpressions;

        #endregion InitialHighlightFilterExpressions

        #region InitialFilterExpressions

        /// <summary>
        /// Initial filter collection, separate from the live _filterExpressions.
        /// </summary>
        private FilterExpressionCollection _initialFilterExpressions;

        #endregion InitialFilterExpressions

        #region InitialSummaryDescriptions

        /// <summary>
        /// Initial summary collection, separate from the live _summaryDescriptions.
        /// </summary>
        private ChartSummaryDescriptionCollection _initialSummaryDescriptions;


        #endregion InitialSummaryDescriptions
        #region SelectionMode
        /// <summary>
        /// Selection and focus both store a SeriesSelectionMode, so the same set of modes applies
        /// to each; both start at that enum's zero value.
        /// </summary>
        private SeriesSelectionMode _selectionMode;
        /// <summary>
        /// Private like the focus name below, so subclasses cannot reach either string through the
        /// constant.
        /// </summary>
        private const string SelectionModePropertyName = "SelectionMode";

        #endregion

        #region FocusMode
        /// <summary>
        /// Focus mode reuses the SeriesSelectionMode type rather than a type of its own.
        /// </summary>
        private SeriesSelectionMode _focusMode;
        private const string FocusModePropertyName = "FocusMode";

        #endregion        

        #region SelectionBrush

        #region Meta

        /// <summary>
        /// Selection Brush; null until assigned.
        /// </summary>
        private Brush _SelectionBrush;
        private const string SelectionBrushPropertyName = "SelectionBrush";

        #endregion

        #endregion SelectionBrush        

        #region FocusBrush

        #region Meta

        /// <summary>
        /// Focus Brush, stored separately from the selection Brush.
        /// </summary>
        private Brush _FocusBrush;
        private const string FocusBrushPropertyName = "FocusBrush";

        #endregion

        #endregion FocusBrush

        #region SelectionBehavior
        /// <summary>
        /// Uses SeriesSelectionBehavior; it starts at that enum's zero value and its name constant
        /// is private.
        /// </summary>
        private SeriesSelectionBehavior _selectionBehavior;
        private const string SelectionBehaviorPropertyName = "SelectionBehavior";

        #endregion

        #region InitialSorts

        /// <summary>
        /// String form kept beside the _initialSortDescriptions collection; null until assigned.
        /// </summary>
        private string _initialSorts;

        #region Meta

        /// <summary>
        /// Internal name string for the initial sorts text.
        /// </summary>
        internal const string InitialSortsPropertyName = "InitialSorts";

        #endregion
        #endregion InitialSorts

        #region GroupSorts

        /// <summary>
        /// Group sorts string, null until assigned; it sits beside the group sort collection fields
        /// above.
        /// </summary>
        private string _groupSorts;

        #region Meta

        internal const string GroupSortsPropertyName = "GroupSorts";

        #endregion
        #endregion GroupSorts

        #region InitialGroups

        /// <summary>
        /// Initial groups string, null until assigned.
        /// </summary>
        private string _initialGroups;

        #region Meta

        internal const string InitialGroupsPropertyName = "InitialGroups";

        #endregion
        #endregion InitialGroups

        #region InitialFilter

        /// <summary>
        /// Initial filter string, null until assigned.
        /// </summary>
        private string _initialFilter;

        #region Meta

        internal const string InitialFilterPropertyName = "InitialFilter";

        #endregion
        #endregion InitialFilter

        #region InitialHighlightFilter

        /// <summary>
        /// Initial highlight filter string, kept apart from the plain filter string.
        /// </summary>
        private string _initialHighlightFilter;

        #region Meta

        internal const string InitialHighlightFilterPropertyName = "InitialHighlightFilter";

        #endregion
        #endregion InitialHighlightFilter

        #region InitialSummaries

        /// <summary>
        /// Initial summaries string, null until assigned.
        /// </summary>
        private string _initialSummaries;

        #region Meta

        internal const string InitialSummariesPropertyName = "InitialSummaries";

        #endregion
        #endregion InitialSummaries

        #endregion Public

        #region Public Read-Write

        #region ItemsSource

        #region Meta

        /// <summary>
        /// Protected name string, so subclasses can use the same "ItemsSource" literal.
        /// </summary>
        protected const string ItemsSourcePropertyName = "ItemsSource";

        /// <summary>
        /// Typed object, so any value compiles here and no shape is checked at compile time.
        /// </summary>
        private object _ItemsSource;

        #endregion
        #endregion ItemsSource

        #region ActualItemsSource

        #region Meta

        /// <summary>
        /// Name string for the actual items source, distinct from the plain items source name.
        /// </summary>
        protected const string ActualItemsSourcePropertyName = "ActualItemsSource";

        /// <summary>
        /// A second object-typed source field, separate from _ItemsSource, so the two can hold
        /// different objects at once.
        /// </summary>
        private object _ActualItemsSource;

        #endregion
        #endregion ActualItemsSource

        #region HighlightedItemsSource

        #region Meta

        /// <summary>
        /// Name string for the highlighted items source.
        /// </summary>
        protected const string HighlightedItemsSourcePropertyName = "HighlightedItemsSource";

        /// <summary>
        /// Object-typed like _ItemsSource and independent of it.
        /// </summary>
        private object _HighlightedItemsSource;

        #endregion
        #endregion HighlightedItemsSource

        #region ActualHighlightedItemsSource

        #region Meta

        /// <summary>
        /// Name string for the actual highlighted items source.
        /// </summary>
        protected const string ActualHighlightedItemsSourcePropertyName = "ActualHighlightedItemsSource";

        /// <summary>
        /// Fourth items-source field; the plain/actual split is repeated for the highlighted data.
        /// </summary>
        private object _ActualHighlightedItemsSource;

        #endregion
        #endregion ActualHighlightedItemsSource

        #region IncludedProperties

        /// <summary>
        /// String array, null until assigned; it can hold duplicates or empty entries.
        /// </summary>
        private string[] _includedProperties;

        #region Meta

        protected const string IncludedPropertiesPropertyName = "IncludedProperties";

        #endregion
        #endregion IncludedProperties

        #region ExcludedProperties

        /// <summary>
        /// Excluded counterpart, stored separately, so nothing in the fields prevents one entry
        /// from being both included and excluded.
        /// </summary>
        private string[] _excludedProperties;

        #region Meta

        protected const string ExcludedPropertiesPropertyName = "ExcludedProperties";

        #endregion
        #endregion ExcludedProperties

        #region Brushes

        #region Meta

        /// <summary>
        /// Protected name strings for the four brush collections follow here.
        /// </summary>
        protected const string BrushesPropertyName = "Brushes";

        /// <summary>
        /// BrushCollection for series fills; null until assigned.
        /// </summary>
        private BrushCollection _Brushes;

        #endregion
        #endregion Brushes

        #region Outlines

        #region Meta

        protected const string OutlinesPropertyName = "Outlines";

        /// <summary>
        /// BrushCollection for outlines, separate from the fill brushes.
        /// </summary>
        private BrushCollection _Outlines;

        #endregion
        #endregion Outlines

        #region ActualBrushes

        #region Meta

        protected const string ActualBrushesPropertyName = "ActualBrushes";

        /// <summary>
        /// The "Actual" brush collection is a third field, distinct from _Brushes, so both can be
        /// held at the same time.
        /// </summary>
        private BrushCollection _ActualBrushes;

        #endregion
        #endregion ActualBrushes

        #region ActualOutlines

        #region Meta

        protected const string ActualOutlinesPropertyName = "ActualOutlines";

        /// <summary>
        /// Actual outlines, paired with _Outlines the same way _ActualBrushes pairs with _Brushes.
        /// </summary>
        private BrushCollection _ActualOutlines;

        #endregion
        #endregion ActualOutlines

        #region Legend

        #region Meta

        protected const string LegendPropertyName = "Legend";

        /// <summary>
        /// Typed LegendBase, a different type from the IDataLegend in _attachedLegend; the two
        /// legend references are stored independently.
        /// </summary>
        private LegendBase _Legend;

        #endregion
        #endregion Legend

        #region IsHorizontalZoomEnabled
        /// <summary>
        /// The horizontal and vertical zoom names are separate, so each direction has its own
        /// property.
        /// </summary>
        protected const string IsHorizontalZoomEnabledPropertyName = "IsHorizontalZoomEnabled";
        #endregion IsHorizontalZoomEnabled

        #region IsVerticalZoomEnabled
        protected const string IsVerticalZoomEnabledPropertyName = "IsVerticalZoomEnabled";
        #endregion IsVerticalZoomEnabled

        #region ShouldDisplayMockData

        #region Meta

        protected const string ShouldDisplayMockDataPropertyName = "ShouldDisplayMockData";

        /// <summary>
        /// Starts false, the C# bool default.
        /// </summary>
        private bool _ShouldDisplayMockData;

        #endregion
        #endregion ShouldDisplayMockData

        #region ShouldUseSkeletonStyleForMockData

        #region Meta

        protected const string ShouldUseSkeletonStyleForMockDataPropertyName = "ShouldUseSkeletonStyleForMockData";

        /// <summary>
        /// Starts false; separate from _ShouldDisplayMockData, so the style flag can be set on its
        /// own.
        /// </summary>
        private bool _ShouldUseSkeletonStyleForMockData;

        #endregion
        #endregion ShouldUseSkeletonStyleForMockData

        #region HighlightedValuesDisplayMode
        /// <summary>
        /// Protected name string for the highlighted-values display mode.
        /// </summary>
        protected const string HighlightedValuesDisplayModePropertyName = "HighlightedValuesDisplayMode";
        #endregion HighlightedValuesDisplayMode

        #region IsSeriesHighlightingEnabled

        #region Meta

        protected const string IsSeriesHighlightingEnabledPropertyName = "IsSeriesHighlightingEnabled";

        /// <summary>
        /// Starts false, the C# bool default.
        /// </summary>
        private bool _IsSeriesHighlightingEnabled;

        #endregion
        #endregion IsSeriesHighlightingEnabled

        #region HighlightedLegendItemVisibility

        #region Meta

        protected const string HighlightedLegendItemVisibilityPropertyName = "HighlightedLegendItemVisibility";

        /// <summary>
        /// WPF Visibility defaults to Visible, the member with value 0, so until set this field
        /// reads Visible rather than Hidden or Collapsed.
        /// </summary>
        private Visibility _HighlightedLegendItemVisibility;

        #endregion
        #endregion HighlightedLegendItemVisibility

        #region WindowRect
        /// <summary>
        /// Protected name string for the window rectangle.
        /// </summary>
        protected const string WindowRectPropertyName = "WindowRect";
        #endregion WindowRect

        #region Title

        #region Meta

        protected const string TitlePropertyName = "Title";

        /// <summary>
        /// Title string, null until assigned.
        /// </summary>
        private string _Title;

        #endregion
        #endregion Title

        #region Subtitle

        #region Meta

        protected const string SubtitlePropertyName = "Subtitle";

        /// <summary>
        /// Subtitle string, separate from the title and null until assigned.
        /// </summary>
        private string _Subtitle;

        #endregion
        #endregion Subtitle

        #region TitleAlignment
        /// <summary>
        /// Title and subtitle alignments have separate names, so each can be aligned on its own.
        /// </summary>
        protected const string TitleAlignmentPropertyName = "TitleAlignment";
        #endregion TitleAlignment

        #region SubtitleAlignment
        protected const string SubtitleAlignmentPropertyName = "SubtitleAlignment";
        #endregion SubtitleAlignment

        #region UnknownValuePlotting

        #region Meta

        protected const string UnknownValuePlottingPropertyName = "UnknownValuePlotting";

        /// <summary>
        /// Uses the UnknownValuePlotting enum, which shares the field's name, and starts at that
        /// enum's zero value.
        /// </summary>
        private UnknownValuePlotting _UnknownValuePlotting;

        #endregion
        #endregion UnknownValuePlotting

        #region Resolution
        /// <summary>
        /// Protected name strings for resolution and thickness.
        /// </summary>
        protected const string ResolutionPropertyName = "Resolution";
        #endregion Resolution

        #region Thickness
        protected const string ThicknessPropertyName = "Thickness";
        #endregion Thickness

        #region OutlineMode

        #region Meta

        protected const string OutlineModePropertyName = "OutlineMode";

        /// <summary>
        /// Uses SeriesOutlineMode and starts at its zero value.
        /// </summary>
        private SeriesOutlineMode _OutlineMode;

        #endregion
        #endregion OutlineMode

        #region MarkerOutlineMode

        #region Meta

        protected const string MarkerOutlineModePropertyName = "MarkerOutlineMode";

        /// <summary>
        /// Marker outline mode, a different enum type from the series outline mode above.
        /// </summary>
        private MarkerOutlineMode _MarkerOutlineMode;

        #endregion
        #endregion MarkerOutlineMode

        #region MarkerFillMode

        #region Meta

        protected const string MarkerFillModePropertyName = "MarkerFillMode";

        /// <summary>
        /// Marker fill mode, starting at the MarkerFillMode zero value.
        /// </summary>
        private MarkerFillMode _MarkerFillMode;

        #endregion
        #endregion MarkerFillMode

        #region MarkerFillOpacity
        /// <summary>
        /// Marker fill opacity and marker thickness have separate name strings.
        /// </summary>
        protected const string MarkerFillOpacityPropertyName = "MarkerFillOpacity";
        #endregion MarkerFillOpacity

        #region MarkerThickness
        protected const string MarkerThicknessPropertyName = "MarkerThickness";
        #endregion MarkerThickness

        #region MarkerTypes

        #region Meta

        protected const string MarkerTypesPropertyName = "MarkerTypes";

        /// <summary>
        /// A MarkerTypeCollection holding the marker types; null until assigned.
        /// </summary>
        private MarkerTypeCollection _MarkerTypes;

        #endregion
        #endregion MarkerTypes

        #region MarkerAutomaticBehavior
        /// <summary>
        /// Protected name string for the automatic marker behavior.
        /// </summary>
        protected const string MarkerAutomaticBehaviorPropertyName = "MarkerAutomaticBehavior";
        #endregion MarkerAutomaticBehavior

        #region MarkerBrushes

        #region Meta

        protected const string MarkerBrushesPropertyName = "MarkerBrushes";

        /// <summary>
        /// Marker fill brushes, a collection separate from the series _Brushes.
        /// </summary>
        private BrushCollection _MarkerBrushes;

        #endregion
        #endregion MarkerBrushes

        #region MarkerOutlines

        #region Meta

        protected const string MarkerOutlinesPropertyName = "MarkerOutlines";

        /// <summary>
        /// Marker outline brushes, separate from the series _Outlines.
        /// </summary>
        private BrushCollection _MarkerOutlines;

        #endregion
        #endregion MarkerOutlines

        #region MarkerMaxCount
        /// <summary>
        /// Name strings for the marker maximum count and the area fill opacity.
        /// </summary>
        protected const string MarkerMaxCountPropertyName = "MarkerMaxCount";
        #endregion MarkerMaxCount

        #region AreaFillOpacity
        protected const string AreaFillOpacityPropertyName = "AreaFillOpacity";
        #endregion AreaFillOpacity


        #region AnimateSeriesWhenAxisRangeChanges

        #region Meta

        protected const string AnimateSeriesWhenAxisRangeChangesPropertyName = "AnimateSeriesWhenAxisRangeChanges";

        /// <summary>
        /// Starts false, the C# bool default.
        /// </summary>
        private bool _AnimateSeriesWhenAxisRangeChanges;

        #endregion
        #endregion AnimateSeriesWhenAxisRangeChanges

        #region TrendLineBrushes

        #region Meta

        protected const string TrendLineBrushesPropertyName = "TrendLineBrushes";

        /// <summary>
        /// Trend-line brushes, a fourth BrushCollection independent of the series and marker
        /// collections.
        /// </summary>
        private BrushCollection _TrendLineBrushes;

        #endregion
        #endregion TrendLineBrushes

        #region TrendLineType

        #region Meta

        protected const string TrendLineTypePropertyName = "TrendLineType";

        /// <summary>
        /// Uses the TrendLineType enum and starts at its zero value.
        /// </summary>
        private TrendLineType _TrendLineType;

        #endregion
        #endregion TrendLineType

        #region TrendLineThickness
        /// <summary>
        /// Protected name string for trend line thickness.
        /// </summary>
        protected const string TrendLineThicknessPropertyName = "TrendLineThickness";
        #endregion TrendLineThickness

        #region AlignsGridLinesToPixels
        #region Meta

        protected const string AlignsGridLinesToPixelsPropertyName = "AlignsGridLinesToPixels";

        /// <summary>
        /// Starts false, the C# bool default.
        /// </summary>
        private bool _AlignsGridLinesToPixels;

        #endregion

        #endregion AlignsGridLinesToPixels

        #region PlotAreaMargin
        #region Meta

        /// <summary>
        /// Internal, unlike most protected name strings in this block, so assembly code outside
        /// subclasses can use it too.
        /// </summary>
        internal const string PlotAreaMarginPropertyName = "PlotAreaMargin";

        #endregion

        #endregion PlotAreaMargin


        #region ComputedPlotAreaMarginMode

        #region Meta

        protected const string ComputedPlotAreaMarginModePropertyName = "ComputedPlotAreaMarginMode";

        /// <summary>
        /// Uses ComputedPlotAreaMarginMode and starts at its zero value.
        /// </summary>
        private ComputedPlotAreaMarginMode _ComputedPlotAreaMarginMode;

        #endregion
        #endregion ComputedPlotAreaMarginMode

        #region SeriesPlotAreaMarginHorizontalMode

        #region Meta

        protected const string SeriesPlotAreaMarginHorizontalModePropertyName = "SeriesPlotAreaMarginHorizontalMode";

        /// <summary>
        /// The horizontal and vertical series margin modes use separate enum types, so their values
        /// cannot be mixed up at compile time.
        /// </summary>
        private SeriesPlotAreaMarginHorizontalMode _SeriesPlotAreaMarginHorizontalMode;

        #endregion
        #endregion SeriesPlotAreaMarginHorizontalMode

        #region SeriesPlotAreaMarginVerticalMode

        #region Meta

        protected const string SeriesPlotAreaMarginVerticalModePropertyName = "SeriesPlotAreaMarginVerticalMode";

        /// <summary>
        /// Vertical counterpart of the series plot-area margin mode.
        /// </summary>
        private SeriesPlotAreaMarginVerticalMode _SeriesPlotAreaMarginVerticalMode;

        #endregion
        #endregion SeriesPlotAreaMarginVerticalMode

        #region HighlightingMode

        #region Meta

        protected const string HighlightingModePropertyName = "HighlightingMode";

        /// <summary>
        /// Uses SeriesHighlightingMode and starts at its zero value.
        /// </summary>
        private SeriesHighlightingMode _HighlightingMode;

        #endregion
        #endregion HighlightingMode

        #region HighlightingBehavior

        #region Meta

        protected const string HighlightingBehaviorPropertyName = "HighlightingBehavior";

        /// <summary>
        /// Highlighting behavior, a separate SeriesHighlightingBehavior value.
        /// </summary>
        private SeriesHighlightingBehavior _HighlightingBehavior;

        #endregion
        #endregion HighlightingBehavior

        #region LegendHighlightingMode

        #region Meta

        protected const string LegendHighlightingModePropertyName = "LegendHighlightingMode";

        /// <summary>
        /// Legend highlighting mode, independent of the series highlighting mode.
        /// </summary>
        private LegendHighlightingMode _LegendHighlightingMode;

        #endregion
        #endregion LegendHighlightingMode

        #region LegendItemBadgeShape

        #region Meta

        protected const string LegendItemBadgeShapePropertyName = "LegendItemBadgeShape";

        /// <summary>
        /// The same LegendItemBadgeShape type as _dataToolTipBadgeShape, stored separately.
        /// </summary>
        private LegendItemBadgeShape _LegendItemBadgeShape;

        #endregion
        #endregion LegendItemBadgeShape

        #region LegendItemBadgeMode

        #region Meta

        protected const string LegendItemBadgeModePropertyName = "LegendItemBadgeMode";

        /// <summary>
        /// Uses LegendItemBadgeMode and starts at its zero value.
        /// </summary>
        private LegendItemBadgeMode _LegendItemBadgeMode;

        #endregion
        #endregion LegendItemBadgeMode

        #region TrendLinePeriod

        /// <summary>
        /// Private while the other trend-line name strings are protected, so subclasses cannot
        /// refer to this one through the constant.
        /// </summary>
        private const string TrendLinePeriodPropertyName = "TrendLinePeriod";
        #endregion TrendLinePeriod

        #region ToolTipType
        /// <summary>
        /// Protected name string for the tooltip type.
        /// </summary>
        protected const string ToolTipTypePropertyName = "ToolTipType";
        #endregion ToolTipType

        #region CrosshairsDisplayMode

        #region Meta

        /// <summary>
        /// Internal, so assembly code beyond subclasses can use this name.
        /// </summary>
        internal const string CrosshairsDisplayModePropertyName = "CrosshairsDisplayMode";

        /// <summary>
        /// Uses CrosshairsDisplayMode and starts at its zero value.
        /// </summary>
        private CrosshairsDisplayMode _CrosshairsDisplayMode;

        #endregion
        #endregion CrosshairsDisplayMode

        #region CrosshairsSnapToData
        #region Meta

        protected const string CrosshairsSnapToDataPropertyName = "CrosshairsSnapToData";

        /// <summary>
        /// Starts false, the C# bool default.
        /// </summary>
        private bool _CrosshairsSnapToData;

        #endregion

        #endregion CrosshairsSnapToData

        #region CrosshairsLineVerticalStroke

        #region Meta

        internal const string CrosshairsLineVerticalStrokePropertyName = "CrosshairsLineVerticalStroke";

        /// <summary>
        /// Vertical crosshair stroke; the horizontal stroke further down is a separate Brush, so
        /// the two lines can differ in color.
        /// </summary>
        private Brush _CrosshairsLineVerticalStroke;

        #endregion
        #endregion CrosshairsLineVerticalStroke

        #region CrosshairsLineThickness
        /// <summary>
        /// A single thickness name serves both crosshair lines.
        /// </summary>
        internal const string CrosshairsLineThicknessPropertyName = "CrosshairsLineThickness";
        #endregion CrosshairsLineThickness

        #region CrosshairsLineHorizontalStroke

        #region Meta

        internal const string CrosshairsLineHorizontalStrokePropertyName = "CrosshairsLineHorizontalStroke";

        /// <summary>
        /// Horizontal crosshair stroke Brush; null until assigned.
        /// </summary>
        private Brush _CrosshairsLineHorizontalStroke;

        #endregion
        #endregion CrosshairsLineHorizontalStroke

        #region CrosshairsAnnotationEnabled
        /// <summary>
        /// Protected name string, while the surrounding crosshair names are internal.
        /// </summary>
        protected const string CrosshairsAnnotationEnabledPropertyName = "CrosshairsAnnotationEnabled";
        #endregion CrosshairsAnnotationEnabled

        #region CrosshairsAnnotationXAxisBackground

        #region Meta

        internal const string CrosshairsAnnotationXAxisBackgroundPropertyName = "CrosshairsAnnotationXAxisBackground";

        /// <summary>
        /// X-axis annotation background; the Y axis has its own background field.
        /// </summary>
        private Brush _CrosshairsAnnotationXAxisBackground;

        #endregion
        #endregion CrosshairsAnnotationXAxisBackground

        #region CrosshairsAnnotationYAxisBackground

        #region Meta

        internal const string CrosshairsAnnotationYAxisBackgroundPropertyName = "CrosshairsAnnotationYAxisBackground";

        /// <summary>
        /// Y-axis annotation background Brush; null until assigned.
        /// </summary>
        private Brush _CrosshairsAnnotationYAxisBackground;

        #endregion
        #endregion CrosshairsAnnotationYAxisBackground

        #region CrosshairsAnnotationXAxisTextColor

        #region Meta

        internal const string CrosshairsAnnotationXAxisTextColorPropertyName = "CrosshairsAnnotationXAxisTextColor";

        /// <summary>
        /// X-axis annotation text Brush, separate from its background.
        /// </summary>
        private Brush _CrosshairsAnnotationXAxisTextColor;

        #endregion
        #endregion CrosshairsAnnotationXAxisTextColor

        #region CrosshairsAnnotationYAxisTextColor

        #region Meta

        internal const string CrosshairsAnnotationYAxisTextColorPropertyName = "CrosshairsAnnotationYAxisTextColor";

        /// <summary>
        /// Y-axis annotation text Brush; null until assigned.
        /// </summary>
        private Brush _CrosshairsAnnotationYAxisTextColor;

        #endregion
        #endregion CrosshairsAnnotationYAxisTextColor

        #region CrosshairsAnnotationXAxisPrecision
        /// <summary>
        /// The X and Y annotation precision names are separate, so each axis has its own precision.
        /// </summary>
        internal const string CrosshairsAnnotationXAxisPrecisionPropertyName = "CrosshairsAnnotationXAxisPrecision";
        #endregion CrosshairsAnnotationXAxisPrecision

        #region CrosshairsAnnotationYAxisPrecision
        internal const string CrosshairsAnnotationYAxisPrecisionPropertyName = "CrosshairsAnnotationYAxisPrecision";
        #endregion CrosshairsAnnotationYAxisPrecision

        #region ShouldAvoidAxisAnnotationCollisions
        #region Meta

        protected const string ShouldAvoidAxisAnnotationCollisionsPropertyName = "ShouldAvoidAxisAnnotationCollisions";

        /// <summary>
        /// Starts false, the C# bool default.
        /// </summary>
        private bool _ShouldAvoidAxisAnnotationCollisions;

        #endregion

        #endregion ShouldAvoidAxisAnnotationCollisions

        #region ShouldPanOnMaximumZoom
        /// <summary>
        /// Protected name string for panning at maximum zoom.
        /// </summary>
        protected const string ShouldPanOnMaximumZoomPropertyName = "ShouldPanOnMaximumZoom";
        #endregion ShouldPanOnMaximumZoom

        #region FinalValueAnnotationsVisible

        #region Meta

        internal const string FinalValueAnnotationsVisiblePropertyName = "FinalValueAnnotationsVisible";

        /// <summary>
        /// Starts false, the C# bool default.
        /// </summary>
        private bool _FinalValueAnnotationsVisible;

        #endregion
        #endregion FinalValueAnnotationsVisible

        #region FinalValueAnnotationsBackground

        #region Meta

        internal const string FinalValueAnnotationsBackgroundPropertyName = "FinalValueAnnotationsBackground";

        /// <summary>
        /// Final value annotation background Brush; null until assigned.
        /// </summary>
        private Brush _FinalValueAnnotationsBackground;

        #endregion
        #endregion FinalValueAnnotationsBackground

        #region FinalValueAnnotationsTextColor

        #region Meta

        internal const string FinalValueAnnotationsTextColorPropertyName = "FinalValueAnnotationsTextColor";

        /// <summary>
        /// Final value annotation text Brush, separate from the background.
        /// </summary>
        private Brush _FinalValueAnnotationsTextColor;

        #endregion
        #endregion FinalValueAnnotationsTextColor

        #region FinalValueAnnotationsPrecision
        /// <summary>
        /// Internal name string for final value annotation precision.
        /// </summary>
        internal const string FinalValueAnnotationsPrecisionPropertyName = "FinalValueAnnotationsPrecision";
        #endregion FinalValueAnnotationsPrecision

        #region AutoCalloutsVisible
        internal const string AutoCalloutsVisiblePropertyName = "AutoCalloutsVisible";

        /// <summary>
        /// The field is named in lower camel case, unlike its neighbour _CalloutsVisible; it starts
        /// false.
        /// </summary>
        private bool _autoCalloutsVisible;
        #endregion AutoCalloutsVisible

        #region CalloutsVisible
        internal const string CalloutsVisiblePropertyName = "CalloutsVisible";

        /// <summary>
        /// Starts false and is independent of _autoCalloutsVisible.
        /// </summary>
        private bool _CalloutsVisible;
        #endregion CalloutsVisible

        #region CalloutStyleUpdatingEventEnabled

        #region Meta

        protected const string CalloutStyleUpdatingEventEnabledPropertyName = "CalloutStyleUpdatingEventEnabled";

        /// <summary>
        /// Starts false, the C# bool default.
        /// </summary>
        private bool _CalloutStyleUpdatingEventEnabled;

        #endregion
        #endregion CalloutStyleUpdatingEventEnabled

        #region UseValueForAutoCalloutLabels
        #region Meta

        /// <summary>
        /// Protected name string for using values as automatic callout labels.
        /// </summary>
        protected const string UseValueForAutoCalloutLabelsPropertyName = "UseValueForAutoCalloutLabels";

        #endregion

        #endregion UseValueForAutoCalloutLabels


        #region CalloutCollisionMode

        #region Meta

        protected const string CalloutCollisionModePropertyName = "CalloutCollisionMode";

        /// <summary>
        /// Uses CalloutCollisionMode and starts at its zero value.
        /// </summary>
        private CalloutCollisionMode _CalloutCollisionMode;

        #endregion
        #endregion CalloutCollisionMode

        #region CalloutsUseItemColorForFill

        #region Meta

        protected const string CalloutsUseItemColorForFillPropertyName = "CalloutsUseItemColorForFill";

        /// <summary>
        /// The fill, outline and auto-contrast callout flags each start false and are set
        /// independently.
        /// </summary>
        private bool _CalloutsUseItemColorForFill;

        #endregion
        #endregion CalloutsUseItemColorForFill

        #region CalloutsUseItemColorForOutline

        #region Meta

        protected const string CalloutsUseItemColorForOutlinePropertyName = "CalloutsUseItemColorForOutline";

        private bool _CalloutsUseItemColorForOutline;

        #endregion
        #endregion CalloutsUseItemColorForOutline

        #region CalloutsUseAutoContrastingLabelColors

        #region Meta

        protected const string CalloutsUseAutoContrastingLabelColorsPropertyName = "CalloutsUseAutoContrastingLabelColors";

        private bool _CalloutsUseAutoContrastingLabelColors;

        #endregion
        #endregion CalloutsUseAutoContrastingLabelColors

        #region CalloutsStrokeThickness
        #region Meta

        /// <summary>
        /// Protected name string for callout stroke thickness.
        /// </summary>
        protected const string CalloutsStrokeThicknessPropertyName = "CalloutsStrokeThickness";

        #endregion

        #endregion CalloutsStrokeThickness

        #region CalloutsBackground

        #region Meta

        protected const string CalloutsBackgroundPropertyName = "CalloutsBackground";

        /// <summary>
        /// Callout background Brush; null until assigned.
        /// </summary>
        private Brush _CalloutsBackground;

        #endregion
        #endregion CalloutsBackground

        #region CalloutsAutoLabelPrecision
        #region Meta

        /// <summary>
        /// Protected name string for the callout automatic label precision.
        /// </summary>
        protected const string CalloutsAutoLabelPrecisionPropertyName = "CalloutsAutoLabelPrecision";

        #endregion

        #endregion CalloutsAutoLabelPrecision

        #region CalloutsItemsSource

        #region Meta

        protected const string CalloutsItemsSourcePropertyName = "CalloutsItemsSource";

        /// <summary>
        /// Non-generic IEnumerable, so any enumerable source fits, and its elements arrive typed as
        /// object.
        /// </summary>
        private System.Collections.IEnumerable _CalloutsItemsSource;

        #endregion
        #endregion CalloutsItemsSource

        #region CalloutsAllowedPositions

        #region Meta

        protected const string CalloutsAllowedPositionsPropertyName = "CalloutsAllowedPositions";

        /// <summary>
        /// Typed CalloutPlacementPositionsCollection; null until assigned.
        /// </summary>
        private CalloutPlacementPositionsCollection _CalloutsAllowedPositions;

        #endregion
        #endregion CalloutsAllowedPositions

        #region CalloutsXMemberPath

        #region Meta

        protected const string CalloutsXMemberPathPropertyName = "CalloutsXMemberPath";

        /// <summary>
        /// Member path string for the callout X value; null until assigned.
        /// </summary>
        private string _CalloutsXMemberPath;

        #endregion
        #endregion CalloutsXMemberPath

        #region CalloutsYMemberPath

        #region Meta

        protected const string CalloutsYMemberPathPropertyName = "CalloutsYMemberPath";

        /// <summary>
        /// Member path string for the callout Y value, kept separate from the X path.
        /// </summary>
        private string _CalloutsYMemberPath;

        #endregion
        #endregion CalloutsYMemberPath

        #region CalloutsLabelMemberPath
        #region Meta

        /// <summary>
        /// Label and content member paths have their own name strings.
        /// </summary>
        protected const string CalloutsLabelMemberPathPropertyName = "CalloutsLabelMemberPath";

        #endregion

        #endregion CalloutsLabelMemberPath

        #region CalloutsContentMemberPath
        #region Meta

        protected const string CalloutsContentMemberPathPropertyName = "CalloutsContentMemberPath";

        #endregion

        #endregion CalloutsContentMemberPath

        #region ValueLines

        #region Meta

        internal const string ValueLinesPropertyName = "ValueLines";

        /// <summary>
        /// A ValueModeCollection; null until assigned.
        /// </summary>
        private ValueModeCollection _ValueLines;

        #endregion
        #endregion ValueLines

        #region ValueLinesBrushes

        #region Meta

        internal const string ValueLinesBrushesPropertyName = "ValueLinesBrushes";

        /// <summary>
        /// Brushes for the value lines, separate from every other brush collection in the class.
        /// </summary>
        private BrushCollection _ValueLinesBrushes;

        #endregion
        #endregion ValueLinesBrushes

        #region ValueLinesThickness

        #region Meta

        /// <summary>
        /// Internal name string for value line thickness.
        /// </summary>
        internal const string ValueLinesThicknessPropertyName = "ValueLinesThickness";

        #endregion
        #endregion ValueLinesThickness

        #region HorizontalViewScrollbarMode

        /// <summary>
        /// Horizontal and vertical scrollbar modes share the SeriesViewerScrollbarMode type but are
        /// stored separately.
        /// </summary>
        private SeriesViewerScrollbarMode _HorizontalViewScrollbarMode;

        #region Meta

        internal const string HorizontalViewScrollbarModePropertyName = "HorizontalViewScrollbarMode";

        #endregion
        #endregion HorizontalViewScrollbarMode

        #region VerticalViewScrollbarMode

        /// <summary>
        /// Vertical scrollbar mode, starting at that enum's zero value.
        /// </summary>
        private SeriesViewerScrollbarMode _VerticalViewScrollbarMode;

        #region Meta

        internal const string VerticalViewScrollbarModePropertyName = "VerticalViewScrollbarMode";

        #endregion
        #endregion VerticalViewScrollbarMode

        #region HorizontalViewScrollbarPosition

        /// <summary>
        /// The horizontal and vertical positions use different enum types, so a horizontal position
        /// cannot be assigned to the vertical field.
        /// </summary>
        private SeriesViewerHorizontalScrollbarPosition _HorizontalViewScrollbarPosition;

        #region Meta

        internal const string HorizontalViewScrollbarPositionPropertyName = "HorizontalViewScrollbarPosition";

        #endregion
        #endregion HorizontalViewScrollbarPosition

        #region VerticalViewScrollbarPosition

        /// <summary>
        /// Vertical scrollbar position, typed SeriesViewerVerticalScrollbarPosition.
        /// </summary>
        private SeriesViewerVerticalScrollbarPosition _VerticalViewScrollbarPosition;

        #region Meta

        internal const string VerticalViewScrollbarPositionPropertyName = "VerticalViewScrollbarPosition";

        #endregion
        #endregion VerticalViewScrollbarPosition

        #region HorizontalViewScrollbarFill

        #region Meta

        /// <summary>
        /// Horizontal scrollbar fill Brush; null until assigned.
        /// </summary>
        private Brush _HorizontalViewScrollbarFill;

        internal const string HorizontalViewScrollbarFillPropertyName = "HorizontalViewScrollbarFill";

        #endregion

        #endregion HorizontalViewScrollbarFill

        #region HorizontalViewScrollbarOutline

        #region Meta

        /// <summary>
        /// Horizontal scrollbar outline Brush, separate from the fill.
        /// </summary>
        private Brush _HorizontalViewScrollbarOutline;

        internal const string HorizontalViewScrollbarOutlinePropertyName = "HorizontalViewScrollbarOutline";

        #endregion

        #endregion HorizontalViewScrollbarOutline

        #region HorizontalViewScrollbarStrokeThickness
        /// <summary>
        /// Horizontal scrollbar names for stroke thickness, maximum opacity, corner radius, height,
        /// inset and track insets follow, each an internal constant.
        /// </summary>
        internal const string HorizontalViewScrollbarStrokeThicknessPropertyName = "HorizontalViewScrollbarStrokeThickness";
        #endregion HorizontalViewScrollbarStrokeThickness

        #region HorizontalViewScrollbarMaxOpacity
        internal const string HorizontalViewScrollbarMaxOpacityPropertyName = "HorizontalViewScrollbarMaxOpacity";
        #endregion HorizontalViewScrollbarMaxOpacity

        #region HorizontalViewScrollbarCornerRadius
        internal const string HorizontalViewScrollbarCornerRadiusPropertyName = "HorizontalViewScrollbarCornerRadius";
        #endregion HorizontalViewScrollbarCornerRadius

        #region HorizontalViewScrollbarHeight
        /// <summary>
        /// The horizontal bar has a height name where the vertical bar has a width name.
        /// </summary>
        internal const string HorizontalViewScrollbarHeightPropertyName = "HorizontalViewScrollbarHeight";
        #endregion HorizontalViewScrollbarHeight

        #region HorizontalViewScrollbarInset
        internal const string HorizontalViewScrollbarInsetPropertyName = "HorizontalViewScrollbarInset";
        #endregion HorizontalViewScrollbarInset

        #region HorizontalViewScrollbarTrackStartInset
        /// <summary>
        /// Track start and end insets are named separately, so each end can be inset differently.
        /// </summary>
        internal const string HorizontalViewScrollbarTrackStartInsetPropertyName = "HorizontalViewScrollbarTrackStartInset";
        #endregion HorizontalViewScrollbarTrackStartInset

        #region HorizontalViewScrollbarTrackEndInset
        internal const string HorizontalViewScrollbarTrackEndInsetPropertyName = "HorizontalViewScrollbarTrackEndInset";
        #endregion HorizontalViewScrollbarTrackEndInset

        #region HorizontalViewScrollbarShouldAddAutoTrackInsets
        internal const string HorizontalViewScrollbarShouldAddAutoTrackInsetsPropertyName = "HorizontalViewScrollbarShouldAddAutoTrackInsets";
        #endregion HorizontalViewScrollbarShouldAddAutoTrackInsets

        #region VerticalViewScrollbarFill

        #region Meta

        /// <summary>
        /// Vertical scrollbar fill Brush; null until assigned.
        /// </summary>
        private Brush _VerticalViewScrollbarFill;

        internal const string VerticalViewScrollbarFillPropertyName = "VerticalViewScrollbarFill";

        #endregion

        #endregion VerticalViewScrollbarFill

        #region VerticalViewScrollbarOutline

        #region Meta

        /// <summary>
        /// Vertical scrollbar outline Brush, separate from the fill.
        /// </summary>
        private Brush _VerticalViewScrollbarOutline;

        internal const string VerticalViewScrollbarOutlinePropertyName = "VerticalViewScrollbarOutline";

        #endregion

        #endregion VerticalViewScrollbarOutline

        #region VerticalViewScrollbarStrokeThickness
        internal const string VerticalViewScrollbarStrokeThicknessPropertyName = "VerticalViewScrollbarStrokeThickness";
        #endregion VerticalViewScrollbarStrokeThickness

        #region VerticalViewScrollbarMaxOpacity
        internal const string VerticalViewScrollbarMaxOpacityPropertyName = "VerticalViewScrollbarMaxOpacity";
        #endregion VerticalViewScrollbarMaxOpacity

        #region VerticalViewScrollbarCornerRadius
        internal const string VerticalViewScrollbarCornerRadiusPropertyName = "VerticalViewScrollbarCornerRadius";
        #endregion VerticalViewScrollbarCornerRadius

        #region VerticalViewScrollbarWidth
        /// <summary>
        /// The vertical counterpart of the horizontal height name is a width.
        /// </summary>
        internal const string VerticalViewScrollbarWidthPropertyName = "VerticalViewScrollbarWidth";
        #endregion VerticalViewScrollbarWidth

        #region VerticalViewScrollbarInset
        internal const string VerticalViewScrollbarInsetPropertyName = "VerticalViewScrollbarInset";
        #endregion VerticalViewScrollbarInset

        #region VerticalViewScrollbarTrackStartInset
        /// <summary>
        /// Vertical track start and end insets, named separately like the horizontal pair.
        /// </summary>
        internal const string VerticalViewScrollbarTrackStartInsetPropertyName = "VerticalViewScrollbarTrackStartInset";
        #endregion VerticalViewScrollbarTrackStartInset

        #region VerticalViewScrollbarTrackEndInset
        internal const string VerticalViewScrollbarTrackEndInsetPropertyName = "VerticalViewScrollbarTrackEndInset";
        #endregion VerticalViewScrollbarTrackEndInset

        #region VerticalViewScrollbarShouldAddAutoTrackInsets
        internal const string VerticalViewScrollbarShouldAddAutoTrackInsetsPropertyName = "VerticalViewScrollbarShouldAddAutoTrackInsets";
        #endregion VerticalViewScrollbarShouldAddAutoTrackInsets

        #region WindowRectMinWidth
        /// <summary>
        /// Minimum width and height names for the window rectangle, then for the window size, form
        /// two separate pairs.
        /// </summary>
        internal const string WindowRectMinWidthPropertyName = "WindowRectMinWidth";
        #endregion WindowRectMinWidth

        #region WindowRectMinHeight
        internal const string WindowRectMinHeightPropertyName = "WindowRectMinHeight";
        #endregion WindowRectMinHeight

        #region WindowSizeMinWidth
        internal const string WindowSizeMinWidthPropertyName = "WindowSizeMinWidth";
        #endregion WindowSizeMinWidth

        #region WindowSizeMinHeight
        internal const string WindowSizeMinHeightPropertyName = "WindowSizeMinHeight";
        #endregion WindowSizeMinHeight
        #region TitleForeground

        #region Meta

        protected const string TitleForegroundPropertyName = "TitleForeground";

        /// <summary>
        /// Title foreground Brush; null until assigned.
        /// </summary>
        private Brush _TitleForeground;

        #endregion
        #endregion TitleForeground

        #region ToolTipStyle

        #region Meta

        protected const string ToolTipStylePropertyName = "ToolTipStyle";

        /// <summary>
        /// A WPF Style reference for tooltips; null until assigned.
        /// </summary>
        private Style _ToolTipStyle;

        #endregion
        #endregion ToolTipStyle

        #region TransitionInDuration
        /// <summary>
        /// Protected name string for the transition-in duration.
        /// </summary>
        protected const string TransitionInDurationPropertyName = "TransitionInDuration";
        #endregion TransitionInDuration

        #region TransitionInEasingFunction

        #region Meta

        protected const string TransitionInEasingFunctionPropertyName = "TransitionInEasingFunction";

        /// <summary>
        /// EasingFunctionBase comes from System.Windows.Media.Animation, imported at the top; the
        /// in, out and general easing functions are three separate fields.
        /// </summary>
        private EasingFunctionBase _TransitionInEasingFunction;

        #endregion
        #endregion TransitionInEasingFunction

        #region TransitionOutDuration
        protected const string TransitionOutDurationPropertyName = "TransitionOutDuration";
        #endregion TransitionOutDuration

        #region TransitionOutEasingFunction

        #region Meta

        protected const string TransitionOutEasingFunctionPropertyName = "TransitionOutEasingFunction";

        /// <summary>
        /// Transition-out easing function, independent of the transition-in one.
        /// </summary>
        private EasingFunctionBase _TransitionOutEasingFunction;

        #endregion
        #endregion TransitionOutEasingFunction

        #region TransitionEasingFunction

        #region Meta

        protected const string TransitionEasingFunctionPropertyName = "TransitionEasingFunction";

        /// <summary>
        /// General transition easing function, a third field beside the in and out easings.
        /// </summary>
        private EasingFunctionBase _TransitionEasingFunction;

        #endregion
        #endregion TransitionEasingFunction

        #region TransitionDuration

        #region Meta

        protected const string TransitionDurationPropertyName = "TransitionDuration";

        /// <summary>
        /// A TimeSpan field defaults to TimeSpan.Zero, so until set the stored duration is zero.
        /// </summary>
        private TimeSpan _TransitionDuration;

        #endregion
        #endregion TransitionDuration

        #region SelectionTransitionDuration
        /// <summary>
        /// Selection, focus and highlighting transition durations each have their own name string.
        /// </summary>
        protected const string SelectionTransitionDurationPropertyName = "SelectionTransitionDuration";
        #endregion SelectionTransitionDuration

        #region FocusTransitionDuration
        protected const string FocusTransitionDurationPropertyName = "FocusTransitionDuration";
        #endregion FocusTransitionDuration

        #region HighlightingTransitionDuration
        protected const string HighlightingTransitionDurationPropertyName = "HighlightingTransitionDuration";
        #endregion HighlightingTransitionDuration

        #region TitleFontFamily

        #region Meta

        protected const string TitleFontFamilyPropertyName = "TitleFontFamily";

        /// <summary>
        /// WPF FontFamily reference for the title; null until assigned.
        /// </summary>
        private FontFamily _TitleFontFamily;

        #endregion
        #endregion TitleFontFamily

        #region TitleFontSize

        #region Meta

        protected const string TitleFontSizePropertyName = "TitleFontSize";

        /// <summary>
        /// A double that starts at 0 until assigned, so a zero size is what an unset field holds.
        /// </summary>
        private double _TitleFontSize;

        #endregion
        #endregion TitleFontSize

        #region TitleFontStretch

        #region Meta

        protected const string TitleFontStretchPropertyName = "TitleFontStretch";

        /// <summary>
        /// Title font stretch, stored as the WPF FontStretch struct.
        /// </summary>
        private FontStretch _TitleFontStretch;

        #endregion
        #endregion TitleFontStretch

        #region TitleFontStyle

        #region Meta

        protected const string TitleFontStylePropertyName = "TitleFontStyle";

        /// <summary>
        /// Title font style, stored as the WPF FontStyle struct.
        /// </summary>
        private FontStyle _TitleFontStyle;

        #endregion
        #endregion TitleFontStyle

        #region TitleFontWeight

        #region Meta

        protected const string TitleFontWeightPropertyName = "TitleFontWeight";

        /// <summary>
        /// Title font weight, stored as the WPF FontWeight struct.
        /// </summary>
        private FontWeight _TitleFontWeight;

        #endregion
        #endregion TitleFontWeight

        #region TitleMargin

        #region Meta

        protected const string TitleMarginPropertyName = "TitleMargin";

        /// <summary>
        /// Thickness is a struct, so until set all four sides (Left, Top, Right, Bottom) are 0.
        /// </summary>
        private Thickness _TitleMargin;

        #endregion
        #endregion TitleMargin

        #region SubtitleFontFamily

        #region Meta

        protected const string SubtitleFontFamilyPropertyName = "SubtitleFontFamily";

        /// <summary>
        /// Subtitle font family, independent of the title font family.
        /// </summary>
        private FontFamily _SubtitleFontFamily;

        #endregion
        #endregion SubtitleFontFamily

        #region SubtitleFontSize

        #region Meta

        protected const string SubtitleFontSizePropertyName = "SubtitleFontSize";

        /// <summary>
        /// Subtitle font size, also 0 until assigned.
        /// </summary>
        private double _SubtitleFontSize;

        #endregion
        #endregion SubtitleFontSize

        #region SubtitleFontStretch

        #region Meta

        protected const string SubtitleFontStretchPropertyName = "SubtitleFontStretch";

        /// <summary>
        /// Subtitle font stretch, separate from the title stretch.
        /// </summary>
        private FontStretch _SubtitleFontStretch;

        #endregion
        #endregion SubtitleFontStretch

        #region SubtitleFontStyle

        #region Meta

        protected const string SubtitleFontStylePropertyName = "SubtitleFontStyle";

        /// <summary>
        /// Subtitle font style, separate from the title style.
        /// </summary>
        private FontStyle _SubtitleFontStyle;

        #endregion
        #endregion SubtitleFontStyle

        #region SubtitleFontWeight

        #region Meta

        protected const string SubtitleFontWeightPropertyName = "SubtitleFontWeight";

        /// <summary>
        /// Subtitle font weight, separate from the title weight.
        /// </summary>
        private FontWeight _SubtitleFontWeight;

        #endregion
        #endregion SubtitleFontWeight

        #region SubtitleMargin

        #region Meta

        protected const string SubtitleMarginPropertyName = "SubtitleMargin";

        /// <summary>
        /// Subtitle margin Thickness; all sides are 0 until set.
        /// </summary>
        private Thickness _SubtitleMargin;

        #endregion
        #endregion SubtitleMargin

        #region SubtitleForeground

        #region Meta

        protected const string SubtitleForegroundPropertyName = "SubtitleForeground";

        /// <summary>
        /// Subtitle foreground Brush, separate from the title foreground.
        /// </summary>
        private Brush _SubtitleForeground;

        #endregion
        #endregion SubtitleForeground
        #region ToolTips

        #region Meta

        protected const string ToolTipsPropertyName = "ToolTips";

        /// <summary>
        /// Non-generic IList, so elements of any type can be added and are read back as object.
        /// </summary>
        private System.Collections.IList _ToolTips;

        #endregion
        #endregion ToolTips

        #endregion Public Read-Write
        #endregion Properties

        #region Properties

        /// <summary>
        /// Gets the type for the current domain chart instance.
        /// </summary>
        /// <remarks>
        /// To be defined by respective subclasses.
        /// </remarks>
        /// <value>The type of the domain.</value>
        public abstract DomainType DomainType { get; }

        #endregion
    }
}
