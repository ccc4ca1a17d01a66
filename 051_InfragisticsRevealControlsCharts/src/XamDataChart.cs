/*
 * Defines the data chart control, a series viewer that owns an axis collection and turns explicit
 * or series-requested plot-area margins into the effective viewport. Property setters raise change
 * notifications by name, and PropertyUpdatedOverride reacts to each one by updating derived state
 * such as actual window scales, zoom flags, grid rendering and margins. OnPlotAreaMarginsChanged
 * resolves the four actual margins, recomputes EffectiveViewport and re-renders all axes and
 * series only if a margin moved. The class also switches axes in and out of tiled-zoom mode. It
 * also decides on square layout when polar or radial content is present.
 */
using System;
using System.ComponentModel;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Controls;
using System.Windows.Media;
using Infragistics.Reveal;
using Infragistics.Reveal.Themes;
using Infragistics.Reveal.Windows.Licensing;
using Infragistics.Reveal.Controls.Charts;

namespace Infragistics.Reveal.Controls.Charts
{
	/// <summary>
	/// Represents an implementation of <see cref="SeriesViewer"/> that is used as visualization container for data different types of data, but associated with 
	/// respective series and optionally axes. 
	/// </summary>
	[LicenseProvider(typeof(Infragistics.Reveal.Windows.Licensing.UltraLicenseProvider))]
	[UltraLicense("XamDataChart", UltraLicenseAttribute.WpfProductType.ActiveSuiteProfessional)]
    [TemplatePart(Name = "Overlay", Type = typeof(System.Windows.Shapes.Rectangle))]
    [TemplateVisualState(Name = "Idle", GroupName = "MouseStates")]
    [TemplateVisualState(Name = "Dragging", GroupName = "MouseStates")]
    [TemplateVisualState(Name = "Panning", GroupName = "MouseStates")]
    [TemplateVisualState(Name = "Inking", GroupName = "MouseStates")]
    [TemplateVisualState(Name = "Erasing", GroupName = "MouseStates")]
    [StyleTypedProperty(Property = "ZoombarStyle", StyleTargetType = typeof(XamZoombar))]
    [StyleTypedProperty(Property = "PreviewPathStyle", StyleTargetType = typeof(System.Windows.Shapes.Path))]
    [StyleTypedProperty(Property = "CrosshairLineStyle", StyleTargetType = typeof(System.Windows.Shapes.Line))]
    [StyleTypedProperty(Property = "ToolTipStyle", StyleTargetType = typeof(ContentControl))]
	[WidgetModule("ChartCore")]
	[MainWidget("DataChart")]
    [WFWidget("UltraDataChart", IsLicensed = true)]
	[XamWrapperWidget("XamDataChart")]
	[XamAndroidWidget("DataChartView")]
	[XamiOSWidget("DataChartView")]
	[AutoModuleName("DataChartCore")]
	[CheckModuleName("DataChartCore")]
	[HybridJavaSuppressWidget()]
	[WidgetIgnoreDepends("FragmentBase")]
	[WidgetIgnoreDepends("SplineFragmentBase")]
	[WidgetIgnoreDepends("StackedSeriesBase")]
	[WidgetIgnoreDepends("AnchoredCategorySeries")]
	[WidgetIgnoreDepends("ValueOverlay")]
	[WidgetIgnoreDepends("RadialBase")]
	[WidgetIgnoreDepends("PolarBase")]
	[WidgetIgnoreDepends("NumericRadiusAxis")]
	[WidgetIgnoreDepends("NumericAngleAxis")]
	[WidgetIgnoreDepends("CategoryAngleAxis")]
	[WidgetIgnoreDepends("CategoryAxisBase")]
	[WidgetIgnoreDepends("StackedSeriesManager")]
	public partial class XamDataChart : SeriesViewer
	{
		internal static readonly double DecimalMinimumValueAsDouble = Convert.ToDouble(decimal.MinValue);
		internal static readonly double DecimalMaximumValueAsDouble = Convert.ToDouble(decimal.MaxValue);

		[TSClientName("_xsr")]
		private SRProvider _sr;

		// Creates the SRProvider on first access and reuses it afterwards.
		[TSClientName("XSRP")]
		private SRProvider SRP
		{
			get
			{
				if (this._sr == null)
				{
					this._sr = new SRProvider();
				}

				return this._sr;
			}
		}

		// With ClipToBounds off this returns null, which WPF treats as no layout clip. Content may
		// then draw outside the layout slot. Otherwise the default clip applies.
		protected override Geometry GetLayoutClip(Size layoutSlotSize)
		{
			if (this.ClipToBounds)
			{
				return base.GetLayoutClip(layoutSlotSize);
			}

			return null;
		}

		private IDataChartVisualDataManager _dataChartVisualDataManager;

		// Created on first access through DVContainer. The lambda reads
		// DataChart_VisualDataNotLoaded only if the container invokes it, so the string provider
		// is not created just to build the manager.
		internal IDataChartVisualDataManager DataChartVisualDataManager
		{
			get
			{
				if (this._dataChartVisualDataManager == null)
				{
					this._dataChartVisualDataManager = (IDataChartVisualDataManager)DVContainer.Instance.CreateInstance(
						typeof(IDataChartVisualDataManager),
						new Func<string>(() => this.SRP.DataChart_VisualDataNotLoaded));
				}

				return this._dataChartVisualDataManager;
			}
		}

		#region Constructor
		// Runs once before any instance exists. It registers the type with ThemeManager and fills
		// in the four ActualPlotAreaMargin notification names, which are static strings and not
		// constants, so they are set before any margin setter can raise a change.
		static XamDataChart()
		{
            ThemeManager.RegisterControl(typeof(XamDataChart));

			ActualPlotAreaMarginLeftPropertyName = "ActualPlotAreaMarginLeft";
            ActualPlotAreaMarginTopPropertyName = "ActualPlotAreaMarginTop";
            ActualPlotAreaMarginRightPropertyName = "ActualPlotAreaMarginRight";
            ActualPlotAreaMarginBottomPropertyName = "ActualPlotAreaMarginBottom";

        }

		// Returns -1 when the series has no viewer, is not indexed, or when
		// SeriesViewerView.GetAllSeries returns nothing. Otherwise the default is one past the
		// largest Index found: indexes 0, 1 and 4 give 5. A fragment instead gets its parent's
		// Index plus its fragment index, or -1 if it has none. A series with a LayerParent gets
		// its layer index plus the parent's Index; that rule is applied last, so it wins over the
		// fragment rule.
		internal static int FindSeriesIndex(Series series)
		{
			if (series.SeriesViewer == null)
			{
				return -1;
			}

			if (!series.IsIndexed)
			{
				return -1;
			}

			var allSeries = SeriesViewerView.GetAllSeries(series);
			if (allSeries.Count == 0)
			{
				return -1;
			}

			int maxIndex = -1;
			for (int i = 0; i < allSeries.Count; i++)
			{
				maxIndex = System.Math.Max(maxIndex, allSeries[i].Index);
			}

			int index = maxIndex + 1;

			if (series.IsFragment)
			{
				index = series.GetFragmentIndex();
				if (index == -1)
				{
					return -1;
				}

				index = series.ResolveParentSeries().Index + index;
			}

			if (series.LayerParent != null)
			{
				index = series.GetLayerIndex() + series.LayerParent.Index;
				if (index == -1)
				{
					return -1;
				}
			}

			return index;
		}

		// Backing fields for the actual window scales. They start at 1.0 and later follow
		// ActualWindowRect.Width and Height through UpdateAcutalWindowProperties.
		private double _actualWindowScaleHorizontal = 1.0;
		private double _actualWindowScaleVertical = 1.0;

		// Padding as it was before any auto margin expansion. These stay NaN until
		// PerformMarginAutoExpansion first captures them, and all extra margins are added on top
		// of them.
		private double origPaddingLeft = double.NaN;
		private double origPaddingRight = double.NaN;

