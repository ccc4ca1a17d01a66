using System;
using System.Collections;
using System.ComponentModel;
using Infragistics.Controls.Charts;
using Infragistics.Portable.Components.UI;
using Infragistics.Portable.Graphics.Media;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.DataVisualization
{
    /// <summary>
    /// Represents a base class that exposes common properties for all series controls.
    /// </summary>
    public abstract class Series : Infragistics.Controls.Charts.ILegendSeries, Infragistics.Controls.Charts.ILegendOwner, IWidgetExternalObject
    {
        #region Private Members

        /// <summary>
        /// Created lazily by the BoundListManager property. Callers that must not create one as a
        /// side effect, such as the ShouldSerialize methods, test this field directly.
        /// </summary>
        private BoundListManager boundListManager;
        /// <summary>
        /// True while binding goes through the BoundListManager: the source is an IBindingList or
        /// IListSource, or a non-empty DataMember was given. False while a plain IEnumerable is
        /// handed straight to the implementation's ItemsSource. DataSource, ResetDataSource,
        /// ResetDataMember and OnEndInit all branch on this flag.
        /// </summary>
        private bool isDataBound;

        /// <summary>
        /// One tooltip content object is kept for the life of the series. The
        /// TooltipContentUpdating accessors only swap its GetContent delegate, and attach it to or
        /// detach it from the implementation's ToolTip.
        /// </summary>
        private ChartTooltipContent _tooltipContent = new ChartTooltipContent();
        /// <summary>
        /// Multicast delegate for the TooltipContentUpdating event. Whether it is null decides
        /// whether the custom tooltip content is attached.
        /// </summary>
        private ChartTooltipContentHandler _tooltipContentUpdating;
        /// <summary>
        /// Guid.Empty means no id has been assigned yet. The Id getter replaces it with a new Guid
        /// on first read, so SeriesFromId never matches an unassigned series.
        /// </summary>
        private Guid id = Guid.Empty;

        /// <summary>
        /// The portable chart series that does all the work. Nearly every member of this class
        /// forwards to it. It is set once in the constructor and never replaced.
        /// </summary>
        internal readonly Infragistics.Controls.Charts.Series _implementation;
        #endregion Private Members

        #region Constructor

        /// <summary>
        /// Wraps an existing portable series. Derived classes supply the concrete implementation,
        /// and this base class links it back to the wrapper.
        /// </summary>
        internal Series(Infragistics.Controls.Charts.Series impl)
        {
            // The field is assigned before anything else because OnCreateImplementation and every
            // property read it through Implementation.
            _implementation = impl;
            // Registers this wrapper as the implementation's external object.
            // WidgetUtilities.ToExternalObject and the Legend and SeriesViewer getters resolve
            // portable objects back to their wrappers through this link.
            _implementation.ExternalObject = this;
            // Hooks the implementation's PropertyUpdated, independent of any public subscribers.
            // This lets a data binding be reapplied when the series joins a viewer.
            OnCreateImplementation();
        } 
        #endregion Constructor

        #region Public Properties

        #region ActualAreaFillOpacity
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public double ActualAreaFillOpacity
        {
            get { return Implementation.ActualAreaFillOpacity; }
        }
        #endregion ActualAreaFillOpacity

        #region ActualBrush
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Brush ActualBrush
        {
            get { return Brush.FromBrush(Implementation.ActualBrush); }
        }
        #endregion ActualBrush

        #region ActualCloseLabel
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public String ActualCloseLabel
        {
            get { return Implementation.ActualCloseLabel; }
        }
        #endregion ActualCloseLabel

        #region ActualHighLabel
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public String ActualHighLabel
        {
            get { return Implementation.ActualHighLabel; }
        }
        #endregion ActualHighLabel

        #region ActualHighlightedValuesFadeOpacity
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public double ActualHighlightedValuesFadeOpacity
        {
            get { return Implementation.ActualHighlightedValuesFadeOpacity; }
        }
        #endregion ActualHighlightedValuesFadeOpacity

        #region ActualHighlightingFadeOpacity
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public double ActualHighlightingFadeOpacity
        {
            get { return Implementation.ActualHighlightingFadeOpacity; }
        }
        #endregion ActualHighlightingFadeOpacity

        #region ActualHighlightingMode
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public SeriesHighlightingMode ActualHighlightingMode
        {
            get { return (SeriesHighlightingMode)Implementation.ActualHighlightingMode; }
        }
        #endregion ActualHighlightingMode

        #region ActualHitTestMode
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public SeriesHitTestMode ActualHitTestMode
        {
            get { return (SeriesHitTestMode)Implementation.ActualHitTestMode; }
        }
        #endregion ActualHitTestMode

        #region ActualLayers
        /// <exclude />
        [LocalizedDescription("LD_Series_P_ActualLayers")]
        public SeriesLayerCollection ActualLayers
        {
            // Converts the portable layer collection to its Windows Forms wrapper through its
            // external object.
            get { return (SeriesLayerCollection)WidgetUtilities.ToExternalObject(Implementation.ActualLayers); }
        }
        #endregion ActualLayers

        #region ActualLegendItemBadgeBrush
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Brush ActualLegendItemBadgeBrush
        {
            get { return Brush.FromBrush(Implementation.ActualLegendItemBadgeBrush); }
        }
        #endregion ActualLegendItemBadgeBrush

        #region ActualLegendItemBadgeOutline
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Brush ActualLegendItemBadgeOutline
        {
            get { return Brush.FromBrush(Implementation.ActualLegendItemBadgeOutline); }
        }
        #endregion ActualLegendItemBadgeOutline

        #region ActualLowLabel
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public String ActualLowLabel
        {
            get { return Implementation.ActualLowLabel; }
        }
        #endregion ActualLowLabel

        #region ActualMarkerFillOpacity
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public double ActualMarkerFillOpacity
        {
            get { return Implementation.ActualMarkerFillOpacity; }
        }
        #endregion ActualMarkerFillOpacity

        #region ActualOpenLabel
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public String ActualOpenLabel
        {
            get { return Implementation.ActualOpenLabel; }
        }
        #endregion ActualOpenLabel

        #region ActualOutline
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Brush ActualOutline
        {
            get { return Brush.FromBrush(Implementation.ActualOutline); }
        }
        #endregion ActualOutline

        #region ActualRadiusLabel
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public String ActualRadiusLabel
        {
            get { return Implementation.ActualRadiusLabel; }
        }
        #endregion ActualRadiusLabel

        #region ActualResolution
        /// <exclude />
        public double ActualResolution
        {
            get { return Implementation.ActualResolution; }
        }
        #endregion ActualResolution

        #region ActualThickness
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public double ActualThickness
        {
            get { return Implementation.ActualThickness; }
        }
        #endregion ActualThickness

        #region ActualValueLabel
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public String ActualValueLabel
        {
            get { return Implementation.ActualValueLabel; }
        }
        #endregion ActualValueLabel

        #region ActualVolumeLabel
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public String ActualVolumeLabel
        {
            get { return Implementation.ActualVolumeLabel; }
        }
        #endregion ActualVolumeLabel

        #region AreaFillOpacity

        /// <summary>
        /// Returns or sets a value that determines the opacity of the area above the series line/spline.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        [LocalizedDescription("LD_Series_P_AreaFillOpacity")]
        public double AreaFillOpacity
        {
            get
            {
                return Implementation.AreaFillOpacity;
            }
            set
            {
                Implementation.AreaFillOpacity = value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeAreaFillOpacity()
        {
            // Default is 1. Equals is used so the test behaves like the other double properties.
            return AreaFillOpacity.Equals(1d) == false;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetAreaFillOpacity()
        {
            // Restores the default of 1 that ShouldSerializeAreaFillOpacity tests against.
            AreaFillOpacity = 1d;
        }
        
        #endregion //AreaFillOpacity
        
        #region Brush

        /// <summary>
        /// Keeps the wrapper brush that was assigned. The implementation only receives the
        /// converted portable brush, so the getter returns what was set, not a brush rebuilt from
        /// the implementation.
        /// </summary>
        private Brush _brush;

        /// <summary>
        /// Gets or sets a brush object that is used to fill this series.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        [LocalizedDescription("LD_Series_P_Brush")]
        public Brush Brush
        {
            get
            {
                // Returns the cached wrapper, not Implementation.Brush. A brush applied to the
                // implementation by other means is not reflected here; ActualBrush reads the
                // implementation instead.
                return _brush;
            }

            set
            {
                // Skips the conversion and the implementation update when the same brush is
                // assigned again.
                if (_brush != value)
                {
                    _brush = value;
                    // Null is passed through ToBrush as well, so ResetBrush clears the
                    // implementation's brush too.
                    Implementation.Brush = Brush.ToBrush(value);
                }
            }
        }

        /// <exclude />
        protected bool ShouldSerializeBrush()
        {
            // Only an explicitly assigned brush is persisted. Null means the chart chooses the
            // brush.
            return Brush != null;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetBrush()
        {
            Brush = null;
        }
        #endregion //Brush

        #region DashArray

        /// <summary>
        /// Gets or sets a DoubleCollection that contains pairs of numbers, that specify the pattern of dashes and gaps that is used to outline the series.
        /// </summary>
        [LocalizedDescription("LD_Series_P_DashArray")]
        public DoubleCollection DashArray
        {
            get
            {
                return Implementation.DashArray;
            }
            set
            {
                Implementation.DashArray = value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeDashArray()
        {
            // Null is the default, so only an assigned dash pattern is persisted.
            return DashArray != null;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDashArray()
        {
            DashArray = null;
        }

        #endregion //DashArray

        #region DataLegendKey

        /// <summary>
        /// Returns the key from the data source content that is used to resolve the index, marker style, and other properties of the series legend item.
        /// </summary>
        [LocalizedDescription("LD_Series_P_DataLegendKey")]
        public String DataLegendKey
        {
            get
            {
                return Implementation.DataLegendKey;
            }
        }

        #endregion //DataLegendKey

        #region ExpectFunctions

        /// <summary>
        /// Returns or sets whether set this series is expected to have function expressions bound to its properties.
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_Series_P_ExpectFunctions")]
        public bool ExpectFunctions
        {
            get
            {
                return Implementation.ExpectFunctions;
            }
            set
            {
                Implementation.ExpectFunctions = value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeExpectFunctions()
        {
            // Default is false, so the property is persisted only when it is true.
            return ExpectFunctions;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetExpectFunctions()
        {
            ExpectFunctions = false;
        }
        
        #endregion //ExpectFunctions
        
        #region FinalValue
        ///<exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public double FinalValue
        {
            get { return Implementation.FinalValue; }
        }
        #endregion //FinalValue
        
        #region HasMarkers
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool HasMarkers
        {
            get { return Implementation.HasMarkers; }
        }
        #endregion //HasMarkers
        
        #region HasOnlyMarkers
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool HasOnlyMarkers
        {
            get { return Implementation.HasOnlyMarkers; }
        }
        #endregion //HasOnlyMarkers

        #region HasValueAxis

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool HasValueAxis
        {
            get
            {
                return Implementation.HasValueAxis;
            }
        }

        #endregion //HasValueAxis

        #region HighlightedDataSource
        /// <exclude />
        [JsonAPITreatAsRefAttribute]
        [TSWidgetMemberName("highlightedDataSource")]
        [LocalizedDescription("LD_Series_P_HighlightedDataSource")]
        public IEnumerable HighlightedDataSource
        {
            get
            {
                // The public name HighlightedDataSource maps onto the implementation's
                // HighlightedItemsSource.
                return Implementation.HighlightedItemsSource;
            }
            set
            {
                Implementation.HighlightedItemsSource = value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeHighlightedDataSource()
        {
            return HighlightedDataSource != null;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetHighlightedDataSource()
        {
            HighlightedDataSource = null;
        }
        #endregion //HighlightedDataSource

        #region HighlightedTitleSuffix

        /// <summary>
        /// Returns or sets a suffix to display after item title if item highlighting is enabled and series has highlighted values.
        /// </summary>
        [LocalizedDescription("LD_Series_P_HighlightedTitleSuffix")]
        public String HighlightedTitleSuffix
        {
            get
            {
                return Implementation.HighlightedTitleSuffix;
            }
            set
            {
                Implementation.HighlightedTitleSuffix = value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeHighlightedTitleSuffix()
        {
            // Default is the literal " - Highlighted". It must match ResetHighlightedTitleSuffix
            // exactly, or the designer would persist the default.
            return HighlightedTitleSuffix != " - Highlighted";
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetHighlightedTitleSuffix()
        {
            // Must stay identical to the string tested in ShouldSerializeHighlightedTitleSuffix.
            HighlightedTitleSuffix = " - Highlighted";
        }
        #endregion //HighlightedTitleSuffix

        #region HighlightedValuesDisplayMode

        /// <summary>
        /// Returns or sets how highlighted values are displayed.
        /// When set to "Auto", the chart is controlling, so that the markers and callouts of highlighted items are not displayed, and so that the series is faded as set by the HighlightingFadeOpacity and HighlightedValuesFadeOpacity properties.
        /// Otherwise, the highlighted items display as set by their properties for that section and for each of the layers of the series.
        /// </summary>
        [LocalizedDescription("LD_Series_P_HighlightedValuesDisplayMode")]
        public SeriesHighlightedValuesDisplayMode HighlightedValuesDisplayMode
        {
            get
            {
                return (SeriesHighlightedValuesDisplayMode)Implementation.HighlightedValuesDisplayMode;
            }
            set
            {
                // The two SeriesHighlightedValuesDisplayMode enums are cast by numeric value, so
                // their members must keep the same underlying values in both.
                Implementation.HighlightedValuesDisplayMode = (Infragistics.Controls.Charts.SeriesHighlightedValuesDisplayMode)value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeHighlightedValuesDisplayMode()
        {
            // Auto is the default value that is not persisted.
            return HighlightedValuesDisplayMode != SeriesHighlightedValuesDisplayMode.Auto;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetHighlightedValuesDisplayMode()
        {
            HighlightedValuesDisplayMode = SeriesHighlightedValuesDisplayMode.Auto;
        }

        #endregion //HighlightedValuesDisplayMode

        #region HighlightedValuesExtraPropertyOverlays

        /// <summary>
        /// Returns or sets a collection of property overlay objects that can be used to provide additional overrides to apply to the highlighted values of this series when highlighting is enabled.
        /// </summary>
        [JsonAPITreatAsCollectionAttribute]
        [LocalizedDescription("LD_Series_P_HighlightedValuesExtraPropertyOverlays")]
        public SeriesLayerPropertyOverlayCollection HighlightedValuesExtraPropertyOverlays
        {
            get
            {
                // Wraps the portable overlay collection. There is no setter; callers change the
                // returned collection.
                return (SeriesLayerPropertyOverlayCollection)WidgetUtilities.ToExternalObject(Implementation.HighlightedValuesExtraPropertyOverlays);
            }
        }
        
        #endregion //HighlightedValuesExtraPropertyOverlays

        #region HighlightedValuesFadeOpacity

        /// <summary>
        /// Returns or sets a value that indicates how visible the highlighted values of this series will be when relative series highlighting mode is applied.
        ///  A value of double.NaN indicates that the value of the chart property will be used.
        ///  Setting this value to 0.0 effectively hides the highlighted values of this series when any relative highlighting mode is applied to show highlighted values near beginning of item link path.
        /// </summary>
        [LocalizedCategory("LC_Misc")]
        [LocalizedDescription("LD_Series_P_HighlightedValuesFadeOpacity")]
        public double HighlightedValuesFadeOpacity
        {
            get
            {
                return Implementation.HighlightedValuesFadeOpacity;
            }
            set
            {
                Implementation.HighlightedValuesFadeOpacity = value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeHighlightedValuesFadeOpacity()
        {
            // NaN means the chart-level value applies. double.Equals treats NaN as equal to NaN,
            // whereas == would always be false here and would persist NaN.
            return HighlightedValuesFadeOpacity.Equals(double.NaN) == false;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetHighlightedValuesFadeOpacity()
        {
            // NaN hands the value back to the chart-level setting.
            HighlightedValuesFadeOpacity = double.NaN;
        }

        #endregion //HighlightedValuesFadeOpacity

        #region HighlightingFadeOpacity

        /// <summary>
        /// Returns or sets the faded opacity of this series when "Fade" highlighting mode is applied.
        /// A value of double.NaN indicates that the value of the chart property will be used.
        /// </summary>
        [LocalizedCategory("LC_Misc")]
        [LocalizedDescription("LD_Series_P_HighlightingFadeOpacity")]
        public double HighlightingFadeOpacity
        {
            get
            {
                return Implementation.HighlightingFadeOpacity;
            }
            set
            {
                Implementation.HighlightingFadeOpacity = value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeHighlightingFadeOpacity()
        {
            // Equals is used because NaN == NaN is false. With ==, the default NaN would always be
            // serialized.
            return HighlightingFadeOpacity.Equals(double.NaN) == false;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetHighlightingFadeOpacity()
        {
            HighlightingFadeOpacity = double.NaN;
        }

        #endregion //HighlightingFadeOpacity

        #region HitTestMode

        /// <summary>
        /// Returns or sets how the series determines its hit test candidates for touch and mouse interaction.
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_Series_P_HitTestMode")]
        public SeriesHitTestMode HitTestMode
        {
            get
            {
                return (SeriesHitTestMode)Implementation.HitTestMode;
            }
            set
            {
                // The cast maps enums by numeric value, so both SeriesHitTestMode enums must keep
                // matching values.
                Implementation.HitTestMode = (Infragistics.Controls.Charts.SeriesHitTestMode)value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeHitTestMode()
        {
            return HitTestMode != SeriesHitTestMode.Auto;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetHitTestMode()
        {
            HitTestMode = SeriesHitTestMode.Auto;
        }
        
        #endregion //HitTestMode

        #region Implementation

        /// <summary>
        /// Internal access to the portable series. Other wrapper types reach it here, for example
        /// through IWidgetExternalObject.InternalObject.
        /// </summary>
        internal Infragistics.Controls.Charts.Series Implementation
        {
            get { return this._implementation; }
        }

        #endregion  //Implementation

        #region ILegendSeries Members

        Infragistics.Controls.Charts.ILegendOwner Infragistics.Controls.Charts.ILegendSeries.Container
        {
            // The legend interface is implemented explicitly and delegated, so the legend sees the
            // same container as the portable series.
            get { return ((Infragistics.Controls.Charts.ILegendSeries)this.Implementation).Container; }
        }

        bool Infragistics.Controls.Charts.ILegendSeries.HasSubItems
        {
            get { return ((Infragistics.Controls.Charts.ILegendSeries)this.Implementation).HasSubItems; }
        }
        #endregion

        #region IWidgetExternalObject Members

        object IWidgetExternalObject.InternalObject
        {
            // Lets WidgetUtilities move from this wrapper back to the portable series.
            get { return this.Implementation; }
        }

        #endregion

        #region IsActualLegendFinancial

        /// <exclude />
        [LocalizedCategory("LC_Misc")]
        [LocalizedDescription("LD_Series_P_IsActualLegendFinancial")]
        public bool IsActualLegendFinancial
        {
            get
            {
                return Implementation.IsActualLegendFinancial;
            }
        }
        
        #endregion //IsActualLegendFinancial
        
        #region IsAnnotationCalloutLayer
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsAnnotationCalloutLayer
        {
            get { return Implementation.IsAnnotationCalloutLayer; }
        }
        #endregion //IsAnnotationCalloutLayer

        #region IsAnnotationCrosshairLayer
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsAnnotationCrosshairLayer
        {
            get { return Implementation.IsAnnotationCrosshairLayer; }
        }
        #endregion //IsAnnotationCrosshairLayer

        #region IsAnnotationFinalValue
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsAnnotationFinalValue
        {
            get { return Implementation.IsAnnotationFinalValue; }
        }
        #endregion //IsAnnotationFinalValue

        #region IsAnnotationHoverLayer
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsAnnotationHoverLayer
        {
            get { return Implementation.IsAnnotationHoverLayer; }
        }
        #endregion //IsAnnotationHoverLayer

        #region IsAnnotationLayer
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsAnnotationLayer
        {
            get { return Implementation.IsAnnotationLayer; }
        }
        #endregion //IsAnnotationLayer

        #region IsAnnotationValueLayer
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsAnnotationValueLayer
        {
            get { return Implementation.IsAnnotationValueLayer; }
        }
        #endregion //IsAnnotationValueLayer

        #region IsArea
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsArea
        {
            get { return Implementation.IsArea; }
        }
        #endregion IsArea
        
        #region IsAreaOrLine
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsAreaOrLine
        {
            get { return Implementation.IsAreaOrLine; }
        }
        #endregion IsAreaOrLine

        #region IsBar
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsBar
        {
            get { return Implementation.IsBar; }
        }
        #endregion //IsBar

        #region IsCategory
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsCategory
        {
            get { return Implementation.IsCategory; }
        }
        #endregion //IsCategory

        #region IsColumn

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsColumn
        {
            get
            {
                return Implementation.IsColumn;
            }
        }

        #endregion //IsColumn

        #region IsComponentHighlightingModeIgnored

        /// <summary>
        /// Returns or sets whether to ignore highlighting at "Pie" section level and instead manage the highlighting of "Pie" section components manually.
        /// This property is ignored when relative item highlighting is enabled because this highlighting mode cannot be used with the "Pie" chart type.
        /// </summary>
        [LocalizedCategory("LC_Misc")]
        [LocalizedDescription("LD_Series_P_IsComponentHighlightingModeIgnored")]
        public bool IsComponentHighlightingModeIgnored
        {
            get
            {
                return Implementation.IsComponentHighlightingModeIgnored;
            }
            set
            {
                Implementation.IsComponentHighlightingModeIgnored = value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeIsComponentHighlightingModeIgnored()
        {
            return IsComponentHighlightingModeIgnored;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetIsComponentHighlightingModeIgnored()
        {
            IsComponentHighlightingModeIgnored = false;
        }

        #endregion //IsComponentHighlightingModeIgnored

        #region IsDefaultCrosshairBehaviorDisabled

        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsDefaultCrosshairBehaviorDisabled 
        {
            get { return Implementation.IsDefaultCrosshairBehaviorDisabled; }
        }

        #endregion //IsDefaultCrosshairBehaviorDisabled
        
        #region IsDefaultTooltipBehaviorDisabled
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsDefaultTooltipBehaviorDisabled 
        {
            get { return Implementation.IsDefaultTooltipBehaviorDisabled; }
        }
        #endregion //IsDefaultTooltipBehaviorDisabled

        #region IsFinancial
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsFinancial
        {
            get { return Implementation.IsFinancial; }
        }
        #endregion //IsFinancial

        #region IsFinancialIndicator
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsFinancialIndicator
        {
            get { return Implementation.IsFinancialIndicator; }
        }
        #endregion //IsFinancialIndicator

        #region IsFinancialOverlay
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsFinancialOverlay
        {
            get { return Implementation.IsFinancialOverlay; }
        }
        #endregion //IsFinancialOverlay

        #region IsFinancialSeries
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsFinancialSeries
        {
            get { return Implementation.IsFinancialSeries; }
        }
        #endregion //IsFinancialSeries

        #region IsFinancialWaterfall
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsFinancialWaterfall
        {
            get { return Implementation.IsFinancialWaterfall; }
        }
        #endregion //IsFinancialWaterfall

        #region IsFragment
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsFragment
        {
            get { return Implementation.IsFragment; }
        }
        #endregion //IsFragment

        #region IsGeographic
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsGeographic
        {
            get { return Implementation.IsGeographic; }
        }
        #endregion //IsGeographic

        #region IsHighlightingEnabled

        /// <summary>
        /// Returns or sets a value that indicates whether to enable relative item highlighting for this series.
        /// Note that highlighting is automatically enabled for the "Pie", "Bubble", and "Scatter" chart types.
        /// </summary>
        [LocalizedCategory("LC_Misc")]
        [LocalizedDescription("LD_Series_P_IsHighlightingEnabled")]
        public bool IsHighlightingEnabled
        {
            get
            {
                return Implementation.IsHighlightingEnabled;
            }
            set
            {
                Implementation.IsHighlightingEnabled = value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeIsHighlightingEnabled()
        {
            // Default is false, so only an enabled state is persisted.
            return IsHighlightingEnabled;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetIsHighlightingEnabled()
        {
            IsHighlightingEnabled = false;
        }

        #endregion //IsHighlightingEnabled

        #region IsIndexed
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsIndexed
        {
            get { return Implementation.IsIndexed; }
        }
        #endregion //IsIndexed

        #region IsLineContour

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsLineContour
        {
            get
            {
                return Implementation.IsLineContour;
            }
        }

        #endregion //IsLineContour

        #region IsLineOnly
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsLineOnly
        {
            get { return Implementation.IsLineOnly; }
        }
        #endregion //IsLineOnly

        #region IsMarkerlessDisplayPreferred
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsMarkerlessDisplayPreferred
        {
            get { return Implementation.IsMarkerlessDisplayPreferred; }
        }
        #endregion //IsMarkerlessDisplayPreferred

        #region IsNegativeColorSupported

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsNegativeColorSupported
        {
            get
            {
                return Implementation.IsNegativeColorSupported;
            }
        }

        #endregion //IsNegativeColorSupported

        #region IsPie

        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsPie
        {
            get
            {
                return Implementation.IsPie;
            }
        }

        #endregion //IsPie

        #region IsPixel

        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsPixel
        {
            get { return Implementation.IsPixel; }
        }

        #endregion //IsPixel

        #region IsPolar
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsPolar
        {
            get { return Implementation.IsPolar; }
        }
        #endregion //IsPolar

        #region IsPolygon
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsPolygon
        {
            get { return Implementation.IsPolygon; }
        }
        #endregion //IsPolygon

        #region IsPolyline

        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsPolyline
        {
            get
            {
                return Implementation.IsPolyline;
            }
        }

        #endregion //IsPolyline

        #region IsRadial
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsRadial
        {
            get { return Implementation.IsRadial; }
        }
        #endregion //IsRadial

        #region IsRange
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsRange
        {
            get { return Implementation.IsRange; }
        }
        #endregion //IsRange

        #region IsScatter
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsScatter
        {
            get { return Implementation.IsScatter; }
        }
        #endregion //IsScatter

        #region IsShape
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsShape
        {
            get { return Implementation.IsShape; }
        }
        #endregion //IsShape

        #region IsShapeControl
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsShapeControl 
        {
            get { return Implementation.IsShapeControl; }
        }
        #endregion //IsShapeControl

        #region IsSpline

        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsSpline
        {
            get
            {
                return Implementation.IsSpline;
            }
        }

        #endregion //IsSpline

        #region IsStacked

        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsStacked
        {
            get
            {
                return Implementation.IsStacked;
            }
        }

        #endregion //IsStacked

        #region IsStep
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsStep
        {
            get { return Implementation.IsStep; }
        }
        #endregion //IsStep

        #region IsSummarizationSupported
        /// <exclude />
        public bool IsSummarizationSupported
        {
            get { return Implementation.IsSummarizationSupported; }
        }
        #endregion IsSummarizationSupported

        #region IsTile
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsTile
        {
            get { return Implementation.IsTile; }
        }
        #endregion //IsTile

        #region IsUsableInLegend
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsUsableInLegend
        {
            get { return Implementation.IsUsableInLegend; }
        }
        #endregion //IsUsableInLegend

        #region IsValueAxisInverted

        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsValueAxisInverted
        {
            get
            {
                return Implementation.IsValueAxisInverted;
            }
        }

        #endregion //IsValueAxisInverted

        #region IsValueOverlay
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsValueOverlay
        {
            get { return Implementation.IsValueOverlay; }
        }
        #endregion //IsValueOverlay

        #region IsVertical

        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsVertical
        {
            get
            {
                return Implementation.IsVertical;
            }
        }

        #endregion //IsVertical

        #region IsWaterfall
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsWaterfall
        {
            get { return Implementation.IsWaterfall; }
        }
        #endregion //IsWaterfall

        #region Layers

        /// <summary>
        /// Returns collection of layers (for example, annotation layers, value layers, crosshair layers, etc).
        /// </summary>
        [JsonAPITreatAsCollectionAttribute]
        [LocalizedDescription("LD_Series_P_Layers")]
        public SeriesLayerCollection Layers
        {
            get
            {
                // Returns the wrapper of the implementation's layer collection. Items are added to
                // the returned collection, as there is no setter.
                return (SeriesLayerCollection)WidgetUtilities.ToExternalObject(Implementation.Layers);
            }
        }

        #endregion //Layers

        #region LegendItemBadgeMode

        /// <summary>
        /// Gets or sets the way badge is rendered in the legend.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        [LocalizedDescription("LD_Series_P_LegendItemBadgeMode")]
        public Infragistics.Portable.Components.LegendItemBadgeMode LegendItemBadgeMode
        {
            get
            {
                return Implementation.LegendItemBadgeMode;
            }
            set
            {
                Implementation.LegendItemBadgeMode = value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeLegendItemBadgeMode()
        {
            // Default is LegendItemBadgeMode.Default.
            return LegendItemBadgeMode != Infragistics.Portable.Components.LegendItemBadgeMode.Default;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetLegendItemBadgeMode()
        {
            LegendItemBadgeMode = Infragistics.Portable.Components.LegendItemBadgeMode.Default;
        }

        #endregion //LegendItemBadgeMode
        

        #region LegendItemBadgeShape

        /// <summary>
        /// Returns or sets the shape of the legend item badge.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        [LocalizedDescription("LD_Series_P_LegendItemBadgeShape")]
        public LegendItemBadgeShape LegendItemBadgeShape
        {
            get
            {
                return Implementation.LegendItemBadgeShape;
            }
            set
            {
                Implementation.LegendItemBadgeShape = value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeLegendItemBadgeShape()
        {
            // Default is LegendItemBadgeShape.Default.
            return LegendItemBadgeShape != LegendItemBadgeShape.Default;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetLegendItemBadgeShape()
        {
            LegendItemBadgeShape = LegendItemBadgeShape.Default;
        }

        #endregion //LegendItemBadgeShape

        #region LegendItemVisibility

        /// <summary>
        /// Gets or sets the visibility of the individual legend item from the series.
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_Series_P_LegendItemVisibility")]
        public Visibility LegendItemVisibility
        {
            get
            {
                return Implementation.LegendItemVisibility;
            }
            set
            {
                Implementation.LegendItemVisibility = value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeLegendItemVisibility()
        {
            // Default is Visible.
            return LegendItemVisibility != Visibility.Visible;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetLegendItemVisibility()
        {
            LegendItemVisibility = Visibility.Visible;
        }
        
        #endregion //LegendItemVisibility
        
        #region LineCap

        /// <summary>
        /// Specifies the shape to be used at the ends of the open subpaths(and dashes, if any) when they are outlined.
        /// </summary>
        [LocalizedDescription("LD_Series_P_LineCap")]
        public PenLineCap LineCap
        {
            get
            {
                return Implementation.LineCap;
            }
            set
            {
                Implementation.LineCap = value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeLineCap()
        {
            // Default is Flat, matching ResetLineCap.
            return LineCap != PenLineCap.Flat;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetLineCap()
        {
            LineCap = PenLineCap.Flat;
        }

        #endregion //LineCap

        #region LineJoin

        /// <summary>
        /// Specifies the shape to be used at the corners of the paths.
        /// </summary>
        [LocalizedDescription("LD_Series_P_LineJoin")]
        public PenLineJoin LineJoin
        {
            get
            {
                return Implementation.LineJoin;
            }
            set
            {
                Implementation.LineJoin = value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeLineJoin()
        {
            // Default is Miter, matching ResetLineJoin.
            return LineJoin != PenLineJoin.Miter;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetLineJoin()
        {
            LineJoin = PenLineJoin.Miter;
        }

        #endregion //LineJoin
        
        #region MarkerFillOpacity

        /// <summary>
        /// Returns or sets a value that determines the opacity of the current series markers.
        /// If double.NaN value is used, the marker opacity matches the series opacity.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        [LocalizedDescription("LD_Series_P_MarkerFillOpacity")]
        public double MarkerFillOpacity
        {
            get
            {
                return Implementation.MarkerFillOpacity;
            }
            set
            {
                Implementation.MarkerFillOpacity = value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeMarkerFillOpacity()
        {
            // NaN means the marker opacity follows the series opacity. Equals is used so that NaN
            // compares equal to itself.
            return MarkerFillOpacity.Equals(double.NaN) == false;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetMarkerFillOpacity()
        {
            MarkerFillOpacity = double.NaN;
        }
        
        #endregion //MarkerFillOpacity
        
        #region MouseOverEnabled

        /// <summary>
        /// Returns or sets whether user interface processing for hover is enabled while using the mouse.
        /// </summary>
        [LocalizedDescription("LD_Series_P_MouseOverEnabled")]
        public bool MouseOverEnabled
        {
            get
            {
                return Implementation.MouseOverEnabled;
            }
            set
            {
                Implementation.MouseOverEnabled = value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeMouseOverEnabled()
        {
            return MouseOverEnabled;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetMouseOverEnabled()
        {
            MouseOverEnabled = false;
        }
        
        #endregion //MouseOverEnabled

        #region Outline

        /// <summary>
        /// Same caching scheme as _brush: the wrapper keeps what was assigned and the
        /// implementation gets the converted brush.
        /// </summary>
        private Brush _outline;

        /// <summary>
        /// Gets or sets a brush object that outlines this series.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        [LocalizedDescription("LD_Series_P_Outline")]
        public Brush Outline
        {
            get
            {
                // Returns the cached wrapper, not the implementation's outline. ActualOutline
                // reads the implementation instead.
                return _outline;
            }

            set
            {
                // Converts and forwards only when a different outline is assigned.
                if (_outline != value)
                {
                    _outline = value;
                    // A null outline is converted and forwarded too, so ResetOutline clears the
                    // implementation's value.
                    Implementation.Outline = Brush.ToBrush(value);
                }
            }
        }

        /// <exclude />
        protected bool ShouldSerializeOutline()
        {
            return Outline != null;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetOutline()
        {
            Outline = null;
        }
        #endregion //Outline

        #region OutlineMode

        /// <summary>
        /// Get or set the display mode for series outline.
        /// </summary>
        [LocalizedDescription("LD_Series_P_OutlineMode")]
        public SeriesOutlineMode OutlineMode
        {
            get
            {
                return (SeriesOutlineMode)Implementation.OutlineMode;
            }
            set
            {
                // The cast depends on both SeriesOutlineMode enums sharing numeric values.
                Implementation.OutlineMode = (Infragistics.Controls.Charts.SeriesOutlineMode)value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeOutlineMode()
        {
            return OutlineMode != SeriesOutlineMode.Auto;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetOutlineMode()
        {
            OutlineMode = SeriesOutlineMode.Auto;
        }

        #endregion //OutlineMode

        #region PercentChange

        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public double PercentChange
        {
            get { return Implementation.PercentChange; }
        }
        #endregion //PercentChange
        
        #region Resolution
        /// <summary>
        /// Returns or sets the resolution of the series
        /// 
        ///In case of shapefile series, the resolution indicates which detail level should be rendered based on the window rectangle.
        ///For efficient rendering the developer should set this property
        ///from within the propertychanged handler of the WindowRect property.
        ///The window rect maps to the visible area of the view. The resolution is usually calculated as
        ///WindowRect.Width/MapExtents.Width or WindowRect.Height/MapExtents.Height(depending on which one is smaller.)
        ///Since the control will calculate the optimum default resolution internally to use, this parameter only ends
        ///up being used if it is non zero.
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_Series_P_Resolution")]
        public double Resolution
        {
            get
            {
                return Implementation.Resolution;
            }
            set
            {
                Implementation.Resolution = value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeResolution()
        {
            // NaN is the stored default. The doc comment says a value is only used when non-zero;
            // the serializer just checks for NaN.
            return Resolution.Equals(double.NaN) == false;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetResolution()
        {
            Resolution = double.NaN;
        }
        #endregion Resolution

        #region SafeActualBrush
        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Brush SafeActualBrush
        {
            get { return Brush.FromBrush(Implementation.SafeActualBrush); }
        }
        #endregion //SafeActualBrush
        
        #region ShouldAnimateOnDataSourceSwap

        /// <summary>
        /// Indicates whether data change animation should occur when the series datasource property is changed.
        /// </summary>
        [LocalizedDescription("LD_Series_P_ShouldAnimateOnDataSourceSwap")]
        public bool ShouldAnimateOnDataSourceSwap
        {
            get
            {
                return Implementation.ShouldAnimateOnDataSourceSwap;
            }
            set
            {
                Implementation.ShouldAnimateOnDataSourceSwap = value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeShouldAnimateOnDataSourceSwap()
        {
            return ShouldAnimateOnDataSourceSwap;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetShouldAnimateOnDataSourceSwap()
        {
            ShouldAnimateOnDataSourceSwap = false;
        }
        
        #endregion //ShouldAnimateOnDataSourceSwap

        #region ShouldHideAutoCallouts

        /// <summary>
        /// Gets or sets a value that indicates whether to hide automatic callouts (callouts that are not defined in layers).
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_Series_P_ShouldHideAutoCallouts")]
        public bool ShouldHideAutoCallouts
        {
            get
            {
                return Implementation.ShouldHideAutoCallouts;
            }
            set
            {
                Implementation.ShouldHideAutoCallouts = value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeShouldHideAutoCallouts()
        {
            return ShouldHideAutoCallouts;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetShouldHideAutoCallouts()
        {
            ShouldHideAutoCallouts = false;
        }
        #endregion //ShouldHideAutoCallouts

        #region ShouldShiftOpacityForSafeActualBrush

        /// <summary>
        /// Returns or sets whether opacity is to be applied to brush when getting SafeActualBrush.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        [LocalizedDescription("LD_Series_P_ShouldShiftOpacityForSafeActualBrush")]
        public bool ShouldShiftOpacityForSafeActualBrush
        {
            get
            {
                return Implementation.ShouldShiftOpacityForSafeActualBrush;
            }
            set
            {
                Implementation.ShouldShiftOpacityForSafeActualBrush = value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeShouldShiftOpacityForSafeActualBrush()
        {
            // Inverted relative to the neighbouring booleans: the default here is true, so only
            // false is persisted.
            return ShouldShiftOpacityForSafeActualBrush == false;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetShouldShiftOpacityForSafeActualBrush()
        {
            // The reset value is true, not false as for the other boolean flags.
            ShouldShiftOpacityForSafeActualBrush = true;
        }
        
        #endregion //ShouldShiftOpacityForSafeActualBrush

        #region ShowDefaultTooltip

        /// <summary>
        /// Returns or sets whether the series will display a simple tooltip listing the value information of items in the series when hit by hover, touch, or mouse over interaction.
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_Series_P_ShowDefaultTooltip")]
        public bool ShowDefaultTooltip
        {
            get
            {
                return Implementation.ShowDefaultTooltip;
            }
            set
            {
                Implementation.ShowDefaultTooltip = value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeShowDefaultTooltip()
        {
            return ShowDefaultTooltip;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetShowDefaultTooltip()
        {
            ShowDefaultTooltip = false;
        }
        
        #endregion //ShowDefaultTooltip
        
        #region Thickness

        /// <summary>
        /// Returns or sets the thickness of the outline of the series.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        [LocalizedDescription("LD_Series_P_Thickness")]
        public double Thickness
        {
            get
            {
                return Implementation.Thickness;
            }
            set
            {
                Implementation.Thickness = value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeThickness()
        {
            // Default thickness is 2.
            return Thickness.Equals(2d) == false;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetThickness()
        {
            Thickness = 2d;
        }
        
        #endregion //Thickness

        #region TransitionDuration

        /// <summary>
        /// Returns or sets the amount of time to delay transition animation to the specified series.
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_Series_P_TransitionDuration")]
        public int TransitionDuration
        {
            get
            {
                return Implementation.TransitionDuration;
            }
            set
            {
                Implementation.TransitionDuration = value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeTransitionDuration()
        {
            // Default is 0, unlike the in and out durations, which default to 1000.
            return TransitionDuration != 0;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetTransitionDuration()
        {
            TransitionDuration = 0;
        }

        #endregion //TransitionDuration

        #region TransitionInDuration

        /// <summary>
        /// Returns or sets the amount of time to delay transition in animation to specified series.
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_Series_P_TransitionInDuration")]
        public int TransitionInDuration
        {
            get
            {
                return Implementation.TransitionInDuration;
            }
            set
            {
                Implementation.TransitionInDuration = value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeTransitionInDuration()
        {
            // Default is 1000, matching ResetTransitionInDuration.
            return TransitionInDuration != 1000;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetTransitionInDuration()
        {
            TransitionInDuration = 1000;
        }

        #endregion //TransitionInDuration

        #region TransitionInEasingFunction
        /// <summary>
        /// Returns the TransitionInEasingFunction used for rendering series.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [LocalizedDescription("LD_Series_P_TransitionInEasingFunction")]
        [LocalizedCategory("LC_Behavior")]
        public Infragistics.Portable.EasingFunctionHandler TransitionInEasingFunction
        {
            get
            {
                return Implementation.TransitionInEasingFunction;
            }
            set
            {
                Implementation.TransitionInEasingFunction = value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeTransitionInEasingFunction()
        {
            // Hidden from the property grid and designer serialization. This method only matters
            // to code that calls it directly.
            return TransitionInEasingFunction != null;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetTransitionInEasingFunction()
        {
            TransitionInEasingFunction = null;
        } 
        #endregion //TransitionInEasingFunction

        #region TransitionInSpeedType

        /// <summary>
        /// Gets or sets a speed type for the series transition in animation.
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_Series_P_TransitionInSpeedType")]
        public TransitionInSpeedType TransitionInSpeedType
        {
            get
            {
                return (TransitionInSpeedType)Implementation.TransitionInSpeedType;
            }
            set
            {
                // The cast depends on both TransitionInSpeedType enums sharing numeric values.
                Implementation.TransitionInSpeedType = (Infragistics.Controls.Charts.TransitionInSpeedType)value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeTransitionInSpeedType()
        {
            return TransitionInSpeedType != TransitionInSpeedType.Auto;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetTransitionInSpeedType()
        {
            // Fully qualified to pick the wrapper enum rather than the portable one with the same
            // name.
            TransitionInSpeedType = Win.DataVisualization.TransitionInSpeedType.Auto;
        }

        #endregion //TransitionInSpeedType

        #region TransitionOutDuration

        /// <summary>
        /// Returns or sets the amount of time to delay transition out animation to specified series.
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_Series_P_TransitionOutDuration")]
        public int TransitionOutDuration
        {
            get
            {
                return Implementation.TransitionOutDuration;
            }
            set
            {
                Implementation.TransitionOutDuration = value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeTransitionOutDuration()
        {
            // Default is 1000, matching ResetTransitionOutDuration.
            return TransitionOutDuration != 1000;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetTransitionOutDuration()
        {
            TransitionOutDuration = 1000;
        }

        #endregion //TransitionOutDuration
        
        #region TransitionOutSpeedType

        /// <summary>
        /// Gets or sets a speed type for the series transition out animation.
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_Series_P_TransitionOutSpeedType")]
        public TransitionOutSpeedType TransitionOutSpeedType
        {
            get
            {
                return (TransitionOutSpeedType)Implementation.TransitionOutSpeedType;
            }
            set
            {
                Implementation.TransitionOutSpeedType = (Infragistics.Controls.Charts.TransitionOutSpeedType)value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeTransitionOutSpeedType()
        {
            return TransitionOutSpeedType != TransitionOutSpeedType.Auto;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetTransitionOutSpeedType()
        {
            // Fully qualified to pick the wrapper enum rather than the portable one with the same
            // name.
            TransitionOutSpeedType = Win.DataVisualization.TransitionOutSpeedType.Auto;
        }

        #endregion //TransitionOutSpeedType
        
        #region VisibleRangeMarginBottom

        /// <summary>
        /// Returns or sets the margin bottom used to calculate the visible range to fit to when auto-range mode is set to "Automatic" and the series is displayed in visible range axes.
        /// If double.NaN value is specified for any direction, then the value of "Automatic" visible range margin property of the chart will be used.
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_Series_P_VisibleRangeMarginBottom")]
        public double VisibleRangeMarginBottom
        {
            get
            {
                return Implementation.VisibleRangeMarginBottom;
            }
            set
            {
                Implementation.VisibleRangeMarginBottom = value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeVisibleRangeMarginBottom()
        {
            // NaN means the chart's automatic visible range margin applies to this side. Equals
            // keeps NaN from being serialized.
            return VisibleRangeMarginBottom.Equals(double.NaN) == false;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetVisibleRangeMarginBottom()
        {
            VisibleRangeMarginBottom = double.NaN;
        }

        #endregion //VisibleRangeMarginBottom

        #region VisibleRangeMarginLeft

        /// <summary>
        /// Returns or sets the margin left used to calculate the visible range to fit to when auto-range mode is set to "Automatic" and the series is displayed in visible range axes.
        /// If double.NaN value is specified for any direction, then the value of "Automatic" visible range margin property of the chart will be used.
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_Series_P_VisibleRangeMarginLeft")]
        public double VisibleRangeMarginLeft
        {
            get
            {
                return Implementation.VisibleRangeMarginLeft;
            }
            set
            {
                Implementation.VisibleRangeMarginLeft = value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeVisibleRangeMarginLeft()
        {
            // NaN means the chart's margin is used for the left side.
            return VisibleRangeMarginLeft.Equals(double.NaN) == false;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetVisibleRangeMarginLeft()
        {
            VisibleRangeMarginLeft = double.NaN;
        }

        #endregion //VisibleRangeMarginLeft

        #region VisibleRangeMarginRight

        /// <summary>
        /// Returns or sets the margin right used to calculate the visible range to fit to when auto-range mode is set to "Automatic" and the series is displayed in visible range axes.
        /// If double.NaN value is specified for any direction, then the value of "Automatic" visible range margin property of the chart will be used.
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_Series_P_VisibleRangeMarginRight")]
        public double VisibleRangeMarginRight
        {
            get
            {
                return Implementation.VisibleRangeMarginRight;
            }
            set
            {
                Implementation.VisibleRangeMarginRight = value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeVisibleRangeMarginRight()
        {
            // NaN means the chart's margin is used for the right side.
            return VisibleRangeMarginRight.Equals(double.NaN) == false;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetVisibleRangeMarginRight()
        {
            VisibleRangeMarginRight = double.NaN;
        }

        #endregion //VisibleRangeMarginRight

        #region VisibleRangeMarginTop

        /// <summary>
        /// Returns or sets the margin top used to calculate the visible range to fit to when auto-range mode is set to "Automatic" and the series is displayed in visible range axes.
        /// If double.NaN value is specified for any direction, then the value of "Automatic" visible range margin property of the chart will be used.
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_Series_P_VisibleRangeMarginTop")]
        public double VisibleRangeMarginTop
        {
            get
            {
                return Implementation.VisibleRangeMarginTop;
            }
            set
            {
                Implementation.VisibleRangeMarginTop = value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeVisibleRangeMarginTop()
        {
            // NaN means the chart's margin is used for the top side.
            return VisibleRangeMarginTop.Equals(double.NaN) == false;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetVisibleRangeMarginTop()
        {
            VisibleRangeMarginTop = double.NaN;
        }

        #endregion //VisibleRangeMarginTop

        #region VisibleRangeMode

        /// <summary>
        /// Returns or sets how series participate in calculation of the visible range along an axis.
        /// </summary>
        [LocalizedDescription("LD_Series_P_VisibleRangeMode")]
        public SeriesVisibleRangeMode VisibleRangeMode
        {
            get
            {
                return (SeriesVisibleRangeMode)Implementation.VisibleRangeMode;
            }
            set
            {
                Implementation.VisibleRangeMode = (Infragistics.Controls.Charts.SeriesVisibleRangeMode)value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeVisibleRangeMode()
        {
            // Auto is the default.
            return VisibleRangeMode != SeriesVisibleRangeMode.Auto;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetVisibleRangeMode()
        {
            VisibleRangeMode = SeriesVisibleRangeMode.Auto;
        }

        #endregion //VisibleRangeMode
        #region Title

        /// <exclude />
        [TypeConverter(typeof(Infragistics.Win.DataVisualization.Design.ObjectConverter))]
        [LocalizedDescription("LD_Series_P_Title")]
        [LocalizedCategory("LC_Behavior")]
        public Object Title
        {
            get
            {
                return Implementation.Title;
            }
            set
            {
                Implementation.Title = value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeTitle()
        {
            // A null title and an empty string are both treated as unset. Any other object,
            // including non-string titles, is persisted.
            return this.Title != null && !String.Empty.Equals(this.Title);
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetTitle()
        {
            Title = null;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public bool ShouldSerializeDataSource()
        {
            // Tests the field first so that asking whether to serialize never creates a
            // BoundListManager. No manager means nothing was ever bound through it.
            return boundListManager != null && this.BoundListManager.ShouldSerializeDataSource();
        }
        #endregion Title
        #endregion Public Properties

        #region Internal Properties

        /// <summary>
        /// Created on first access. DataMember and DataSource read through this property, so simply
        /// reading DataMember creates a manager even when the series is not data bound.
        /// </summary>
        internal BoundListManager BoundListManager
        {
            get
            {
                if (boundListManager == null)
                {
                    // The owner adapter lets the manager push resolved lists back into this
                    // series.
                    boundListManager = new BoundListManager(new SeriesBoundListOwner(this));
                }
                return boundListManager;
            }
        }

        #endregion Internal Properties

        #region Public Methods

        /// <summary>
        /// Exports series visual data.
        /// </summary>
        /// <returns>SeriesVisualData object that contains visual data of current series reference system, tooltips, and screen positions of its content pieces.</returns>
        public Infragistics.Portable.Charts.VisualData.SeriesVisualData ExportVisualData()
        {
            return Implementation.ExportVisualData();
        }
        /// <summary>
        /// Translates world position to an actual series position.
        /// </summary>
        /// <param name="world">World position.</param>
        /// <returns>Actual series position.</returns>
        public System.Drawing.Point FromWorldPosition(System.Drawing.Point world)
        {
            // Both directions go through DVAPIConverters, so the portable point type never appears
            // in the public signature.
            return DVAPIConverters.ConvertPoint(Implementation.FromWorldPosition(DVAPIConverters.ConvertPoint(world)));
        }

        /// <summary>
        /// Gets the actual marker brush used to fill markers of each item in the series.
        /// </summary>
        /// <returns>Base class for brushes used in charts.</returns>
        public Brush GetActualMarkerBrush()
        {
            return Brush.FromBrush(Implementation.GetActualMarkerBrush());
        }

        /// <summary>
        /// Returns actual brush used to outline markers of the series.
        /// </summary>
        /// <returns>Base class for brushes used in charts.</returns>
        public Brush GetActualMarkerOutlineBrush()
        {
            return Brush.FromBrush(Implementation.GetActualMarkerOutlineBrush());
        }

        /// <summary>
        /// Gets actual type of shape used for the series markers.
        /// </summary>
        /// <returns>Actual type of shape used for the series markers.</returns>
        public string GetActualMarkerShape()
        {
            return Implementation.GetActualMarkerShape();
        }

        /// <summary>
        /// Gets the effective series viewport (i.e. in mercator mapping source CS usually extended beyond current visible range).
        /// This viewport is normally larger than current visible plot area because the series is buffered for smoother scrolling around cached and view rects.
        /// Resources that need to hit test active elements need to cache the viewport from last render in effect.
        /// </summary>
        /// <returns>Returns rectangle instance that implements IShapeData interface.</returns>
        public System.Drawing.Rectangle GetEffectiveViewport()
        {
            // The portable rectangle is converted to System.Drawing.Rectangle, an integer type.
            // Fractional parts of the viewport are not kept.
            return DVAPIConverters.ConvertRect(Implementation.GetEffectiveViewport());
        }

        /// <summary>
        /// Returns exact numeric item index in series data collection from series world position.
        /// </summary>
        /// <param name="world">Position in world reference system.</param>
        /// <returns>Floating point number that identifies position of source DataSource item in DataSource collection.</returns>
        public double GetExactItemIndex(System.Drawing.Point world)
        {
            // The world point is converted from System.Drawing.Point, so it carries only integer
            // coordinates.
            return Implementation.GetExactItemIndex(DVAPIConverters.ConvertPoint(world));
        }

        /// <summary>
        /// Returns exact numeric item position in series data collection from mouse position. 
        /// </summary>
        /// <param name="mouse">Mouse position.</param>
        /// <returns>Floating point number that identifies position of source DataSource item in DataSource collection.</returns>
        public double GetExactItemIndexFromSeriesPixel(System.Drawing.Point mouse)
        {
            return Implementation.GetExactItemIndexFromSeriesPixel(DVAPIConverters.ConvertPoint(mouse));
        }

        /// <summary>
        /// Gets the item of data source closest to a specific world position that is not occupied by markers of another item.
        /// </summary>
        /// <param name="world">Position in world reference system.</param>
        /// <returns>DataSource item that best matches the requested world position.</returns>
        public Object GetItem(System.Drawing.Point world)
        {
            return Implementation.GetItem(DVAPIConverters.ConvertPoint(world));
        }

        /// <summary>
        /// Returns data source item from series element at specified position.
        /// </summary>
        /// <param name="mouse">Mouse position.</param>
        /// <returns>DataSource item with the specified index.</returns>
        public Object GetItemFromSeriesPixel(System.Drawing.Point mouse)
        {
            return Implementation.GetItemFromSeriesPixel(DVAPIConverters.ConvertPoint(mouse));
        }

        /// <summary>
        /// Returns index of an item in the series data collection from series world position.
        /// </summary>
        /// <param name="world">Position in world reference system.</param>
        /// <returns>Integer that specifies index of the source DataSource item in DataSource collection.</returns>
        public int GetItemIndex(System.Drawing.Point world)
        {
            return Implementation.GetItemIndex(DVAPIConverters.ConvertPoint(world));
        }

        /// <summary>
        /// Returns index of data source item from series element at specified position.
        /// </summary>
        /// <param name="mouse">Mouse position.</param>
        /// <returns>Integer that specifies index of the source DataSource item in DataSource collection.</returns>
        public int GetItemIndexFromSeriesPixel(System.Drawing.Point mouse)
        {
            return Implementation.GetItemIndexFromSeriesPixel(DVAPIConverters.ConvertPoint(mouse));
        }

        /// <summary>
        /// Gets the actual distance between two adjacent items along the value axis.
        /// </summary>
        /// <returns>Actual distance between two adjacent items along the value axis.</returns>
        public double GetItemSpan()
        {
            return Implementation.GetItemSpan();
        }

        /// <summary>
        /// Returns source value of an item.
        /// </summary>
        /// <param name="item">Data source item.</param>
        /// <param name="memberPathName">Source value of the data source item.</param>
        /// <returns>Source value of a data source item.</returns>
        public Object GetItemValue(Object item, string memberPathName)
        {
            return Implementation.GetItemValue(item, memberPathName);
        }

        /// <summary>
        /// Gets the effective series main viewport (i.e. in mercator mapping source CS usually same as effective series viewport).
        /// This viewport is normally larger than current visible plot area because the series is buffered for smoother scrolling around cached and view rects.
        /// Resources that need to hit test active elements need to cache the viewport from last render in effect.
        /// </summary>
        /// <returns>Returns rectangle instance that implements IShapeData interface.</returns>
        public System.Drawing.Rectangle GetMainContentViewport()
        {
            return DVAPIConverters.ConvertRect(Implementation.GetMainContentViewport());
        }

        /// <summary>
        /// Returns the nearest or exact item index in series data collection from series world position. 
        /// </summary>
        /// <param name="world">Position in world reference system.</param>
        /// <param name="skipUnknowns">Value indicating whether to skip items with unknown values.</param>
        /// <returns>Integer that specifies index of the source DataSource item in DataSource collection.</returns>
        public int GetNextOrExactIndex(System.Drawing.Point world, bool skipUnknowns)
        {
            return Implementation.GetNextOrExactIndex(DVAPIConverters.ConvertPoint(world), skipUnknowns);
        }

        /// <summary>
        /// Returns the nearest or exact item index in series data collection from series world position. 
        /// </summary>
        /// <param name="world">Position in world reference system.</param>
        /// <param name="skipUnknowns">Value indicating whether to skip items with unknown values.</param>
        /// <returns>Integer that specifies index of the source DataSource item in DataSource collection.</returns>
        public int GetPreviousOrExactIndex(System.Drawing.Point world, bool skipUnknowns)
        {
            return Implementation.GetPreviousOrExactIndex(DVAPIConverters.ConvertPoint(world), skipUnknowns);
        }

        /// <summary>
        /// Returns high value at specified position.
        /// </summary>
        /// <param name="world">Position where the high value is evaluated in world reference system.</param>
        /// <returns>High value at specified position that in addition to core value contains information about effective value.</returns>
        public double GetSeriesHighValue(System.Drawing.Point world, bool useInterpolation, bool skipUnknowns)
        {
            return Implementation.GetSeriesHighValue(DVAPIConverters.ConvertPoint(world), useInterpolation, skipUnknowns);
        }

        /// <summary>
        /// Returns high value of item of the series element at specified position.
        /// </summary>
        /// <param name="mouse">Mouse position.</param>
        /// <returns>High value at specified position that in addition to core value contains information about effective value.</returns>
        public double GetSeriesHighValueFromSeriesPixel(System.Drawing.Point mouse, bool useInterpolation, bool skipUnknowns)
        {
            return Implementation.GetSeriesHighValueFromSeriesPixel(DVAPIConverters.ConvertPoint(mouse), useInterpolation, skipUnknowns);
        }

        /// <summary>
        /// Returns the position that coresponds to the high value at the specified position.
        /// </summary>
        /// <param name="world">World position at which the high value is evaluated.</param>
        /// <param name="useInterpolation">Estimates value from neighboring positions if specified position does not contain data value.</param>
        /// <param name="skipUnknowns">Value indicating whether to skip items with unknown values.</param>
        /// <returns>The position that coresponds to the high value at the specified position.</returns>
        public System.Drawing.Point GetSeriesHighValuePosition(System.Drawing.Point world, bool useInterpolation, bool skipUnknowns)
        {
            return DVAPIConverters.ConvertPoint(Implementation.GetSeriesHighValuePosition(DVAPIConverters.ConvertPoint(world), useInterpolation, skipUnknowns));
        }

        /// <summary>
        /// Returns the position that coresponds to the high value at the specified position.
        /// </summary>
        /// <param name="mouse">Mouse position.</param>
        /// <param name="useInterpolation">Estimates value from neighboring positions if specified position does not contain data value.</param>
        /// <param name="skipUnknowns">Value indicating whether to skip items with unknown values.</param>
        /// <returns>The position that coresponds to the high value at the specified position.</returns>
        public System.Drawing.Point GetSeriesHighValuePositionFromSeriesPixel(System.Drawing.Point mouse, bool useInterpolation, bool skipUnknowns)
        {
            return DVAPIConverters.ConvertPoint(Implementation.GetSeriesHighValuePositionFromSeriesPixel(DVAPIConverters.ConvertPoint(mouse), useInterpolation, skipUnknowns));
        }

        /// <summary>
        /// Returns low value at specified position.
        /// </summary>
        /// <param name="world">World position at which the low value is evaluated.</param>
        /// <returns>Low value at specified position that in addition to core value contains information about effective value.</returns>
        public double GetSeriesLowValue(System.Drawing.Point world, bool useInterpolation, bool skipUnknowns)
        {
            return Implementation.GetSeriesLowValue(DVAPIConverters.ConvertPoint(world), useInterpolation, skipUnknowns);
        }

        /// <summary>
        /// Returns low value of item of the series element at specified position.
        /// </summary>
        /// <param name="mouse">Mouse position.</param>
        /// <returns>Low value at specified position that in addition to core value contains information about effective value.</returns>
        public double GetSeriesLowValueFromSeriesPixel(System.Drawing.Point mouse, bool useInterpolation, bool skipUnknowns)
        {
            return Implementation.GetSeriesLowValueFromSeriesPixel(DVAPIConverters.ConvertPoint(mouse), useInterpolation, skipUnknowns);
        }

        /// <summary>
        /// Returns the position that coresponds to the low value at the specified position.
        /// </summary>
        /// <param name="world">World position at which the low value is evaluated.</param>
        /// <param name="useInterpolation">Estimates value from neighboring positions if specified position does not contain data value.</param>
        /// <param name="skipUnknowns">Value indicating whether to skip items with unknown values.</param>
        /// <returns>The position that coresponds to the low value at the specified position.</returns>
        public System.Drawing.Point GetSeriesLowValuePosition(System.Drawing.Point world, bool useInterpolation, bool skipUnknowns)
        {
            return DVAPIConverters.ConvertPoint(Implementation.GetSeriesLowValuePosition(DVAPIConverters.ConvertPoint(world), useInterpolation, skipUnknowns));
        }

        /// <summary>
        /// Returns the position that coresponds to the low value at the specified position.
        /// </summary>
        /// <param name="mouse">Mouse position.</param>
        /// <param name="useInterpolation">Estimates value from neighboring positions if specified position does not contain data value.</param>
        /// <param name="skipUnknowns">Value indicating whether to skip items with unknown values.</param>
        /// <returns>The position that coresponds to the low value at the specified position.</returns>
        public System.Drawing.Point GetSeriesLowValuePositionFromSeriesPixel(System.Drawing.Point mouse, bool useInterpolation, bool skipUnknowns)
        {
            return DVAPIConverters.ConvertPoint(Implementation.GetSeriesLowValuePositionFromSeriesPixel(DVAPIConverters.ConvertPoint(mouse), useInterpolation, skipUnknowns));
        }

        /// <summary>
        /// Returns the value that corresponds to the core value at the specified position.
        /// </summary>
        /// <param name="world">World position at which the core value is evaluated.</param>
        /// <returns>The value that coresponds to the core value at the specified position.</returns>
        public double GetSeriesValue(System.Drawing.Point world, bool useInterpolation, bool skipUnknowns)
        {
            return Implementation.GetSeriesValue(DVAPIConverters.ConvertPoint(world), useInterpolation, skipUnknowns);
        }

        /// <summary>
        /// Returns bounding box in which the value at the specified position is located.
        /// </summary>
        /// <param name="world">World position in the chart.</param>
        /// <returns>Bounding box in which the core value at the specified position is located.</returns>
        public System.Drawing.Rectangle GetSeriesValueBoundingBox(System.Drawing.Point world)
        {
            return DVAPIConverters.ConvertRect(Implementation.GetSeriesValueBoundingBox(DVAPIConverters.ConvertPoint(world)));
        }

        /// <summary>
        /// Returns bounding box in which the value at the specified position is located.
        /// </summary>
        /// <param name="pixelPosition">Location of the item within view reference system.</param>
        /// <returns>Bounding box in which the core value at the specified position is located.</returns>
        public System.Drawing.Rectangle GetSeriesValueBoundingBoxFromSeriesPixel(System.Drawing.Point pixelPosition)
        {
            return DVAPIConverters.ConvertRect(Implementation.GetSeriesValueBoundingBoxFromSeriesPixel(DVAPIConverters.ConvertPoint(pixelPosition)));
        }

        /// <summary>
        /// Returns the value of item of the series element at specified position.
        /// </summary>
        /// <param name="mouse">Mouse position.</param>
        /// <returns>Value at specified position that in addition to core value contains information about effective value.</returns>
        public double GetSeriesValueFromSeriesPixel(System.Drawing.Point mouse, bool useInterpolation, bool skipUnknowns)
        {
            return Implementation.GetSeriesValueFromSeriesPixel(DVAPIConverters.ConvertPoint(mouse), useInterpolation, skipUnknowns);
        }

        /// <summary>
        /// Returns bounding box in which the marker at the specified position is located.
        /// </summary>
        /// <param name="world">World position in the chart.</param>
        /// <returns>Bounding box in which the marker of the value at the specified position is located.</returns>
        public System.Drawing.Rectangle GetSeriesValueMarkerBoundingBox(System.Drawing.Point world)
        {
            return DVAPIConverters.ConvertRect(Implementation.GetSeriesValueMarkerBoundingBox(DVAPIConverters.ConvertPoint(world)));
        }

        /// <summary>
        /// Returns bounding box in which the marker at the specified position is located.
        /// </summary>
        /// <param name="pixelPosition">Mouse position.</param>
        /// <returns>Bounding box in which the marker of the value at the specified position is located.</returns>
        public System.Drawing.Rectangle GetSeriesValueMarkerBoundingBoxFromSeriesPixel(System.Drawing.Point pixelPosition)
        {
            return DVAPIConverters.ConvertRect(Implementation.GetSeriesValueMarkerBoundingBoxFromSeriesPixel(DVAPIConverters.ConvertPoint(pixelPosition)));
        }

        /// <summary>
        /// Returns the position that coresponds to the value at the specified position. 
        /// </summary>
        /// <param name="world">World position at which the value is evaluated.</param>
        /// <returns>The position that coresponds to the marker of the value at the specified position.</returns>
        public System.Drawing.Point GetSeriesValuePosition(System.Drawing.Point world, bool useInterpolation, bool skipUnknowns)
        {
            return DVAPIConverters.ConvertPoint(Implementation.GetSeriesValuePosition(DVAPIConverters.ConvertPoint(world), useInterpolation, skipUnknowns));
        }
        /// <summary>
        /// Returns the position that coresponds to the marker of the value at the specified position.
        /// </summary>
        /// <param name="mouse">Mouse position.</param>
        ///<param name="useInterpolation">Estimates value from neighboring positions if specified position does not contain data value.</param>
        /// <param name="skipUnknowns">Value indicating whether to skip items with unknown values.</param>
        /// <returns>The position that coresponds to marker of the value at the specified position.</returns>
        public System.Drawing.Point GetSeriesValuePositionFromSeriesPixel(System.Drawing.Point mouse, bool useInterpolation, bool skipUnknowns)
        {
            return DVAPIConverters.ConvertPoint(Implementation.GetSeriesValuePositionFromSeriesPixel(DVAPIConverters.ConvertPoint(mouse), useInterpolation, skipUnknowns));
        }

        /// <summary>
        /// Returns the value that corresponds to the primary value type at the specified position.
        /// </summary>
        /// <param name="mode">Mode for calculating value.</param>
        /// <returns>Value that coresponds to the primary series value at the specified position.</returns>
        public double[] GetSeriesValueType(ValueLayerValueMode mode)
        {
            // ValueLayerValueMode is cast by numeric value onto the portable enum.
            return Implementation.GetSeriesValueType((Infragistics.Controls.Charts.ValueLayerValueMode)mode);
        }

        /// <summary>
        /// Returns the position that coresponds to the series primary value type at the specified position.
        /// </summary>
        /// <param name="mode">Mode for calculating value.</param>
        /// <returns>Location of value type solid element.</returns>
        public System.Drawing.Point GetSeriesValueTypePosition(ValueLayerValueMode mode)
        {
            return DVAPIConverters.ConvertPoint(Implementation.GetSeriesValueTypePosition((Infragistics.Controls.Charts.ValueLayerValueMode)mode));
        }

        /// <summary>
        /// Calculate location of primary value type solid element.
        /// </summary>
        /// <returns>Location of value type solid element.</returns>
        public System.Drawing.Point GetSeriesValueTypePositionFromValue(double[] values)
        {
            return DVAPIConverters.ConvertPoint(Implementation.GetSeriesValueTypePositionFromValue(values));
        }

        /// <summary>
        /// Forcibly hides visible tooltips which originated from (and by definition visually belonging to) this series. 
        /// </summary>
        public void HideToolTips()
        {
            Implementation.HideToolTips();
        }

        /// <summary>
        /// Forcibly hides visible tooltips immediately without animations which originated from (and by definition visually belonging to) this series. 
        /// </summary>
        public void HideToolTipsImmediate()
        {
            Implementation.HideToolTipsImmediate();
        }

        /// <summary>
        /// Explicit interface member. Legends enumerate sub-items through the portable series.
        /// </summary>
        void ILegendSeries.ForSubItems(Action<object> action)
        {
            ((Infragistics.Controls.Charts.ILegendSeries)Implementation).ForSubItems(action);
        }

        /// <summary>
        /// Visually selects an item at specified position in the series, and raises the CursorPointUpdate event of the series.
        /// </summary>
        /// <param name="point">Location of the item.</param>
        public void MoveCursorPoint(System.Drawing.Point point)
        {
            Implementation.MoveCursorPoint(DVAPIConverters.ConvertPoint(point));
        }

        /// <summary>
        /// Notifies the series that an indexed property of an item in the current(remembered) series.ItemsSource has changed and forces the series to update the property.
        /// </summary>
        public void NotifyIndexedPropertiesChanged()
        {
            Implementation.NotifyIndexedPropertiesChanged();
        }

        /// <summary>
        /// Notifies the series that its appearance has changed and forces the series to refresh its appearance.
        /// </summary>
        public void NotifyVisualPropertiesChanged()
        {
            Implementation.NotifyVisualPropertiesChanged();
        }

        /// <summary>
        /// Sets ExternalObject again, installs the legend item factory and hooks the internal
        /// PropertyUpdated handler. The handler stays attached regardless of public subscribers.
        /// </summary>
        private void OnCreateImplementation()
        {
            Implementation.ExternalObject = this;
            // Each legend item gets fresh content from this factory. Content objects are not
            // shared between items.
            this.Implementation.CreateLegendItemContent = () => new LegendItemContent();
            // This subscription is separate from the public PropertyUpdated event. It is not
            // removed when the last public handler unsubscribes.
            Implementation.PropertyUpdated += new Controls.Charts.PropertyUpdatedEventHandler(Implementation_PropertyUpdated);
        }

        /// <summary>
        /// Instantly makes the series transparent regardless of transition opacity animation.
        /// </summary>
        public void PlayTransitionIn()
        {
            Implementation.PlayTransitionIn();
        }

        /// <summary>
        /// Instantly makes the series opaque regardless of transition opacity animation.
        /// </summary>
        public void PlayTransitionOut()
        {
            Implementation.PlayTransitionOut();
        }

        /// <summary>
        /// Instantly makes the series invisible regardless of transition opacity animation.
        /// </summary>
        public void PlayTransitionOutAndRemove()
        {
            Implementation.PlayTransitionOutAndRemove();
        }

        /// <summary>
        /// Removes all coordinate system representations from the series.
        /// </summary>
        public void RemoveAxes()
        {
            Implementation.RemoveAxes();
        }

        /// <summary>
        /// Renders the series.
        /// </summary>
        /// <param name="animate">Whether animation will be used for rendering the series.</param>
        public void RenderSeries(bool animate)
        {
            Implementation.RenderSeries(animate);
        }

        /// <summary>
        /// Instantly makes the series transparent and then plays transition in animation.
        /// </summary>
        public void ReplayTransitionIn()
        {
            Implementation.ReplayTransitionIn();
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public virtual void Reset()
        {
            // Reset restores every property with a Reset method in the order listed. ResetInternal
            // runs last, so the binding is cleared after the appearance and behavior settings.
            ResetAreaFillOpacity();
            ResetBrush();
            ResetDashArray();
            ResetExpectFunctions();
            ResetHighlightedDataSource();
            ResetHighlightedTitleSuffix();
            ResetHighlightedValuesDisplayMode();
            ResetHighlightedValuesFadeOpacity();
            ResetHighlightingFadeOpacity();
            ResetHitTestMode();
            ResetIsComponentHighlightingModeIgnored();
            ResetIsHighlightingEnabled();
            ResetLegendItemBadgeMode();
            ResetLegendItemBadgeShape();
            ResetLegendItemVisibility();
            ResetLineCap();
            ResetLineJoin();
            ResetMarkerFillOpacity();
            ResetMouseOverEnabled();
            ResetOutline();
            ResetOutlineMode();
            ResetResolution();
            ResetShouldAnimateOnDataSourceSwap();
            ResetShouldHideAutoCallouts();
            ResetShouldShiftOpacityForSafeActualBrush();
            ResetShowDefaultTooltip();
            ResetThickness();
            ResetTransitionDuration();
            ResetTransitionInDuration();
            ResetTransitionInSpeedType();
            ResetTransitionOutDuration();
            ResetTransitionOutSpeedType();
            ResetVisibleRangeMarginBottom();
            ResetVisibleRangeMarginLeft();
            ResetVisibleRangeMarginRight();
            ResetVisibleRangeMarginTop();
            ResetVisibleRangeMode();
            // Clears name, legend, visibility, opacity, title and data binding. Derived classes
            // override Reset and should still reach this base call.
            ResetInternal();
        }

        private void ResetInternal()
        {
            // Name is cleared first and the binding last. SetDataBindingHelper with null drops any
            // BoundListManager and clears ItemsSource.
            this.ResetName();
            this.ResetLegend();
            this.ResetVisibility();
            this.ResetOpacity();
            this.ResetTitle();
            // Passing null with no member takes the non-bound branch. That branch disposes an
            // existing manager and sets ItemsSource to null; null is allowed there because only a
            // non-null, non-IEnumerable source throws.
            this.SetDataBindingHelper(null, null, false);
            
        }

        /// <summary>
        /// Retrieves the legend index of the series instance.
        /// </summary>
        /// <returns>Legend index of the series.</returns>
        public int ResolveLegendIndex()
        {
            return Implementation.ResolveLegendIndex();
        }

        /// <summary>
        /// Scrolls the series into view if it is defined in a data source with non-scalar axis.
        /// </summary>
        /// <param name="item">Item in data source.</param>
        /// <returns>Whether the series is successfully brang into view.</returns>
        public bool ScrollIntoView(Object item)
        {
            return Implementation.ScrollIntoView(item);
        }

        /// <summary>
        /// Sets positive and negative colors fill brushes and outline brushes to be used to fill series with negative data values.
        /// </summary>
        /// <param name="negativeBrush">Brush to fill negative data values with.</param>
        /// <param name="negativeOutline">Outline for negative data values.</param>
        public void SetNegativeColors(Brush negativeBrush, Brush negativeOutline)
        {
            // Both brushes go through ToBrush, so null clears the corresponding negative color.
            Implementation.SetNegativeColors(Brush.ToBrush(negativeBrush), Brush.ToBrush(negativeOutline));
        }

        /// <summary>
        /// Shows relevant crosshairs, tooltips and other overlays as if the mouse was at specified location over the series.
        /// </summary>
        /// <param name="point">Location of the item in world coordinates.</param>
        public void SimulateHover(System.Drawing.Point point)
        {
            Implementation.SimulateHover(DVAPIConverters.ConvertPoint(point));
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Never)]
        public void StyleUpdated()
        {
            Implementation.StyleUpdated();
        }

        /// <summary>
        /// Returns world position that corresponds to the specified position within series area(i.e. within xViewport and yViewport of the series)
        /// </summary>
        /// <param name="seriesPoint">Position within the series area.</param>
        /// <returns>World position that corresponds to the specified position within series area.</returns>
        public System.Drawing.Point ToWorldPosition(System.Drawing.Point seriesPoint)
        {
            return DVAPIConverters.ConvertPoint(Implementation.ToWorldPosition(DVAPIConverters.ConvertPoint(seriesPoint)));
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Never)]
        public void UpdateShowDefaultTooltip()
        {
            Implementation.UpdateShowDefaultTooltip();
        }
        #endregion

        #region Public Events

        #region PropertyChanged

        /// <summary>
        /// Occurs when a property has been changed.
        /// </summary> 
        /// <remarks>
        /// <para class="body">Please take note when the order the events fire. 
        /// The PropertyChanging event will fire before the setter logic is executed therefore the current value is still intact 
        /// and can be accessed via its getter. However, the PropertyChanged event will fire after the 
        /// property has been changed.
        /// </para>
        /// </remarks>
        /// <seealso cref="PropertyUpdated"/>
        [LocalizedDescription("LD_Series_E_PropertyChanged")]
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;


        /// <summary>
        /// Raises the <see cref="PropertyChanged"/> event.
        /// </summary>
        /// <param name="propertyName">Name of the property that changed.</param>        
        protected virtual void OnPropertyChanged(string propertyName)
        {
            // The delegate is copied to a local so that a handler removed on another thread
            // between the check and the call cannot cause a null invocation.
            System.ComponentModel.PropertyChangedEventHandler handler = this.PropertyChanged;
            if ( handler != null )
                handler(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
        }
        #endregion // PropertyChanged

        #region PropertyUpdated
        // Portable API Property Changed Observer
        private void OnPropertyUpdated(object sender, Infragistics.Controls.Charts.PropertyUpdatedEventArgs e)
        {
            // Converts the portable event arguments to the wrapper type before raising the public
            // event.
            OnPropertyUpdated((PropertyUpdatedEventArgs)WidgetUtilities.ToExternalObject(e));
        }


        /// <summary>
        /// Occurs when a property value has been changed.
        /// </summary> 
        /// <seealso cref="PropertyChanged"/>
        [LocalizedDescription("LD_Series_E_PropertyUpdated")]
        public event PropertyUpdatedEventHandler PropertyUpdated
        {
            add
            {
                // Keeps the previous delegate so the core event is subscribed only on the
                // transition from no handlers to one.
                PropertyUpdatedEventHandler old = _propertyUpdated;
                // Adding null leaves the delegate unchanged. With no previous handlers the check
                // below then stays false, and no core subscription happens.
                _propertyUpdated += value;

                // Subscribe to the core widget if we have no events bound
                if (_propertyUpdated != null && old == null)
                {
                    // Only the first public handler causes this single subscription. Later
                    // handlers share it, so OnPropertyUpdated runs once per core event.
                    Implementation.PropertyUpdated += OnPropertyUpdated;
                }
            }
            remove
            {
                PropertyUpdatedEventHandler old = _propertyUpdated;
                // Removing a handler that was never added leaves the delegate unchanged, so the
                // core subscription is not dropped by mistake.
                _propertyUpdated -= value;

                // We don't have publically subscribed events any more
                // so we should unsubscribe from core event
                if (_propertyUpdated == null && old != null)
                {
                    // Detached only when the last public handler goes away.
                    Implementation.PropertyUpdated -= OnPropertyUpdated;
                }
            }
        }
        /// <summary>
        /// Backing delegate for PropertyUpdated. Its null or non-null state mirrors whether the
        /// core event is subscribed.
        /// </summary>
        private PropertyUpdatedEventHandler _propertyUpdated;

        /// <summary>
        /// Raises the <see cref="PropertyUpdated"/> event.
        /// </summary>
        /// <param name="e">A <see cref="PropertyUpdatedEventArgs"/> object that provides the event arguments.</param>
        /// 
        protected virtual void OnPropertyUpdated(PropertyUpdatedEventArgs e)
        {
            // Copied to a local before the null check, as in OnPropertyChanged.
            PropertyUpdatedEventHandler handler = this._propertyUpdated;
            if(handler != null)
                handler(this, e);
        }
        #endregion // PropertyUpdated

        #region RenderRequested

        /// <summary>
        /// The same lazy forwarding pattern as PropertyUpdated: the core RenderRequested event is
        /// subscribed only while at least one public handler exists.
        /// </summary>
        [LocalizedDescription("LD_Series_E_RenderRequested")]
        public event RenderRequestedEventHandler RenderRequested
        {
            add
            {
                // The previous value detects the transition from empty to non-empty.
                RenderRequestedEventHandler old = _renderRequested;
                _renderRequested += value;

                // Subscribe to the core widget if we have no events bound
                if (_renderRequested != null && old == null)
                {
                    // Subscribed once, on the first public handler.
                    Implementation.RenderRequested += OnRenderRequested;
                }
            }
            remove
            {
                RenderRequestedEventHandler old = _renderRequested;
                _renderRequested -= value;

                // We don't have publically subscribed events any more
                // so we should unsubscribe from core event
                if (_renderRequested == null && old != null)
                {
                    // Unsubscribed when the last public handler is removed.
                    Implementation.RenderRequested -= OnRenderRequested;
                }
            }
        }

        /// <summary>
        /// Backing delegate for RenderRequested. Whether it is null mirrors the core subscription.
        /// </summary>
        private RenderRequestedEventHandler _renderRequested;

        private void OnRenderRequested(object sender, Infragistics.Controls.Charts.RenderRequestedEventArgs e)
        {
            // Converts the portable event arguments to the wrapper type before raising the public
            // event.
            OnRenderRequested((RenderRequestedEventArgs)WidgetUtilities.ToExternalObject(e));
        }

        /// <summary>
        /// Raises the <see cref="RenderRequested"/> event.
        /// </summary>
        /// <param name="e">A <see cref="RenderRequestedEventArgs"/> object that provides the event arguments.</param>
        /// 
        protected virtual void OnRenderRequested(RenderRequestedEventArgs e)
        {
            // Copied to a local before the null check so a concurrent removal cannot null it
            // mid-call.
            var handler = this._renderRequested;
            if( handler != null )
                handler(this, e);
        }
        #endregion // RenderRequested

        #region TooltipContentUpdating

        /// <summary>
        /// Occurs when we may be about to show a tooltip with contents that may be altered (e.g. screen tip may get truncated if it is too long or if it may need to be hidden) .
        /// </summary>
        /// <remarks>
        /// <para class="note"><B>Note: </B> Attach handler to this event if you need more comprehensive control of the information contained within the tooltip.</para>
        /// </remarks>
        [LocalizedDescription("LD_Series_E_TooltipContentUpdating")]
        public event ChartTooltipContentHandler TooltipContentUpdating
        {
            add
            {
                // Add the handler to our private member.
                _tooltipContentUpdating += value;

                // Hook up handler in the chart tooltip content.
                if (_tooltipContentUpdating != null)
                {
                    // The shared content object uses the whole multicast delegate, so every
                    // handler runs when content is requested.
                    _tooltipContent.GetContent = _tooltipContentUpdating;
                    // Installing the content on the implementation replaces whatever tooltip it
                    // had. This is reassigned on every add.
                    Implementation.ToolTip = _tooltipContent;
                }


            }
            remove
            {
                // Remove the handler from our private member.
                _tooltipContentUpdating -= value;

                // Hook up handler to default tooltip content.
                if (_tooltipContentUpdating == null)
                {
                    // With no handlers left, the delegate is cleared and the implementation's
                    // ToolTip is set to null. Any tooltip assigned to the implementation by other
                    // means is cleared too.
                    _tooltipContent.GetContent = null;
                    Implementation.ToolTip = null;

                }
                else
                {
                    // Other handlers remain, so the content object keeps the reduced delegate and
                    // stays attached.
                    _tooltipContent.GetContent = _tooltipContentUpdating;
                }
            }
        }
        #endregion // TooltipContentUpdating

        #endregion // Public Events


        #region Internal Methods

        #region Axes

        /// <summary>
        /// Looks up an axis by id, falling back to currentAxis when nothing matches. A null
        /// collection or an empty id returns currentAxis unchanged, so an unresolved reference
        /// keeps the existing axis instead of clearing it.
        /// </summary>
        internal static Axis AxisFromId(AxesCollection collection, Guid id, Axis currentAxis)
        {
            if (collection == null || id == Guid.Empty)
                return currentAxis;

            // The count is read once. The collection must not change during the scan.
            for (int i = 0, count = collection.Count; i < count; i++)
            {
                Axis axis = collection[i];
                // Null entries are skipped. The first axis with a matching id wins, so duplicate
                // ids resolve to the lowest index.
                if (axis != null && Object.Equals(axis.Id, id))
                    return axis;
            }
            return currentAxis;
        }

        /// <summary>
        /// Hook for derived series to re-resolve their axis properties by id against the chart's
        /// axes. It is called in design mode when the series joins an UltraDataChart. The base has
        /// no axes to fix.
        /// </summary>
        internal virtual void FixupAxisReferences(AxesCollection axes)
        {
        }

        /// <summary>
        /// Hook for derived series to assign an axis property by name. setId chooses whether the
        /// stored id is updated as well. The base does nothing.
        /// </summary>
        internal virtual void SetAxisProperty(string propName, Axis result, bool setId = true)
        {
        }
        #endregion //Axes
        #endregion

        #region Public Properties

        #region Name

        /// <exclude />
        [LocalizedDescription("LD_Series_P_Name")]
        [LocalizedCategory("LC_Behavior")]
        public string Name
        {
            get { return Implementation.Name; }
            set { Implementation.Name = value; }
        }

        /// <exclude />
        protected bool ShouldSerializeName()
        {
            // Null and empty names are both treated as unset.
            return !string.IsNullOrEmpty(this.Name);
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetName()
        {
            // Setting null is how a name is cleared; ShouldSerializeName treats it like an empty
            // string.
            this.Name = null;
        }

        #endregion // Name

        #region Legend

        /// <exclude />
        [LocalizedDescription("LD_Series_P_Legend")]
        [LocalizedCategory("LC_Behavior")]
        public  Infragistics.Win.DataVisualization.LegendBase Legend
        {
            get
            {
                // The portable legend is mapped back to its wrapper through ExternalObject. A
                // portable legend without a LegendBase wrapper yields null through the as cast.
                if (Implementation.Legend == null)
                {
                    return null;
                }
                else
                {
                    return Implementation.Legend.ExternalObject as Infragistics.Win.DataVisualization.LegendBase;
                }
            }
            set
            {
                if (value == null)
                {
                    // Null detaches the legend from the implementation.
                    Implementation.Legend = null;
                }
                else
                {
                    // Only the portable object is stored. The getter recovers the wrapper through
                    // its ExternalObject.
                    Implementation.Legend = value.Implementation;
                }
            }
        }

        /// <exclude />
        protected bool ShouldSerializeLegend()
        {
            return this.Legend != null;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetLegend()
        {
            this.Legend = null;
        }

        #endregion // Legend

        #region Visibility

        /// <exclude />
        [LocalizedDescription("LD_Series_P_Visibility")]
        [LocalizedCategory("LC_Behavior")]
        public Visibility Visibility
        {
            get { return Implementation.Visibility; }
            set
            {
                // Rejects integers cast to Visibility that are not defined members, before they
                // reach the implementation.
                if ( false == System.Enum.IsDefined(typeof(Visibility), value) )
                    throw new System.ComponentModel.InvalidEnumArgumentException("value", (int)value, typeof(Visibility));

                Implementation.Visibility = value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeVisibility()
        {
            return this.Visibility != Visibility.Visible;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetVisibility()
        {
            this.Visibility = Visibility.Visible;
        }

        #endregion // Visibility

        #region Opacity

        /// <exclude />
        [LocalizedDescription("LD_Series_P_Opacity")]
        [LocalizedCategory("LC_Behavior")]
        public double Opacity
        {
            get { return Implementation.Opacity; }
            set
            {
                // Opacity must lie in [0, 1], with both ends allowed. NaN passes, because both
                // comparisons are false for NaN.
                if (value < 0d || value > 1d)
                    throw new System.ArgumentException(SR.GetString("Series_Opacity_ArgumentException"), "value");

                Implementation.Opacity = value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeOpacity()
        {
            // Default is 1. An exact comparison is enough because ResetOpacity assigns exactly
            // 1.0.
            return !(this.Opacity == 1d);
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetOpacity()
        {
            this.Opacity = 1.0d;
        }

        #endregion // Opacity

        #region SeriesViewer

        /// <exclude />
        [LocalizedDescription("LD_Series_P_SeriesViewer")]
        [LocalizedCategory("LC_Behavior")]
        public SeriesViewer SeriesViewer
        {
            get
            {
                // Null while the series is not yet part of a viewer.
                if (Implementation.SeriesViewer == null)
                {
                    return null;
                }
                else
                {
                    // The as cast returns null if the viewer's external object is not a wrapper
                    // SeriesViewer.
                    return Implementation.SeriesViewer.ExternalObject as SeriesViewer;
                }
            }
        }
        #endregion SeriesViewer

        #region TransitionEasingFunction

        /// <exclude />
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [LocalizedDescription("LD_Series_P_TransitionEasingFunction")]
        [LocalizedCategory("LC_Behavior")]
        public Infragistics.Portable.EasingFunctionHandler TransitionEasingFunction
        {
            get
            {
                return Implementation.TransitionEasingFunction;
            }
            set
            {
                Implementation.TransitionEasingFunction = value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeTransitionEasingFunction()
        {
            // Hidden from the designer, like TransitionInEasingFunction; only an assigned delegate
            // counts as set.
            return TransitionEasingFunction != null;
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetTransitionEasingFunction()
        {
            TransitionEasingFunction = null;
        }
        #endregion //TransitionEasingFunction

        #region DataSource
        /// <summary>
        /// Hooked in OnCreateImplementation for the life of the series. It reacts only when
        /// SeriesViewer changes, meaning the series was attached to or moved between viewers.
        /// </summary>
        private void Implementation_PropertyUpdated(object sender, Infragistics.Controls.Charts.PropertyUpdatedEventArgs e)
        {
            if (e.PropertyName == "SeriesViewer")
            {
                UltraDataChart dataChart = this.SeriesViewer as UltraDataChart;
                // Axis references are fixed up by id only at design time and only for an
                // UltraDataChart. At run time the axes are assumed to be linked already.
                if(dataChart != null && dataChart.IsDesignMode)
                {
                    this.FixupAxisReferences(dataChart.Axes);

                }
                // A bound source is resolved again with forceUpdate set, because it could not be
                // fully resolved before the series had a viewer.
                if (isDataBound)
                {
                    SetDataBindingHelper(this.DataSource, DataMember, true);
                }
            }
        }


        /// <exclude />
        [RefreshProperties(RefreshProperties.All)]
        [AttributeProvider(typeof(IListSource))]
        [LocalizedDescription("LD_Series_P_DataSource")]
        [LocalizedCategory("LC_Data")]
        public Object DataSource
        {
            get
            {
                // For a plain enumerable the implementation's ItemsSource is the source of truth.
                // When bound, the manager's DataSource is returned instead, which may differ from
                // the list handed to the implementation.
                if (!isDataBound)
                    return this.Implementation.ItemsSource;
                else
                    return BoundListManager.DataSource;
            }
            set
            {
                // The current DataMember is kept, so changing only the source leaves the member
                // path in place.
                this.SetDataBinding(value, this.DataMember);
            }
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataSource()
        {
            // Resets the manager only when bound, so no manager is created just to reset it.
            if (isDataBound)
                BoundListManager.ResetDataSource();

            // ItemsSource is cleared in both cases. isDataBound is left unchanged, so a bound
            // series stays flagged as bound.
            Implementation.ItemsSource = null;
        }
        #endregion DataSource
        #region DataMember

        /// <exclude />
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public Guid Id
        {
            get
            {
                // Assigned lazily. The first read fixes the id, and ShouldSerializeId always
                // persists it so that references by id survive a designer round-trip.
                if (id == Guid.Empty)
                    id = Guid.NewGuid();
                return id;
            }
            set
            {
                id = value;
            }
        }

        /// <exclude />
        protected bool ShouldSerializeId()
        {
            // Always true. Serializing also forces the getter to create the Guid, so every
            // serialized series has a non-empty id.
            return true;
        }

        /// <exclude />
        [Editor("System.Windows.Forms.Design.DataMemberListEditor, System.Design", "System.Drawing.Design.UITypeEditor, System.Drawing")]
        [RefreshProperties(RefreshProperties.All)]
        [LocalizedDescription("LD_Series_P_DataMember")]
        [LocalizedCategory("LC_Data")]
        public string DataMember
        {
            get
            {
                // Reading this creates a BoundListManager if none exists, even for an unbound
                // series.
                return BoundListManager.DataMember;
            }
            set
            {
                // Reads DataSource first, so changing only the member rebinds the current source.
                SetDataBinding(DataSource, value);
            }
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public bool ShouldSerializeDataMember()
        {
            // Tests the field first so that serialization never creates a manager.
            return boundListManager != null && this.BoundListManager.ShouldSerializeDataMember();
        }

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataMember()
        {
            // An unbound series has no member state to reset, and no manager is created here.
            if (isDataBound)
                BoundListManager.ResetDataMember();
        }

        /// <exclude />
        public void SetDataBinding(Object dataSource, string dataMember)
        {
            // A public call never forces an update. Only rebinding after a viewer change or
            // EndInit passes true.
            SetDataBindingHelper(dataSource, dataMember, false);
        }
        private void SetDataBindingHelper(Object dataSource, string dataMember, bool forceUpdate)
        {
            // Goes through the manager for binding lists, list sources, or whenever a member path
            // is given. A plain enumerable with a non-empty DataMember is also routed here.
            if (dataSource is IBindingList || dataSource is IListSource || String.IsNullOrEmpty(dataMember) == false)
            {
                // The flag is set before binding, so DataSource reads during the manager's work
                // already take the bound branch.
                isDataBound = true;
                // The manager takes over resolving the list. When bound,
                // Implementation.ItemsSource is not assigned here.
                BoundListManager.SetDataBindingHelper(dataSource, dataMember, forceUpdate);
            }
            else
            {
                // Null is accepted and clears the source. Any other object must be IEnumerable, or
                // an ArgumentException is thrown before any state changes.
                if (dataSource != null &&
                     (dataSource is IEnumerable) == false)
                {
                    throw new ArgumentException(SR.GetString("SetDatabinding_ArgumentException"));
                }
                if (isDataBound)
                {
                    // Switching from bound to plain disposes the old manager and clears the field,
                    // so the next BoundListManager access creates a new one.
                    this.BoundListManager.Dispose();
                    boundListManager = null;
                }
                isDataBound = false;
                // The cast is safe here because null and non-IEnumerable values were handled
                // above.
                Implementation.ItemsSource = (IEnumerable)dataSource;
            }
        }

        /// <summary>
        /// Called at the end of initialization. A binding set during initialization is applied
        /// again with forceUpdate, once the rest of the setup is complete.
        /// </summary>
        internal virtual void OnEndInit()
        {
            if (isDataBound)
                SetDataBindingHelper(this.DataSource, this.DataMember, true);
        }

        #endregion DataMember



        #endregion Public Properties

        #region Internal Methods

        #region Series
        /// <summary>
        /// Finds a series by id. Null is returned for a null collection, an empty id, or no match,
        /// unlike AxisFromId, which falls back to its current axis.
        /// </summary>
        internal static Series SeriesFromId(SeriesCollection collection, Guid id)
        {
            if (collection == null || id == Guid.Empty)
                return null;

            for (int i = 0, count = collection.Count; i < count; i++)
            {
                Series series = collection[i];
                // Reading Id on a series without one assigns a new Guid, which can never equal the
                // searched id. Null entries are skipped, and the first match wins.
                if (series != null && Object.Equals(series.Id, id))
                    return series;
            }
            return null;
        }
        /// <summary>
        /// Hook for derived series that refer to other series by id. They re-resolve against the
        /// collection here, and the base has none.
        /// </summary>
        internal virtual void FixupSeriesReferences(SeriesCollection seriesCollection)
        {
        }
        /// <summary>
        /// Hook for derived series to assign a series-valued property by name. setId chooses
        /// whether the stored id is updated too.
        /// </summary>
        internal virtual void SetSeriesProperty(string propName, Series result, bool setId = true)
        {

        }
        #endregion //Series
        #endregion

    }
}
