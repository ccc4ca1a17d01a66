/*
 * DataToolTipLayer is an annotation layer that works as a hover layer and turns off the chart's
 * default tooltip so that it can show its own data readout. It keeps the property-name strings
 * used for its dependency properties and change notifications, builds three animation frames and
 * its own view at construction, and caches that view once the base class creates it. Its grouping
 * logic turns the requested GroupingMode into an actual mode: an explicit choice is kept, while
 * Auto is resolved by checking the kinds of series attached to the layer's automatic target axis.
 */
using System;
using System.Collections.Generic;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;

namespace Infragistics.Controls.Charts
{
	[WidgetIgnoreDepends("CategoryAxisBase")]
	[WidgetIgnoreDepends("CategorySeries")]
	[TSEmitModuleDefinitions("IgxDataLegendDynamicModule:igniteui-charts/igx-data-legend-dynamic-module")]
	public partial class DataToolTipLayer : AnnotationLayer
	{
		#region Members
		/// <summary>
		/// These strings name the layer's properties. The private ActualGroupingModePropertyName,
		/// for example, is the name passed to RaisePropertyChanged when the resolved grouping mode
		/// changes, so renaming a constant changes the name that listeners see.
		/// </summary>
		internal const string TargetAxisPropertyName = "TargetAxis";
		internal const string UseInterpolationPropertyName = "UseInterpolation";
		internal const string ToolTipStylePropertyName = "ToolTipStyle";
		internal const string PointerToolTipStylePropertyName = "PointerToolTipStyle";
		/// <summary>
		/// This constant is private because ActualGroupingMode has only a private setter and is
		/// never set from outside. The constant serves only as the notification name.
		/// </summary>
		private const string ActualGroupingModePropertyName = "ActualGroupingMode";
		internal const string GroupingModePropertyName = "GroupingMode";
		internal const string PositionOffsetXPropertyName = "PositionOffsetX";
		internal const string PositionOffsetYPropertyName = "PositionOffsetY";
		internal const string DefaultPositionOffsetXPropertyName = "DefaultPositionOffsetX";
		internal const string DefaultPositionOffsetYPropertyName = "DefaultPositionOffsetY";
        internal const string GroupedPositionModeXPropertyName = "GroupedPositionModeX";
        /// <summary>
        /// The actual grouped-position names are private in the same way as
        /// ActualGroupingModePropertyName. They label values that the layer derives itself rather
        /// than values a user sets.
        /// </summary>
        private const string ActualGroupedPositionModeXPropertyName = "ActualGroupedPositionModeX";
		internal const string GroupedPositionModeYPropertyName = "GroupedPositionModeY";
		private const string ActualGroupedPositionModeYPropertyName = "ActualGroupedPositionModeY";
		internal const string ShouldUpdateWhenSeriesDataChangesPropertyName = "ShouldUpdateWhenSeriesDataChanges";
		internal const string IncludedSeriesPropertyName = "IncludedSeries";
		internal const string ExcludedSeriesPropertyName = "ExcludedSeries";
		internal const string IncludedColumnsPropertyName = "IncludedColumns";
		internal const string ExcludedColumnsPropertyName = "ExcludedColumns";
		internal const string ValueFormatAbbreviationPropertyName = "ValueFormatAbbreviation";
		internal const string ValueFormatMaxFractionsPropertyName = "ValueFormatMaxFractions";
		internal const string ValueFormatMinFractionsPropertyName = "ValueFormatMinFractions";
		internal const string ValueFormatModePropertyName = "ValueFormatMode";
		internal const string ValueFormatCulturePropertyName = "ValueFormatCulture";
		internal const string ValueFormatUseGroupingPropertyName = "ValueFormatUseGrouping";
		internal const string ValueFormatStringPropertyName = "ValueFormatString";
		internal const string ValueFormatSpecifiersPropertyName = "ValueFormatSpecifiers";
		internal const string ValueRowMarginPropertyName = "ValueRowMargin";
		internal const string ValueRowVisiblePropertyName = "ValueRowVisible";
		internal const string ValueTextWhenMissingDataPropertyName = "ValueTextWhenMissingData";
		internal const string ValueTextUseSeriesColorsPropertyName = "ValueTextUseSeriesColors";
		internal const string ValueTextMarginPropertyName = "ValueTextMargin";
		internal const string ValueTextColorPropertyName = "ValueTextColor";
		internal const string ValueTextFontFamilyPropertyName = "ValueTextFontFamily";
		internal const string ValueTextFontSizePropertyName = "ValueTextFontSize";
		internal const string ValueTextFontStretchPropertyName = "ValueTextFontStretch";
		internal const string ValueTextFontStylePropertyName = "ValueTextFontStyle";
		internal const string ValueTextFontWeightPropertyName = "ValueTextFontWeight";
		internal const string HeaderFormatStringPropertyName = "HeaderFormatString";
		internal const string HeaderFormatSpecifiersPropertyName = "HeaderFormatSpecifiers";
		internal const string HeaderFormatCulturePropertyName = "HeaderFormatCulture";
		internal const string HeaderFormatDatePropertyName = "HeaderFormatDate";
		internal const string HeaderFormatTimePropertyName = "HeaderFormatTime";
		internal const string HeaderTextPropertyName = "HeaderText";
		internal const string HeaderTextColorPropertyName = "HeaderTextColor";
		internal const string HeaderTextMarginPropertyName = "HeaderTextMargin";
		internal const string HeaderRowMarginPropertyName = "HeaderRowMargin";
		internal const string HeaderRowVisiblePropertyName = "HeaderRowVisible";
		internal const string HeaderTextFontFamilyPropertyName = "HeaderTextFontFamily";
		internal const string HeaderTextFontSizePropertyName = "HeaderTextFontSize";
		internal const string HeaderTextFontStretchPropertyName = "HeaderTextFontStretch";
		internal const string HeaderTextFontStylePropertyName = "HeaderTextFontStyle";
		internal const string HeaderTextFontWeightPropertyName = "HeaderTextFontWeight";
		internal const string SummaryTitleTextColorPropertyName = "SummaryTitleTextColor";
		internal const string SummaryTitleTextFontFamilyPropertyName = "SummaryTitleTextFontFamily";
		internal const string SummaryTitleTextFontSizePropertyName = "SummaryTitleTextFontSize";
		internal const string SummaryTitleTextFontStretchPropertyName = "SummaryTitleTextFontStretch";
		internal const string SummaryTitleTextFontStylePropertyName = "SummaryTitleTextFontStyle";
		internal const string SummaryTitleTextFontWeightPropertyName = "SummaryTitleTextFontWeight";
		internal const string SummaryTypePropertyName = "SummaryType";
		internal const string SummaryTitleTextPropertyName = "SummaryTitleText";
		internal const string SummaryTitleTextMarginPropertyName = "SummaryTitleTextMargin";
		internal const string SummaryRowMarginPropertyName = "SummaryRowMargin";
		internal const string SummaryValueTextColorPropertyName = "SummaryValueTextColor";
		internal const string SummaryValueTextFontFamilyPropertyName = "SummaryValueTextFontFamily";
		internal const string SummaryValueTextFontSizePropertyName = "SummaryValueTextFontSize";
		internal const string SummaryValueTextFontStretchPropertyName = "SummaryValueTextFontStretch";
		internal const string SummaryValueTextFontStylePropertyName = "SummaryValueTextFontStyle";
		internal const string SummaryValueTextFontWeightPropertyName = "SummaryValueTextFontWeight";
		internal const string SummaryLabelTextPropertyName = "SummaryLabelText";
		internal const string SummaryLabelTextColorPropertyName = "SummaryLabelTextColor";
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
		#endregion //Members