		/// <summary>
		/// Initializes a new instance of the <see cref="XamDataChart"/>.
		/// </summary>
		public XamDataChart()
		{
			if (System.ComponentModel.DesignerProperties.GetIsInDesignMode(this))
			{
				// The code below is used to enforce loading of the necessary Infragistics assemblies at design time.
				// This will enable the control and all of its dependencies to work in the Visual Studio designer.
				new CommandBase();
			}

			// Style lookup is keyed on this type, so the control uses its own default style and
			// template.
			this.DefaultStyleKey = typeof(XamDataChart);
            // Starts true so the first auto-rotation pass computes a target angle instead of
            // keeping the current one.
            MustResetAutoAngle = true;

			// The axis handlers are attached at construction, so axes added later from markup or
			// code go through Axes_CollectionChanged.
			this.Axes.CollectionChanged += Axes_CollectionChanged;
			this.Axes.CollectionResetting += Axes_CollectionResetting;
			Reveal.Windows.Utilities.ValidateLicense(typeof (XamDataChart), this);
		}

		public override void OnApplyTemplate()
		{
			base.OnApplyTemplate();
		}

		#endregion Constructor
		#region Methods

		/// <summary>
		/// Notifies about a changed property.
		/// </summary>
		/// <param name="sender">Object that has triggered the notification.</param>
		/// <param name="propertyName">Name of the property that has changed.</param>
		/// <param name="oldValue">Old value of the property.</param>
		/// <param name="newValue">New value of the property.</param>
		protected override void PropertyUpdatedOverride(object sender,
			string propertyName, object oldValue, object newValue)
		{
			// The base class handles its own properties first; each branch below reacts to one of
			// this type's property names.
			base.PropertyUpdatedOverride(sender, propertyName, oldValue, newValue);

			// Setting WindowScaleHorizontal copies the value into ActualWindowScaleHorizontal.
			// That setter raises its own change, which lands in the branch that updates the window
			// rect.
			if (propertyName == WindowScaleHorizontalPropertyName)
			{
				this.ActualWindowScaleHorizontal = this.WindowScaleHorizontal;
			}
			else if (propertyName == WindowScaleVerticalPropertyName)
			{
				this.ActualWindowScaleVertical = this.WindowScaleVertical;
			}
			else if (propertyName == ActualWindowScaleHorizontalPropertyName ||
				propertyName == ActualWindowScaleVerticalPropertyName)
			{
				// While SuppressWindowRect is true, changes to the actual scales are recorded but
				// the window rect is left as it is.
				if (!this.SuspendWindowRect)
				{
				UpdateWindowRect(
					this.GetActualWindowScaleHorizontal(),
					this.GetActualWindowScaleVertical()
					);
				}
			}
			else if (propertyName == GridModePropertyName)
			{
				((XamDataChartView)View).UpdateGridMode(newValue);
				// Axes re-render only when grid lines switch to or from GridMode.None. A change
				// between two visible modes is left to UpdateGridMode.
				if (oldValue != newValue && (((GridMode)oldValue == GridMode.None) || ((GridMode)newValue == GridMode.None)))
				{
					foreach (Axis axis in this.Axes)
					{
						axis.RenderAxis();
					}
				}
			}
			else if (propertyName == HorizontalZoomablePropertyName)
			{
				// The obsolete HorizontalZoomable and VerticalZoomable only forward into
				// IsHorizontalZoomEnabled and IsVerticalZoomEnabled. A change to either of those
				// then refreshes the overview-plus-detail pane's control panel. Nothing copies
				// values back the other way.
				this.IsHorizontalZoomEnabled = this.HorizontalZoomable;
			}
			else if (propertyName == VerticalZoomablePropertyName)
			{
				this.IsVerticalZoomEnabled = this.VerticalZoomable;
			}
			else if (propertyName == IsHorizontalZoomEnabledPropertyName || propertyName == IsVerticalZoomEnabledPropertyName)
			{
				this.UpdateOverviewPlusDetailPaneControlPanelVisibility();
			}
			else if (propertyName == AlignsGridLinesToPixelsPropertyName)
			{
				// When pixel alignment toggles, every axis is forced to rebuild its labels before
				// re-rendering.
				if (oldValue != newValue)
				{
					foreach (var axis in this.Axes)
					{
						axis.MustInvalidateLabels = true;
						axis.RenderAxis();
					}
				}
			}
			else if (propertyName == PlotAreaMarginPropertyName)
			{
				// A new PlotAreaMargin is resolved into actual margins and a new effective
				// viewport.
				this.OnPlotAreaMarginsChanged();
			}
			else if (propertyName == DefaultPlotAreaBorderBrushPropertyName)
			{
				// DefaultPlotAreaBorderBrush matters only when PlotAreaBorderBrush is null, so the
				// actual border brush is recomputed.
				UpdateActualPlotAreaBorderBrush();
			}
			else if (propertyName == DefaultAxisStrokePropertyName
				|| propertyName == DefaultAxisMajorStrokePropertyName
				|| propertyName == DefaultAxisMinorStrokePropertyName)
			{
				// Any of the three default axis strokes changing makes each axis recompute its
				// actual brushes.
				foreach (Axis axis in this.Axes)
				{
					axis.UpdateActualBrushes();
				}
			}
			else if (propertyName == ComputedPlotAreaMarginModePropertyName)
			{
				// The mode decides whether series-requested margins apply at all, so margins are
				// resolved again.
				this.OnPlotAreaMarginsChanged();
			}
			else if (propertyName == ShouldClipGridlinesPropertyName)
			{
				// Toggling gridline clipping forces each axis to rebuild labels and re-render, as
				// pixel alignment does.
				if (oldValue != newValue)
				{
					foreach (var axis in this.Axes)
					{
						axis.MustInvalidateLabels = true;
						axis.RenderAxis();
					}
				}
			}
		}

		// After the base pass, only the SizeChanging and SizeChangingAndZoom modes redo margin
		// expansion here. This path does not check SuppressAutoMarginAndAngleRecalculation.
		internal override void ReconsiderTruncationScenarios()
		{
			base.ReconsiderTruncationScenarios();

			if (this.AutoMarginAndAngleUpdateMode == AutoMarginsAndAngleUpdateMode.SizeChanging ||
				this.AutoMarginAndAngleUpdateMode == AutoMarginsAndAngleUpdateMode.SizeChangingAndZoom)
			{
				RecalculateMarginAutoExpansion();
			}
		}
		// A resize triggers recalculation only with auto expansion or auto rotation enabled, an
		// update mode other than None, and no suppression.
		protected internal override void OnContainerSizeChanged()
		{
			base.OnContainerSizeChanged();

			if (this.ActualShouldAutoExpandMarginForInitialLabels && 
				this.AutoMarginAndAngleUpdateMode != AutoMarginsAndAngleUpdateMode.None &&
				!this.SuppressAutoMarginAndAngleRecalculation)
			{
				RecalculateMarginAutoExpansion();
			}
		}

		// Only SizeChangingAndZoom reacts, and only when both rects are non-empty and the window
		// width changed by more than 1E-10. A horizontal pan or a vertical-only zoom keeps the
		// width, so it leaves margins alone.
		protected override void OnActualWindowRectUpdated(Rect oldValue, Rect newValue)
		{
			base.OnActualWindowRectUpdated(oldValue, newValue);

			if (this.ActualShouldAutoExpandMarginForInitialLabels &&
				this.AutoMarginAndAngleUpdateMode == AutoMarginsAndAngleUpdateMode.SizeChangingAndZoom &&
				!oldValue.IsEmpty && !newValue.IsEmpty
				&& System.Math.Abs(oldValue.Width - newValue.Width) > 1E-10 &&
				!this.SuppressAutoMarginAndAngleRecalculation)
			{
				RecalculateMarginAutoExpansion();
			}
		}

		// Series margins are recomputed on invalidation only in Series mode. In any other mode the
		// auto margin is zero and would not change.
		protected override void OnComputedPlotAreaMarginInvalidated()
		{
			base.OnComputedPlotAreaMarginInvalidated();

			if (ComputedPlotAreaMarginMode == Charts.ComputedPlotAreaMarginMode.Series)
			{
				OnPlotAreaMarginsChanged();
			}
		}

		/// <summary>
		/// Invalidate the computed plot area margin.
		/// </summary>
		public void RefreshComputedPlotAreaMargin()
		{
			OnPlotAreaMarginsChanged();
		}

		// Each side takes its explicit PlotAreaMargin value unless that is NaN, in which case the
		// resolved auto margin is used. Example: PlotAreaMargin (10, NaN, NaN, NaN) with a series
		// auto margin of (5, 8, 5, 8) gives 10, 8, 5, 8. With the default all-NaN margin in Auto
		// mode every side becomes 0.
		private void OnPlotAreaMarginsChanged()
		{
            var autoMargin = this.ResolvePlotAreaAutoMargin();

			// Cleared before the four assignments. Any ActualPlotAreaMargin setter whose value
			// actually changes sets it again, which is how the block at the end knows a side
			// moved.
			this._plotAreaMarginMutated = false;

			if (!double.IsNaN(this.PlotAreaMarginLeft))
			{
				this.ActualPlotAreaMarginLeft = this.PlotAreaMarginLeft;
			}
			else
			{
				this.ActualPlotAreaMarginLeft = autoMargin.Left;
                }

			if (!double.IsNaN(this.PlotAreaMarginTop))
			{
				this.ActualPlotAreaMarginTop = this.PlotAreaMarginTop;
			}
			else
			{
				this.ActualPlotAreaMarginTop = autoMargin.Top;
                }

			if (!double.IsNaN(this.PlotAreaMarginRight))
			{
				this.ActualPlotAreaMarginRight = this.PlotAreaMarginRight;
			}
			else
			{
				this.ActualPlotAreaMarginRight = autoMargin.Right;
                }

			if (!double.IsNaN(this.PlotAreaMarginBottom))
			{
				this.ActualPlotAreaMarginBottom = this.PlotAreaMarginBottom;
			}
			else
			{
				this.ActualPlotAreaMarginBottom = autoMargin.Bottom;
			}

			// EffectiveViewport is recomputed on every call, even when no margin changed.
			this.EffectiveViewport = this.ComputeEffectiveViewport(this.ViewportRect);

			if (this._plotAreaMarginMutated)
			{
				this._plotAreaMarginMutated = false;
				// Labels are invalidated because the plot area they are laid out against has
				// moved. Series re-render without animation.
				foreach (var axis in this.Axes)
				{
					axis.MustInvalidateLabels = true;
					axis.RenderAxis();
				}

				foreach (var series in this.Series)
				{
					series.RenderSeries(false);
				}
			}
		}

        // UpdateSeriesMarginModes runs first so the actual horizontal and vertical modes are
        // current before series margins are asked for. Only Series mode returns the per-side
        // series maximum; every other mode yields zero on all sides.
        private Thickness ResolvePlotAreaAutoMargin()
        {
			this.UpdateSeriesMarginModes();
			var computedPlotAreaMarginMode = this.ComputedPlotAreaMarginMode;

			switch (computedPlotAreaMarginMode)
			{
				case Charts.ComputedPlotAreaMarginMode.Series:
					return this.ResolveSeriesAutoMargin();
				default:
					return new Thickness(0, 0, 0, 0);
			}
		}

		private void UpdateSeriesMarginModes()
		{
			this.ActualSeriesPlotAreaMarginHorizontalMode = this.ResolveSeriesPlotAreaMarginHorizontalMode();
			this.ActualSeriesPlotAreaMarginVerticalMode = this.ResolveSeriesPlotAreaMarginVerticalMode();
		}

		// Folds every series' desired vertical mode into one, starting from BottomMarginTopMargin.
		// With no series the result stays BottomMarginTopMargin.
		private SeriesPlotAreaMarginVerticalMode ResolveSeriesPlotAreaMarginVerticalMode()
		{
			var actualMode = SeriesPlotAreaMarginVerticalMode.BottomMarginTopMargin;

            foreach (var series in this.Series)
			{
				var desiredMode = series.GetDesiredPlotAreaMarginVerticalMode();
				actualMode = this.AccumulatePlotAreaMarginVerticalMode(actualMode, desiredMode);
            }

			return actualMode;
		}

		// Buffer on a side is sticky. From MarginMargin the desired mode is taken as is. From a
		// one-sided buffer, a desire for buffer on the other side promotes to BufferBuffer, and
		// BufferBuffer never changes. Example: BottomBufferTopMargin followed by
		// BottomMarginTopBuffer gives BottomBufferTopBuffer. A value outside these four cases,
		// such as Auto taken in from MarginMargin, falls to default and is kept for all later
		// series.
		private SeriesPlotAreaMarginVerticalMode AccumulatePlotAreaMarginVerticalMode
			(SeriesPlotAreaMarginVerticalMode current, SeriesPlotAreaMarginVerticalMode desired)
		{
			switch (current)
            {
				case SeriesPlotAreaMarginVerticalMode.BottomBufferTopBuffer:
					return SeriesPlotAreaMarginVerticalMode.BottomBufferTopBuffer;
				case SeriesPlotAreaMarginVerticalMode.BottomBufferTopMargin:
					if (desired == SeriesPlotAreaMarginVerticalMode.BottomBufferTopBuffer ||
						desired == SeriesPlotAreaMarginVerticalMode.BottomMarginTopBuffer)
					{
						return SeriesPlotAreaMarginVerticalMode.BottomBufferTopBuffer;
					}

					return current;
				case SeriesPlotAreaMarginVerticalMode.BottomMarginTopBuffer:
					if (desired == SeriesPlotAreaMarginVerticalMode.BottomBufferTopBuffer ||
						desired == SeriesPlotAreaMarginVerticalMode.BottomBufferTopMargin)
					{
						return SeriesPlotAreaMarginVerticalMode.BottomBufferTopBuffer;
					}

					return current;
				case SeriesPlotAreaMarginVerticalMode.BottomMarginTopMargin:
					return desired;

				default:
					return current;
            }
        }

		// Horizontal counterpart of ResolveSeriesPlotAreaMarginVerticalMode, starting from
		// LeftMarginRightMargin.
		private SeriesPlotAreaMarginHorizontalMode ResolveSeriesPlotAreaMarginHorizontalMode()
		{
			var actualMode = SeriesPlotAreaMarginHorizontalMode.LeftMarginRightMargin;

			foreach (var series in this.Series)
			{
				var desiredMode = series.GetDesiredPlotAreaMarginHorizontalMode();
				actualMode = this.AccumulatePlotAreaMarginHorizontalMode(actualMode, desiredMode);
			}

			return actualMode;
		}

		// Same merge rules as the vertical version: MarginMargin takes the desired mode, a
		// one-sided buffer widens to LeftBufferRightBuffer when the other side asks for buffer,
		// and any other current value is kept.
		private SeriesPlotAreaMarginHorizontalMode AccumulatePlotAreaMarginHorizontalMode
			(SeriesPlotAreaMarginHorizontalMode current, SeriesPlotAreaMarginHorizontalMode desired)
		{
            switch (current)
			{
				case SeriesPlotAreaMarginHorizontalMode.LeftBufferRightBuffer:
					return SeriesPlotAreaMarginHorizontalMode.LeftBufferRightBuffer;
				case SeriesPlotAreaMarginHorizontalMode.LeftBufferRightMargin:
					if (desired == SeriesPlotAreaMarginHorizontalMode.LeftBufferRightBuffer ||
						desired == SeriesPlotAreaMarginHorizontalMode.LeftMarginRightBuffer)
					{
						return SeriesPlotAreaMarginHorizontalMode.LeftBufferRightBuffer;
					}

					return current;
				case SeriesPlotAreaMarginHorizontalMode.LeftMarginRightBuffer:
					if (desired == SeriesPlotAreaMarginHorizontalMode.LeftBufferRightBuffer ||
						desired == SeriesPlotAreaMarginHorizontalMode.LeftBufferRightMargin)
					{
						return SeriesPlotAreaMarginHorizontalMode.LeftBufferRightBuffer;
					}

					return current;
				case SeriesPlotAreaMarginHorizontalMode.LeftMarginRightMargin:
					return desired;

				default:
					return current;
			}
		}

		// Per-side maximum over all series. Margins (10, 0, 5, 0) and (4, 8, 12, 0) give (10, 8,
		// 12, 0); no series gives zero. The margins are never summed.
		private Thickness ResolveSeriesAutoMargin()
		{
			var autoMargin = new Thickness(0, 0, 0, 0);

			for (int i = 0; i < this.Series.Count; i++)
			{
				var seriesAutoMargin = this.Series[i].ResolveDesiredAutoMargin();

				autoMargin = new Thickness(
					System.Math.Max(seriesAutoMargin.Left, autoMargin.Left),
                    System.Math.Max(seriesAutoMargin.Top, autoMargin.Top),
                    System.Math.Max(seriesAutoMargin.Right, autoMargin.Right),
                    System.Math.Max(seriesAutoMargin.Bottom, autoMargin.Bottom));
			}

            return autoMargin;
		}