		#region Constructor/Protected

	    /// <summary>
        /// Initializes a new instance of the <see cref="DataToolTipLayer"/> class.
        /// </summary>
		public DataToolTipLayer() : base()
		{
            // The previous, current and transition frames are all created up front with the
            // layer-specific frame type. Any code that animates between frames can therefore
            // assume none of them is null.
            this.PreviousFrame = new DataToolTipLayerFrame();
            this.CurrentFrame = new DataToolTipLayerFrame();
            this.TransitionFrame = new DataToolTipLayerFrame();

            // The style key points at this exact type, so the layer picks up its own default
            // template rather than the one for AnnotationLayer.
            this.DefaultStyleKey = typeof(DataToolTipLayer);
        }

		/// <summary>
		/// Cloning starts from a freshly constructed DataToolTipLayer. That instance has its own
		/// new frames and default property values.
		/// </summary>
		protected override Series CreateCloneInstance()
		{
			return new DataToolTipLayer();
		}

	    /// <summary>
	    /// The view is created with a back-reference to this layer. OnViewCreated later stores the
	    /// same object in DataTooltipView.
	    /// </summary>
	    protected override SeriesView CreateView()
	    {
	        return new DataToolTipLayerView(this);
	    }

        /// <summary>
        /// The base class runs first. Then the view is cast to DataToolTipLayerView and cached. If
        /// a view of any other type arrived here, the cast would throw InvalidCastException.
        /// </summary>
        protected internal override void OnViewCreated(SeriesView view)
        {
            base.OnViewCreated(view);
            this.DataTooltipView = (DataToolTipLayerView)view;
        }