		// Same per-side maximum as ResolveSeriesAutoMargin, but each series is asked for its
		// margin under the given horizontal and vertical modes.
		private Thickness ResolveSeriesAutoMarginWith(SeriesPlotAreaMarginHorizontalMode horizontalMode, SeriesPlotAreaMarginVerticalMode verticalMode)
		{
			Thickness autoMargin = new Thickness(0, 0, 0, 0);

			for (var i = 0; i < this.Series.Count; i++)
			{
				Thickness seriesAutoMargin = this.Series[i].ResolveDesiredAutoMarginWith(horizontalMode, verticalMode);

				autoMargin = new Thickness(
					System.Math.Max(seriesAutoMargin.Left, autoMargin.Left),
					System.Math.Max(seriesAutoMargin.Top, autoMargin.Top),
					System.Math.Max(seriesAutoMargin.Right, autoMargin.Right),
					System.Math.Max(seriesAutoMargin.Bottom, autoMargin.Bottom));
			}

			return autoMargin;
		}

		// True only when ComputedPlotAreaMarginMode is Series.
		internal override bool HasSeriesDrivenPlotMarginsForPrimaryOnly
		{
			get
			{
				return this.ComputedPlotAreaMarginMode == ComputedPlotAreaMarginMode.Series;
			}
		}
		#endregion Methods
		#region Props - IsSquare

		internal const string IsSquarePropertyName = "IsSquare";

		// The change callbacks of these dependency properties only call RaisePropertyChanged with
		// the property name; any reaction lives in PropertyUpdatedOverride.
		public static readonly DependencyProperty IsSquareProperty =
			DependencyProperty.Register(IsSquarePropertyName, typeof(bool),
 			typeof(XamDataChart),
			new PropertyMetadata(default(bool),
			(sender, e) =>
			{
				((XamDataChart)sender).RaisePropertyChanged(IsSquarePropertyName,
					e.OldValue, e.NewValue);
			}));

		/// <summary>
		/// Gets or sets the property that states whether the charts should look like square.
		/// </summary>
		[WidgetDefaultBoolean(false)]
		public bool IsSquare
		{
			get { return (bool)GetValue(IsSquareProperty); }
			set { this.SetValue(IsSquareProperty, value); }
		}

		#endregion Props - IsSquare
		#region Props - WindowScaleHorizontal

		internal const string WindowScaleHorizontalPropertyName = "WindowScaleHorizontal";

		// Defaults to NaN. The actual scale keeps its own value until this property is set, and
		// then takes it over.
		public static readonly DependencyProperty WindowScaleHorizontalProperty =
			DependencyProperty.Register(WindowScaleHorizontalPropertyName, typeof(double),
 			typeof(XamDataChart),
			new PropertyMetadata(double.NaN,
			(sender, e) =>
			{
				((XamDataChart)sender).RaisePropertyChanged(WindowScaleHorizontalPropertyName,
					e.OldValue, e.NewValue);
			}));

		// Reads the actual scale, which PropertyUpdatedOverride passes to UpdateWindowRect.
		[JAVASuppressWidgetMember]
		[TSSuppressWidgetMember]
		[SwiftSuppressWidgetMember]
		[DartSuppressWidgetMember]
		public override double GetActualWindowScaleHorizontal()
		{
			return this.ActualWindowScaleHorizontal;
		}

		[JAVASuppressWidgetMember]
		[TSSuppressWidgetMember]
		[SwiftSuppressWidgetMember]
		[DartSuppressWidgetMember]
		public override double GetActualWindowScaleVertical()
		{
			return this.ActualWindowScaleVertical;
		}

		// After the base update, the actual scales follow the width and height of
		// ActualWindowRect. Each assignment raises a change notification.
		protected override void UpdateAcutalWindowProperties()
		{
			base.UpdateAcutalWindowProperties();
			this.ActualWindowScaleHorizontal = this.ActualWindowRect.Width;
			this.ActualWindowScaleVertical = this.ActualWindowRect.Height;
		}

		[WidgetDefaultNumber(double.NaN)]
		[XamWPSuppressWidgetMember]
		[MvcSuppressWidgetMember]
		public double WindowScaleHorizontal
		{
			get { return (double)GetValue(WindowScaleHorizontalProperty); }
			set { this.SetValue(WindowScaleHorizontalProperty, value); }
		}

		#endregion Props - WindowScaleHorizontal
		#region Props - WindowScaleVertical
		internal const string WindowScaleVerticalPropertyName = "WindowScaleVertical";

		public static readonly DependencyProperty WindowScaleVerticalProperty =
			DependencyProperty.Register(WindowScaleVerticalPropertyName, typeof(double),
 			typeof(XamDataChart),
			new PropertyMetadata(double.NaN,
			(sender, e) =>
			{
				((XamDataChart)sender).RaisePropertyChanged(WindowScaleVerticalPropertyName,
					e.OldValue, e.NewValue);
			}));

		[WidgetDefaultNumber(double.NaN)]
		[XamWPSuppressWidgetMember]
		[MvcSuppressWidgetMember]
		public double WindowScaleVertical
		{
			get { return (double)GetValue(WindowScaleVerticalProperty); }
			set { this.SetValue(WindowScaleVerticalProperty, value); }
		}

		#endregion Props - WindowScaleVertical
		#region Props - ActualWindowScaleHorizontal
		internal const string ActualWindowScaleHorizontalPropertyName = "ActualWindowScaleHorizontal";

		// The setter raises a change on every assignment, even an equal value, unlike the
		// ActualPlotAreaMargin setters.
		public double ActualWindowScaleHorizontal
		{
			get { return this._actualWindowScaleHorizontal; }
			protected set
			{
				double oldValue = this._actualWindowScaleHorizontal;
				this._actualWindowScaleHorizontal = value;
				RaisePropertyChanged(ActualWindowScaleHorizontalPropertyName,
					oldValue, this._actualWindowScaleHorizontal);
			}

		}
		#endregion Props - ActualWindowScaleHorizontal
		#region Props - ActualWindowScaleVertical
		internal const string ActualWindowScaleVerticalPropertyName = "ActualWindowScaleVertical";

		// Raises a change on every assignment, as ActualWindowScaleHorizontal does.
		public double ActualWindowScaleVertical
		{
			get { return this._actualWindowScaleVertical; }
			protected set
			{
				double oldValue = this._actualWindowScaleVertical;
				this._actualWindowScaleVertical = value;
				RaisePropertyChanged(ActualWindowScaleVerticalPropertyName,
					oldValue, this._actualWindowScaleVertical);
			}

		}
		#endregion Props - ActualWindowScaleVertical
		#region Members - Zooming Capabilities

		/// <summary>
		/// Returns whether the Data Chart is allowed to zoom horizontally.
		/// </summary>
		/// <returns>Whether horizontal zooming is currently enabled.</returns>
		public override bool IsZoomingHorizontallyEnabled()
		{
			return this.IsHorizontalZoomEnabled;
		}

		/// <summary>
		/// Returns whether the Data Chart is allowed to zoom vertically.
		/// </summary>
		/// <returns>Whether vertical zooming is currently enabled.</returns>
		public override bool IsZoomingVerticallyEnabled()
		{
			return this.IsVerticalZoomEnabled;
		}

		#endregion Members - Zooming Capabilities
		#region Props - HorizontalZoomable

        internal const string HorizontalZoomablePropertyName = "HorizontalZoomable";

		// Obsolete alias. PropertyUpdatedOverride copies a change into IsHorizontalZoomEnabled,
		// but changes to IsHorizontalZoomEnabled are not copied back here.
		public static readonly DependencyProperty HorizontalZoomableProperty =
			DependencyProperty.Register(HorizontalZoomablePropertyName,
			typeof(bool), 
			typeof(XamDataChart),
			new PropertyMetadata((bool)false,
			(sender, e) =>
			{
				((XamDataChart)sender).RaisePropertyChanged(HorizontalZoomablePropertyName,
					e.OldValue, e.NewValue);
			}));

		[WidgetDefaultBoolean(false)]
		[XamiOSSuppressWidgetMember]
        [System.ComponentModel.Browsable(false)]
		[MvcSuppressWidgetMember]
		[Obsolete("Please use the IsHorizontalZoomEnabled property.")]
        [EditorBrowsable(EditorBrowsableState.Never)]
        [XamSuppressWidgetMember()]
        [UwpSuppressWidgetMember()]
        [TSSuppressWidgetMember]
        [SwiftSuppressWidgetMember]
        [DartSuppressWidgetMember]
        [JAVASuppressWidgetMember()]
        public bool HorizontalZoomable
		{
			get { return (bool)GetValue(HorizontalZoomableProperty); }
			set { this.SetValue(HorizontalZoomableProperty, value); }
		}

		#endregion Props - HorizontalZoomable
		#region Props - VerticalZoomable

        internal const string VerticalZoomablePropertyName = "VerticalZoomable";

        // Obsolete alias forwarded one way into IsVerticalZoomEnabled.
        public static readonly DependencyProperty VerticalZoomableProperty =
			DependencyProperty.Register(VerticalZoomablePropertyName,
			typeof(bool), 
			typeof(XamDataChart),
			new PropertyMetadata((bool)false,
			(sender, e) =>
			{
				((XamDataChart)sender).RaisePropertyChanged(VerticalZoomablePropertyName,
					e.OldValue, e.NewValue);
			}));

		[WidgetDefaultBoolean(false)]
		[XamiOSSuppressWidgetMember]
        [System.ComponentModel.Browsable(false)]
		[MvcSuppressWidgetMember]
		[Obsolete("Please use the IsVerticalZoomEnabled property.")]
        [EditorBrowsable(EditorBrowsableState.Never)]
        [XamSuppressWidgetMember()]
        [UwpSuppressWidgetMember()]
        [TSSuppressWidgetMember]
        [SwiftSuppressWidgetMember]
        [DartSuppressWidgetMember]
        [JAVASuppressWidgetMember()]
        public bool VerticalZoomable
		{
			get { return (bool)GetValue(VerticalZoomableProperty); }
			set { this.SetValue(VerticalZoomableProperty, value); }
		}

		#endregion Props - VerticalZoomable
        #region Props - IsHorizontalZoomEnabled

        internal const string IsHorizontalZoomEnabledPropertyName = "IsHorizontalZoomEnabled";

        public static readonly DependencyProperty IsHorizontalZoomEnabledProperty =
            DependencyProperty.Register(IsHorizontalZoomEnabledPropertyName, typeof(bool),
            typeof(XamDataChart),
            new PropertyMetadata(default(bool),
            (sender, e) =>
            {
                ((XamDataChart)sender).RaisePropertyChanged(IsHorizontalZoomEnabledPropertyName,
                    e.OldValue, e.NewValue);
            }));

        /// <summary>
        /// Gets or sets an indication of whether zooming should be enabled horizontally.
        /// </summary>
        [WidgetDefaultBoolean(false)]
        [XamiOSSuppressWidgetMember]
        [MvcSuppressWidgetMember]
        public bool IsHorizontalZoomEnabled
        {
            get { return (bool)GetValue(IsHorizontalZoomEnabledProperty); }
            set { this.SetValue(IsHorizontalZoomEnabledProperty, value); }
        }

        #endregion Props - IsHorizontalZoomEnabled
        #region Props - IsVerticalZoomEnabled

        internal const string IsVerticalZoomEnabledPropertyName = "IsVerticalZoomEnabled";

        public static readonly DependencyProperty IsVerticalZoomEnabledProperty =
            DependencyProperty.Register(IsVerticalZoomEnabledPropertyName, typeof(bool),
            typeof(XamDataChart),
            new PropertyMetadata(default(bool),
            (sender, e) =>
            {
                ((XamDataChart)sender).RaisePropertyChanged(IsVerticalZoomEnabledPropertyName,
                    e.OldValue, e.NewValue);
            }));

        /// <summary>
        /// Gets or sets an indication of whether zooming should be enabled vertically.
        /// </summary>
        [WidgetDefaultBoolean(false)]
        [XamiOSSuppressWidgetMember]
        [MvcSuppressWidgetMember]
        public bool IsVerticalZoomEnabled
        {
            get { return (bool)GetValue(IsVerticalZoomEnabledProperty); }
            set { this.SetValue(IsVerticalZoomEnabledProperty, value); }
        }

        #endregion Props - IsVerticalZoomEnabled

        #region Props - HorizontalZoombarVisibility

        internal const string HorizontalZoombarVisibilityPropertyName = "HorizontalZoombarVisibility";

        public static readonly DependencyProperty HorizontalZoombarVisibilityProperty =
            DependencyProperty.Register(HorizontalZoombarVisibilityPropertyName, typeof(System.Windows.Visibility),
            typeof(XamDataChart),
            new PropertyMetadata(Visibility.Collapsed,
            (sender, e) =>
            {
                ((XamDataChart)sender).RaisePropertyChanged(HorizontalZoombarVisibilityPropertyName,
                    e.OldValue, e.NewValue);
            }));

        [SuppressWidgetMember()]
        public System.Windows.Visibility HorizontalZoombarVisibility
        {
            get { return (System.Windows.Visibility)GetValue(HorizontalZoombarVisibilityProperty); }
            set { this.SetValue(HorizontalZoombarVisibilityProperty, value); }
        }

        #endregion Props - HorizontalZoombarVisibility
        #region Props - VerticalZoombarVisibility

        internal const string VerticalZoombarVisibilityPropertyName = "VerticalZoombarVisibility";

        public static readonly DependencyProperty VerticalZoombarVisibilityProperty =
            DependencyProperty.Register(VerticalZoombarVisibilityPropertyName, typeof(System.Windows.Visibility),
            typeof(XamDataChart),
            new PropertyMetadata(Visibility.Collapsed,
            (sender, e) =>
            {
                ((XamDataChart)sender).RaisePropertyChanged(VerticalZoombarVisibilityPropertyName,
                    e.OldValue, e.NewValue);
            }));

        [SuppressWidgetMember()]
        public System.Windows.Visibility VerticalZoombarVisibility
        {
            get { return (System.Windows.Visibility)GetValue(VerticalZoombarVisibilityProperty); }
            set { this.SetValue(VerticalZoombarVisibilityProperty, value); }
        }

		#endregion Props - VerticalZoombarVisibility
        #region Props - GridMode

		internal const string GridModePropertyName = "GridMode";

		// Defaults to BehindSeries, which places the grid below the series through GridZIndex and
		// SeriesZIndex.
		public static readonly DependencyProperty GridModeProperty =
			DependencyProperty.Register(GridModePropertyName, typeof(GridMode),
 			typeof(XamDataChart),
			new PropertyMetadata(GridMode.BehindSeries,
			(sender, e) =>
			{
				((XamDataChart)sender).RaisePropertyChanged(GridModePropertyName,
					e.OldValue, e.NewValue);
			}));

		[WidgetDefaultString("behindSeries")]
		public GridMode GridMode
		{
			get { return (GridMode)GetValue(GridModeProperty); }
			set { this.SetValue(GridModeProperty, value); }
		}

		#endregion Props - GridMode
		#region Props - AlignsGridLinesToPixels

		internal const bool AlignsGridLinesToPixelsPropertyDefault = false;

		internal const string AlignsGridLinesToPixelsPropertyName = "AlignsGridLinesToPixels";

		public static readonly DependencyProperty AlignsGridLinesToPixelsProperty = 
			DependencyProperty.Register(AlignsGridLinesToPixelsPropertyName,
			typeof(bool), typeof(XamDataChart), new PropertyMetadata(AlignsGridLinesToPixelsPropertyDefault,
			(sender, e) =>
			{
				((XamDataChart)sender).RaisePropertyChanged(AlignsGridLinesToPixelsPropertyName,
					e.OldValue, e.NewValue);
			}));

		[WidgetDefaultBoolean(false)]
		public bool AlignsGridLinesToPixels
		{
			get { return (bool)this.GetValue(AlignsGridLinesToPixelsProperty); }
			set { this.SetValue(AlignsGridLinesToPixelsProperty, value); }
		}

		#endregion Props - AlignsGridLinesToPixels
        #region Props - ShouldClipGridlines

        internal const string ShouldClipGridlinesPropertyName = "ShouldClipGridlines";

        // Defaults to true. Toggling it makes every axis rebuild labels and re-render.
        internal static readonly DependencyProperty ShouldClipGridlinesProperty =
            DependencyProperty.Register(ShouldClipGridlinesPropertyName, typeof(bool),
            typeof(XamDataChart), new PropertyMetadata(true,
            (sender, e) =>
            {
                ((XamDataChart)sender).RaisePropertyChanged(ShouldClipGridlinesPropertyName,
                    e.OldValue, e.NewValue);
            }));