        /// <summary>
        /// The property starts unset and only gets its value through OnViewCreated. It should not
        /// be relied on before the view has been created.
        /// </summary>
        [TSSuppressSynthesizedInitializer]
        protected DataToolTipLayerView DataTooltipView { get; set; }
		#endregion //Constructor/Protected

		#region Series overrides

		/// <summary>
		/// Returning true marks this layer as one that reacts to pointer hover, unlike static
		/// annotation layers.
		/// </summary>
		public override bool IsAnnotationHoverLayer
		{
			get { return true; }
		}

		/// <summary>
		/// The chart's built-in tooltip is switched off for this layer, because the layer renders
		/// its own tooltip content.
		/// </summary>
		public override bool IsDefaultTooltipBehaviorDisabled
		{
			get { return true; }
		}
		#endregion

		#region TargetAxis
		/// <summary>
		///	Returns or sets the Axis object instance that will be used to
		///	plot values along.
		/// </summary>
        [WFSuppressWidgetMember]
        [JSSuppressWidgetMember]
        [JsonAPITreatAsRef]
        public Axis TargetAxis
		{
			get
			{
                // The stored value is cast straight to Axis. If the property holds anything that
                // is not an Axis, the getter throws rather than returning null.
                return (Axis)GetValue(DataToolTipLayer.TargetAxisProperty);
			}
			set
			{
                SetValue(DataToolTipLayer.TargetAxisProperty, value);
			}
		}

		#endregion //TargetAxis

		#region UseInterpolation
		/// <summary>
		///	Identifies whether or not the plotted data point readout will interpolate
		///	between actual available data points rather than snap to the closest one
		/// </summary>
		[System.Runtime.CompilerServices.WidgetDefaultBooleanAttribute(false)]
		public bool UseInterpolation
		{
			get
			{
                // The value is unboxed to bool. This works only because the dependency property
                // always stores a bool; a null stored value would throw instead of reading as
                // false.
                return (bool)GetValue(DataToolTipLayer.UseInterpolationProperty);
			}
			set
			{
                SetValue(DataToolTipLayer.UseInterpolationProperty, value);
			}
		}

		#endregion //UseInterpolation

		#region ToolTipStyle
		/// <summary>
		///	Gets/sets the style used for the tooltip.
		/// </summary>
		[SuppressWidgetMember]
		public System.Windows.Style ToolTipStyle
		{
			get { return (System.Windows.Style)this.GetValue(DataToolTipLayer.ToolTipStyleProperty); }
			set { this.SetValue(DataToolTipLayer.ToolTipStyleProperty, value); }
		}

		#endregion //ToolTipStyle

		#region PointerToolTipStyle
		/// <summary>
		///	Gets/sets the style used for the pointer tooltip.
		/// </summary>
		[SuppressWidgetMember]
		public System.Windows.Style PointerToolTipStyle
		{
			get { return (System.Windows.Style)this.GetValue(DataToolTipLayer.PointerToolTipStyleProperty); }
			set { this.SetValue(DataToolTipLayer.PointerToolTipStyleProperty, value); }
		}

		#endregion //PointerToolTipStyle

        #region GroupingMode

        /// <summary>
        /// The resolved mode starts as Single. It keeps that value until something assigns a
        /// resolved mode through the private setter.
        /// </summary>
        private DataToolTipLayerGroupingMode _actualGroupingMode = DataToolTipLayerGroupingMode.Single;