        internal bool ShouldClipGridlines
        {
            get { return (bool)this.GetValue(ShouldClipGridlinesProperty); }
            set { this.SetValue(ShouldClipGridlinesProperty, value); }
        }
        #endregion //ShouldClipGridlines

        #region Props - ShouldClipInitialCloseGridlines

        internal const string ShouldClipInitialCloseGridlinesPropertyName = "ShouldClipInitialCloseGridlines";

        internal static readonly DependencyProperty ShouldClipInitialCloseGridlinesProperty =
            DependencyProperty.Register(ShouldClipInitialCloseGridlinesPropertyName, typeof(bool),
            typeof(XamDataChart), new PropertyMetadata(true,
            (sender, e) =>
            {
                ((XamDataChart)sender).RaisePropertyChanged(ShouldClipInitialCloseGridlinesPropertyName,
                    e.OldValue, e.NewValue);
            }));

        internal bool ShouldClipInitialCloseGridlines
        {
            get { return (bool)this.GetValue(ShouldClipInitialCloseGridlinesProperty); }
            set { this.SetValue(ShouldClipInitialCloseGridlinesProperty, value); }
        }
        #endregion //ShouldClipInitialCloseGridlines

        #region Props - InitialCloseGridlinesThreshold

        internal const string InitialCloseGridlinesThresholdPropertyName = "InitialCloseGridlinesThreshold";

        internal static readonly DependencyProperty InitialCloseGridlinesThresholdProperty =
            DependencyProperty.Register(InitialCloseGridlinesThresholdPropertyName, typeof(double),
            typeof(XamDataChart), new PropertyMetadata(double.NaN,
            (sender, e) =>
            {
                ((XamDataChart)sender).RaisePropertyChanged(InitialCloseGridlinesThresholdPropertyName,
                    e.OldValue, e.NewValue);
            }));

        internal double InitialCloseGridlinesThreshold
        {
            get { return (double)this.GetValue(InitialCloseGridlinesThresholdProperty); }
            set { this.SetValue(InitialCloseGridlinesThresholdProperty, value); }
        }
        #endregion //InitialCloseGridlinesThreshold

        #region Props - DefaultAxisStroke
        internal const string DefaultAxisStrokePropertyName = "DefaultAxisStroke";

        /// <summary>
        /// Identifies the <see cref="DefaultAxisStroke"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty DefaultAxisStrokeProperty =
            DependencyProperty.Register(DefaultAxisStrokePropertyName, typeof(Brush), typeof(XamDataChart),
            new PropertyMetadata(null, new PropertyChangedCallback(
                (sender, e) =>
                {
                    // Raise the property changed event.
                    ((XamDataChart)sender).RaisePropertyChanged(DefaultAxisStrokePropertyName, e.OldValue, e.NewValue);
                })));

        /// <summary>
        /// Gets or sets the stroke of the chart axis.
        /// </summary>
        /// <value>The axis stroke. (Default: null)</value>
        public Brush DefaultAxisStroke
        {
            get
            {
                return (Brush)this.GetValue(DefaultAxisStrokeProperty);
            }
            set
            {
                this.SetValue(DefaultAxisStrokeProperty, value);
            }
        }
        #endregion Props - DefaultAxisStroke
        #region Props - DefaultAxisMajorStroke
        internal const string DefaultAxisMajorStrokePropertyName = "DefaultAxisMajorStroke";

        /// <summary>
        /// Identifies the <see cref="DefaultAxisMajorStroke"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty DefaultAxisMajorStrokeProperty =
            DependencyProperty.Register(DefaultAxisMajorStrokePropertyName, typeof(Brush), typeof(XamDataChart),
            new PropertyMetadata(null, new PropertyChangedCallback(
                (sender, e) =>
                {
                    // Raise the property changed event.
                    ((XamDataChart)sender).RaisePropertyChanged(DefaultAxisMajorStrokePropertyName, e.OldValue, e.NewValue);
                })));

        /// <summary>
        /// Gets or sets the major stroke of the axis.
        /// </summary>
        /// <value>The axis major stroke. (Default: null)</value>
        public Brush DefaultAxisMajorStroke
        {
            get
            {
                return (Brush)this.GetValue(DefaultAxisMajorStrokeProperty);
            }
            set
            {
                this.SetValue(DefaultAxisMajorStrokeProperty, value);
            }
        }
        #endregion Props - DefaultAxisMajorStroke
        #region Props - DefaultAxisMinorStroke
        internal const string DefaultAxisMinorStrokePropertyName = "DefaultAxisMinorStroke";

        /// <summary>
        /// Identifies the <see cref="DefaultAxisMinorStroke"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty DefaultAxisMinorStrokeProperty =
            DependencyProperty.Register(DefaultAxisMinorStrokePropertyName, typeof(Brush), typeof(XamDataChart),
            new PropertyMetadata(null, new PropertyChangedCallback(
                (sender, e) =>
                {
                    // Raise the property changed event.
                    ((XamDataChart)sender).RaisePropertyChanged(DefaultAxisMinorStrokePropertyName, e.OldValue, e.NewValue);
                })));

        /// <summary>
        /// Gets or sets the minor stroke of the axis.
        /// </summary>
        /// <value>The axis minor stroke. (Default: null)</value>
        public Brush DefaultAxisMinorStroke
        {
            get
            {
                return (Brush)this.GetValue(DefaultAxisMinorStrokeProperty);
            }
            set
            {
                this.SetValue(DefaultAxisMinorStrokeProperty, value);
            }
        }
        #endregion Props - DefaultAxisMinorStroke
        #region Props - DefaultPlotAreaBorderBrush
        internal const string DefaultPlotAreaBorderBrushPropertyName = "DefaultPlotAreaBorderBrush";

        // Used for the plot area border only when PlotAreaBorderBrush is null and at least one
        // series is a scatter series.
        public static readonly DependencyProperty DefaultPlotAreaBorderBrushProperty =
            DependencyProperty.Register(DefaultPlotAreaBorderBrushPropertyName, typeof(Brush), typeof(XamDataChart),
            new PropertyMetadata(null, new PropertyChangedCallback(
                (sender, e) =>
                {
                    ((XamDataChart)sender).RaisePropertyChanged(DefaultPlotAreaBorderBrushPropertyName, e.OldValue, e.NewValue);
                })));

        public Brush DefaultPlotAreaBorderBrush
        {
            get
            {
                return (Brush)this.GetValue(DefaultPlotAreaBorderBrushProperty);
            }
            set
            {
                this.SetValue(DefaultPlotAreaBorderBrushProperty, value);
            }
        }
        #endregion

        // The FontInfo is created once and reused. Each call copies the control's current font
        // settings into it, so a caller holding an earlier result sees the new values too.
        private FontInfo _fontInfo;
		protected internal override FontInfo GetFontInfo()
		{
			if (this._fontInfo == null)
			{
				this._fontInfo = new FontInfo();
			}

			this._fontInfo.FontFamily = this.FontFamily;
			this._fontInfo.FontSize = this.FontSize;
			this._fontInfo.FontStyle = this.FontStyle;
			this._fontInfo.FontStretch = this.FontStretch;
			this._fontInfo.FontWeight = this.FontWeight;
            return this._fontInfo;
		}

		// An explicit PlotAreaBorderBrush always wins. Without one, DefaultPlotAreaBorderBrush is
		// used only if some series IsScatter; otherwise the actual brush is null.
		protected internal override void UpdateActualPlotAreaBorderBrush()
		{
			Brush plotAreaBorderBrush = this.PlotAreaBorderBrush;

			if (plotAreaBorderBrush == null)
			{
				if (this.Series.Any(series => series.IsScatter))
				{
					plotAreaBorderBrush = this.DefaultPlotAreaBorderBrush;
				}
			}

			this.ActualPlotAreaBorderBrush = plotAreaBorderBrush;
		}

		// Square layout is forced by IsSquare, or by any radial or polar series, or by any angular
		// or radial axis.
		internal override bool EffectiveIsSquare()
		{
			if (this.IsSquare)
			{
				return true;
			}

			return this.HasPolarOrRadial();
		}

		// Series are checked before axes, and the first match returns true.
		private bool HasPolarOrRadial()
		{
			for (int i = 0; i < this.Series.Count; i++)
			{
				if (this.Series[i].IsRadial || this.Series[i].IsPolar)
				{
					return true;
				}
			}

			for (int i = 0; i < this.Axes.Count; i++)
			{
				if (this.Axes[i].IsAngular || this.Axes[i].IsRadial)
				{
					return true;
				}
			}

			return false;
		}

		#region Props - ActualPlotAreaMarginLeft

		internal static string ActualPlotAreaMarginLeftPropertyName;

		private double _actualPlotAreaMarginLeft;

		// A changed value sets _plotAreaMarginMutated and raises a notification; an equal value
		// does neither. NaN never equals itself in C#, so assigning NaN always counts as a change.
		public double ActualPlotAreaMarginLeft
		{
			get { return this._actualPlotAreaMarginLeft; }
			private set
			{
				var oldValue = this._actualPlotAreaMarginLeft;
				this._actualPlotAreaMarginLeft = value;

				if (this._actualPlotAreaMarginLeft != oldValue)
				{
					this._plotAreaMarginMutated = true;
					RaisePropertyChanged(ActualPlotAreaMarginLeftPropertyName,
					   oldValue, this._actualPlotAreaMarginLeft);
				}
			}
		}

		#endregion Props - ActualPlotAreaMarginLeft
		#region Props - ActualPlotAreaMarginTop

		internal static string ActualPlotAreaMarginTopPropertyName;

		private double _actualPlotAreaMarginTop;

		public double ActualPlotAreaMarginTop
		{
			get { return this._actualPlotAreaMarginTop; }
			private set
			{
				var oldValue = this._actualPlotAreaMarginTop;
				this._actualPlotAreaMarginTop = value;

				if (this._actualPlotAreaMarginTop != oldValue)
				{
					this._plotAreaMarginMutated = true;
					RaisePropertyChanged(ActualPlotAreaMarginTopPropertyName,
					   oldValue, this._actualPlotAreaMarginTop);
				}
			}
		}

		#endregion Props - ActualPlotAreaMarginTop
		#region Props - ActualPlotAreaMarginRight

		internal static string ActualPlotAreaMarginRightPropertyName;

		private double _actualPlotAreaMarginRight;

		public double ActualPlotAreaMarginRight
		{
			get { return this._actualPlotAreaMarginRight; }
			private set
			{
				var oldValue = this._actualPlotAreaMarginRight;
				this._actualPlotAreaMarginRight = value;

				if (this._actualPlotAreaMarginRight != oldValue)
				{
					this._plotAreaMarginMutated = true;
					RaisePropertyChanged(ActualPlotAreaMarginRightPropertyName,
					   oldValue, this._actualPlotAreaMarginRight);
				}
			}
		}

		#endregion Props - ActualPlotAreaMarginRight
		#region Props - ActualPlotAreaMarginBottom

		internal static string ActualPlotAreaMarginBottomPropertyName;

		private double _actualPlotAreaMarginBottom;

		public double ActualPlotAreaMarginBottom
		{
			get { return this._actualPlotAreaMarginBottom; }
			private set
			{
				var oldValue = this._actualPlotAreaMarginBottom;
				this._actualPlotAreaMarginBottom = value;

				if (this._actualPlotAreaMarginBottom != oldValue)
				{
					this._plotAreaMarginMutated = true;
					RaisePropertyChanged(ActualPlotAreaMarginBottomPropertyName,
					   oldValue, this._actualPlotAreaMarginBottom);
				}
			}
		}

		#endregion Props - ActualPlotAreaMarginBottom

        #region Props - ComputedPlotAreaMarginMode

        internal const string ComputedPlotAreaMarginModePropertyName = "ComputedPlotAreaMarginMode";

        // Defaults to Auto, which gives zero auto margins. Only Series lets series-requested
        // margins fill the NaN sides of PlotAreaMargin.
        public static readonly DependencyProperty ComputedPlotAreaMarginModeProperty =
            DependencyProperty.Register(ComputedPlotAreaMarginModePropertyName, typeof(ComputedPlotAreaMarginMode),
            typeof(XamDataChart),
            new PropertyMetadata(ComputedPlotAreaMarginMode.Auto,
            (sender, e) =>
            {
                ((XamDataChart)sender).RaisePropertyChanged(ComputedPlotAreaMarginModePropertyName,
                    e.OldValue, e.NewValue);
            }));

        [WidgetDefaultString("auto")]
        public ComputedPlotAreaMarginMode ComputedPlotAreaMarginMode
        {
            get { return (ComputedPlotAreaMarginMode)this.GetValue(ComputedPlotAreaMarginModeProperty); }
            set { this.SetValue(ComputedPlotAreaMarginModeProperty, value); }
        }

        #endregion Props - ComputedPlotAreaMarginMode

        #region Props - SeriesPlotAreaMarginHorizontalMode

        internal const string SeriesPlotAreaMarginHorizontalModePropertyName = "SeriesPlotAreaMarginHorizontalMode";

        public static readonly DependencyProperty SeriesPlotAreaMarginHorizontalModeProperty =
            DependencyProperty.Register(SeriesPlotAreaMarginHorizontalModePropertyName, typeof(SeriesPlotAreaMarginHorizontalMode),
            typeof(XamDataChart),
            new PropertyMetadata(SeriesPlotAreaMarginHorizontalMode.Auto,
            (sender, e) =>
            {
                ((XamDataChart)sender).RaisePropertyChanged(SeriesPlotAreaMarginHorizontalModePropertyName,
                    e.OldValue, e.NewValue);
            }));

        [WidgetDefaultString("auto")]
        public SeriesPlotAreaMarginHorizontalMode SeriesPlotAreaMarginHorizontalMode
        {
            get { return (SeriesPlotAreaMarginHorizontalMode)this.GetValue(SeriesPlotAreaMarginHorizontalModeProperty); }
            set { this.SetValue(SeriesPlotAreaMarginHorizontalModeProperty, value); }
        }

        #endregion Props - SeriesPlotAreaMarginHorizontalMode

        #region Props - SeriesPlotAreaMarginVerticalMode

        internal const string SeriesPlotAreaMarginVerticalModePropertyName = "SeriesPlotAreaMarginVerticalMode";

        public static readonly DependencyProperty SeriesPlotAreaMarginVerticalModeProperty =
            DependencyProperty.Register(SeriesPlotAreaMarginVerticalModePropertyName, typeof(SeriesPlotAreaMarginVerticalMode),
            typeof(XamDataChart),
            new PropertyMetadata(SeriesPlotAreaMarginVerticalMode.Auto,
            (sender, e) =>
            {
                ((XamDataChart)sender).RaisePropertyChanged(SeriesPlotAreaMarginVerticalModePropertyName,
                    e.OldValue, e.NewValue);
            }));

        [WidgetDefaultString("auto")]
        public SeriesPlotAreaMarginVerticalMode SeriesPlotAreaMarginVerticalMode
        {
            get { return (SeriesPlotAreaMarginVerticalMode)this.GetValue(SeriesPlotAreaMarginVerticalModeProperty); }
            set { this.SetValue(SeriesPlotAreaMarginVerticalModeProperty, value); }
        }

        #endregion Props - SeriesPlotAreaMarginVerticalMode

        #region Props - PlotAreaMargin

        internal const string PlotAreaMarginPropertyName = "PlotAreaMargin";

		// Set by any ActualPlotAreaMargin setter that changes its value. OnPlotAreaMarginsChanged
		// clears it before assigning and reads it afterwards to decide whether to re-render.
		private bool _plotAreaMarginMutated;

		// Defaults to NaN on all four sides, so every side is resolved from the auto margin until
		// set.
		public static readonly DependencyProperty PlotAreaMarginProperty =
			DependencyProperty.Register(PlotAreaMarginPropertyName, typeof(Thickness),
			typeof(XamDataChart), 
			new PropertyMetadata(new Thickness(double.NaN, double.NaN, double.NaN, double.NaN),
			(sender, e) =>
			{
				((XamDataChart)sender).RaisePropertyChanged(PlotAreaMarginPropertyName,
					e.OldValue, e.NewValue);
			}));

		public Thickness PlotAreaMargin
		{
			get { return (Thickness)this.GetValue(PlotAreaMarginProperty); }
			set { this.SetValue(PlotAreaMarginProperty, value); }
		}

		protected double PlotAreaMarginLeft
		{
			get { return this.PlotAreaMargin.Left; }
		}

        protected double PlotAreaMarginTop
		{
			get { return this.PlotAreaMargin.Top; }
        }

		protected double PlotAreaMarginRight
		{
			get { return this.PlotAreaMargin.Right; }
        }