        /// <summary>
        /// Identifies whether or not the information about the data point readout is a single
        /// information group for all series, or if each series will have its own data point
        /// information readout (grouped by series) in the tooltip.
        ///
        /// Setting this value to Auto will attempt to deduce the correct mode based on the
        /// currently attached series and axes.
        /// </summary>
        [System.Runtime.CompilerServices.WidgetDefaultString("auto")]
        public DataToolTipLayerGroupingMode GroupingMode
        {
            get
            {
                return (DataToolTipLayerGroupingMode)this.GetValue(GroupingModeProperty);
            }
            set
            {
                this.SetValue(GroupingModeProperty, value);
            }
        }

		/// <summary>
		/// ActualGroupingMode reports the effective mode, while GroupingMode reports what was
		/// requested, which may be Auto. Only code inside this class can change it.
		/// </summary>
		public DataToolTipLayerGroupingMode ActualGroupingMode
        {
            get
            {
                return _actualGroupingMode;
            }

			private set
			{
				// The old value is captured before the field is overwritten, so the change
				// notification can carry both values. Nothing is raised when the same mode is
				// assigned again, for example Single replacing Single.
				DataToolTipLayerGroupingMode oldValue = _actualGroupingMode;
				_actualGroupingMode = value;
				if (oldValue != _actualGroupingMode)
				{
					this.RaisePropertyChanged(DataToolTipLayer.ActualGroupingModePropertyName, oldValue, _actualGroupingMode);
				}
			}
        }

        /// <summary>
        /// An explicit mode is returned unchanged. For Auto, the method returns All when every
        /// non-annotation series on the target axis shares one kind: all scatter, all polar, all
        /// shape or all radial. Otherwise it returns Single. For example, three scatter series give
        /// All, while one scatter series plus one category series gives Single.
        /// </summary>
        private DataToolTipLayerGroupingMode ResolveGroupingMode()
        {
            // Each flag starts true and can only be cleared. A flag stays true only if no series
            // contradicts it.
            bool inclusiveScatter = true;
            bool inclusivePolar = true;
            bool inclusiveShape = true;
            bool inclusiveRadial = true;

            // Any setting other than Auto skips the series inspection entirely.
            if(this.GroupingMode != DataToolTipLayerGroupingMode.Auto)
                return this.GroupingMode;

			// When there is no target axis, the loop is skipped and all four flags stay true. The
			// method then returns All. The same happens when the axis has only annotation layers,
			// since those are filtered out.
			Axis axisToSearch = this.GetAutoTargetAxis();
			if (axisToSearch != null)
			{
				// Only the direct series of that single axis are examined, and annotation layers
				// such as this one are skipped so they do not clear any flag.
				foreach (Series item in axisToSearch.DirectSeries())
				{
					// filter out annotation layers
					if (item.IsAnnotationLayer == false)
					{
						// A series of another kind clears the matching flag. A series can keep
						// more than one flag alive if it reports more than one kind.
						if (!item.IsScatter || item.IsAnnotationLayer)
							inclusiveScatter = false;
						if (!item.IsPolar || item.IsAnnotationLayer)
							inclusivePolar = false;
						if (!item.IsShape || item.IsAnnotationLayer)
							inclusiveShape = false;
						if (!item.IsRadial || item.IsAnnotationLayer)
							inclusiveRadial = false;
					}
				}
			}
            // One surviving flag is enough to return All. Mixed series that clear every flag fall
            // through to Single.
            if (inclusiveScatter ||
                inclusivePolar ||
                inclusiveShape ||
                inclusiveRadial)
            {
                return DataToolTipLayerGroupingMode.All;
            }
            return DataToolTipLayerGroupingMode.Single;;
        }
        #endregion

		#region GroupedPositionModeX/Y

        /// <summary>
        /// Both actual grouped-position values start as Auto, in the same way that the actual
        /// grouping mode starts from a fixed default.
        /// </summary>
        private DataTooltipGroupedPositionX _actualGroupedPositionModeX = DataTooltipGroupedPositionX.Auto;

        private DataTooltipGroupedPositionY _actualGroupedPositionModeY = DataTooltipGroupedPositionY.Auto;

		#endregion

        private Dictionary<string, object> _dataLegendOverlays = new Dictionary<string, object>();
        private List<string> _dataLegendOverlaysList = new List<string>();
    }
}