		protected double PlotAreaMarginBottom
		{
			get { return this.PlotAreaMargin.Bottom; }
        }

		#endregion Props - PlotAreaMargin

        // Insets the viewport by the actual margins and, in square mode, centres a square of the
        // shorter side. Example: viewport 0,0 500x300 with 20 on every side gives 20,20 460x260.
        // Square mode takes 260x260 with overshoot (460-260)/2 = 100, giving 120,20 260x260. The
        // base result is returned, unsquared, when all margins are zero or when left+right or
        // top+bottom reach the viewport's width or height.
        protected override Rect ComputeEffectiveViewport(Rect viewportRect)
		{
			var baseViewport = base.ComputeEffectiveViewport(viewportRect);

			// If no viewport rect is available, no need to go further.
			if (viewportRect.IsEmpty)
			{
				return Rect.Empty;
			}

			// If we have no margins, no need to go further.
			if (this.ActualPlotAreaMarginLeft == 0.0 && this.ActualPlotAreaMarginTop == 0.0
				 && this.ActualPlotAreaMarginRight == 0.0 && this.ActualPlotAreaMarginBottom == 0.0)
			{
				return baseViewport;
			}

			// If margins are wrongly set (bigger than the respective dimension of the viewport),
			// no need to go further.
			if (this.ActualPlotAreaMarginLeft + this.ActualPlotAreaMarginRight >= viewportRect.Width ||
				this.ActualPlotAreaMarginTop + this.ActualPlotAreaMarginBottom >= viewportRect.Height)
			{
				return baseViewport;
			}

			// Compute the effective viewport using the margins.
			var margins = new Rect(
				viewportRect.Left + this.ActualPlotAreaMarginLeft,
				viewportRect.Top + this.ActualPlotAreaMarginTop,
				viewportRect.Width - this.ActualPlotAreaMarginLeft - this.ActualPlotAreaMarginRight,
				viewportRect.Height - this.ActualPlotAreaMarginTop - this.ActualPlotAreaMarginBottom);


			// If square mode is enabled, check which dimension is smaller and resize the other.
			if (EffectiveIsSquare())
			{
				Rect effectiveViewport;
				if (margins.Width > margins.Height)
				{
					// Width overshoots the display height.
					int overshootX = (int)(margins.Width - margins.Height) / 2;
					effectiveViewport = new Rect(
						margins.Left + overshootX, margins.Top,
						margins.Height, margins.Height);
				}
				else
				{
					// Height overshoots the display width.
					int overshootY = (int)(margins.Height - margins.Width) / 2;
					effectiveViewport = new Rect(
						margins.Left, margins.Top + overshootY,
						margins.Width, margins.Width);
				}

				return effectiveViewport;
			}

			return margins;
		}
		
		// Returns EffectiveViewport only when it lies inside ViewportRect. If either is empty, if
		// the effective viewport contains the viewport (equal rects included), or if neither
		// contains the other, ViewportRect is returned.
		internal override System.Windows.Rect GetSafeViewportForInitialZoom()
		{
			var viewportRect = this.ViewportRect;
			var windowRect = this.WindowRect;
			var effectiveViewport = this.EffectiveViewport;

			if (effectiveViewport.IsEmpty || viewportRect.IsEmpty)
			{
				return viewportRect;
			}

			if (effectiveViewport.Contains(viewportRect))
			{
				return viewportRect;
			}

			if (viewportRect.Contains(effectiveViewport))
			{
				return effectiveViewport;
			}

			return viewportRect;
		}
		
		/// <summary>
		/// Exports a structure with descriptions for all chart definition elements that supply visual data.
		/// </summary>
		/// <returns>A structure that describes all the visual elements that supply interesting data.</returns>
		[TSSuppressWidgetMember]
		[SwiftSuppressWidgetMember]
		[DartSuppressWidgetMember]
		[JAVASuppressWidgetMember]
		public VisualData.ChartVisualData ExportVisualData()
		{
			// Delegates to the lazily created visual data manager and casts its result.
			return (VisualData.ChartVisualData)DataChartVisualDataManager.ExportVisualData(this);
		}

		#region Props - Axes

		// Axes has no setter, so callers change the collection's contents instead of replacing it.
		// That keeps the handlers subscribed in the constructor attached.
		private AxisCollection _axes = new AxisCollection();
		
		/// <summary>
		/// Gets the axes collection.
		/// </summary>
		[WidgetDependencyProperty(false)]
		[LogicalChildren()]
		[WFSuppressWidgetMember()]
		[TSSuppressWidgetMember()]
		[JsonAPITreatAsCollection()]
		[DontObfuscate()]
		public AxisCollection Axes
		{
			get { return this._axes; }
		}

		#endregion Props - Axes

		// During tiled zoom each axis gets a fixed ExtentOverride: its label panel's current
		// Extent, or 50 when that is NaN.
		protected internal override void PrepareAxesForTiledZoom()
		{
			base.PrepareAxesForTiledZoom();

			for (int i = 0; i < this.Axes.Count; i++)
			{
				var axis = this.Axes[i];
				double extentOverride = 50d;

				if (!double.IsNaN(axis.LabelPanel.Extent))
				{
					extentOverride = axis.LabelPanel.Extent;
				}
				
				axis.ExtentOverride = extentOverride;
			}
		}

		// Undoes PrepareAxesForTiledZoom: NaN clears the override, and labels are rebuilt before
		// each axis re-renders.
		protected internal override void ReleaseAxesFromTiledZoom()
		{
			base.ReleaseAxesFromTiledZoom();

			for (int i = 0; i < this.Axes.Count; i++)
			{
				var axis = this.Axes[i];
				axis.ExtentOverride = double.NaN;
				axis.MustInvalidateLabels = true;
				axis.RenderAxis(false);
			}
		}

		// Axes are re-rendered with fresh labels before the base class refreshes the rest. This is
		// the reverse of the base-first order in the two methods above.
		protected internal override void RefreshAllContentAfterTiledZoom()
		{
			for (int i = 0; i < this._axes.Count; i++)
			{
				this._axes[i].MustInvalidateLabels = true;
				this._axes[i].RenderAxis(false);
			}

			base.RefreshAllContentAfterTiledZoom();
		}
				
		#region Props - PlotAreaBackgroundContent

        internal const string PlotAreaBackgroundContentPropertyName = "PlotAreaBackgroundContent";

        public static readonly DependencyProperty PlotAreaBackgroundContentProperty =
            DependencyProperty.Register(PlotAreaBackgroundContentPropertyName, typeof(FrameworkElement),
            typeof(XamDataChart), new PropertyMetadata(null,
            (sender, e) =>
            {
                ((XamDataChart)sender).RaisePropertyChanged(PlotAreaBackgroundContentPropertyName, e.OldValue, e.NewValue);
            }));

        [SuppressWidgetMember()]
        public FrameworkElement PlotAreaBackgroundContent
        {
            get { return (FrameworkElement)this.GetValue(PlotAreaBackgroundContentProperty); }
            set { this.SetValue(PlotAreaBackgroundContentProperty, value); }
		}

        #endregion Props - PlotAreaBackgroundContent

		// The view is always a XamDataChartView, and OnViewCreated keeps a typed reference to it
		// in ChartView.
		protected override SeriesViewerView CreateView()
		{
			return new XamDataChartView(this);
		}

		protected override void OnViewCreated(SeriesViewerView view)
		{
			base.OnViewCreated(view);
			this.ChartView = (XamDataChartView)view;
		}

		[TSSuppressSynthesizedInitializer]
		internal XamDataChartView ChartView { get; set; }

		// The grid sits above the series (2 against 1) only in BeforeSeries mode. Every other
		// mode, None included, puts it below.
		[WFSuppressWidgetMember]
		[JAVASuppressWidgetMember]
		[TSSuppressWidgetMember]
		[XamSuppressWidgetMember]
		public int GridZIndex
		{
			get
			{
				return this.GridMode != GridMode.BeforeSeries ? 1 : 2;
			}
		}

		// Always the opposite of GridZIndex, so grid and series never share a z-index.
		[WFSuppressWidgetMember]
		[JAVASuppressWidgetMember]
		[TSSuppressWidgetMember]
		[XamSuppressWidgetMember]
		public int SeriesZIndex
		{
			get
			{
				return this.GridMode != GridMode.BeforeSeries ? 2 : 1;
			}
		}
    }

}
