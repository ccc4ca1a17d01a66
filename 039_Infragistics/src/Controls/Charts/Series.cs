using Infragistics.Portable;
using Infragistics.Portable.Charts.VisualData;
using Infragistics.Portable.Components;
using Infragistics.Portable.Runtime;
using System;
using System.Collections.Generic;
using System.ComponentModel;

namespace Infragistics.Controls.Charts
{
	/// <summary>
	/// An abstraction for an object that can be associated with a legend item.
	/// </summary>
	internal abstract partial class Series : global::Infragistics.Portable.Components.UI.Control, IWidgetInternalObject, INotifyPropertyChanged, IProvidesViewport, ILegendSeries, ILegendSeriesInternal, ILegendOwner, ILegendTemplateProvider, IDataLegendSeries
	{
		#region Legend

		

		/// <summary>
		/// This method asserts items calls onto the actual legend item placeholder.
		/// </summary>
		private void AssertLegendItems(global::Infragistics.Portable.Components.UI.Control oldItem, global::Infragistics.Portable.Components.UI.Control newItem)
		{
			// Without a resolved legend nothing is added or removed, so a badge item assigned
			// before a legend exists is not placed until this runs again.
			if (this.ActualLegend != null)
			{
				if (this.CurrentLegendBadge != null)
				{
					// When a replacement item follows, the current badge skips its detach cleanup,
					// so removing the old item does not tear down state the new one still needs.
					this.CurrentLegendBadge.SkipDetachCleanup = newItem != null;
				}

				if (oldItem != null && this.ActualLegend.ContainsChild(oldItem))
				{
					this.ActualLegend.RemoveChild(oldItem);
				}

				// A collapsed legend item is never added. The old item is removed regardless, so
				// collapsing takes the series out of the legend.
				if (this.SeriesViewer != null && newItem != null && this.LegendItemVisibility != global::Infragistics.Portable.Components.UI.Visibility.Collapsed)
				{
					// AddChildInOrder is passed this series so the legend can place the item in
					// series order, not in the order items arrive.
					this.ActualLegend.AddChildInOrder(newItem, this);
				}
			}
		}

		#endregion

		internal virtual void ReleaseItemsSource(IFastItemsSourceProvider provider)
		{
			this.FastItemsSource = provider.ReleaseFastItemsSource(this.ItemsSource);
		}

		internal virtual void RegisterItemsSource(IFastItemsSourceProvider provider)
		{
			this.FastItemsSource = provider.GetFastItemsSource(this.ItemsSource);
		}

		#region Legend

		/// <summary>
		/// Gets the Legend to use for this series.
		/// </summary>
		/// <returns></returns>
		protected virtual LegendBase FindActualLegend()
		{
			// A legend set on the series overrides the viewer's legend. With neither one there is
			// no legend.
			if (this.Legend != null)
			{
				return this.Legend;
			}
			else if (this.SeriesViewer != null && this.SeriesViewer.Legend != null)
			{
				return this.SeriesViewer.Legend;
			}
			return null;
		}

		#endregion

		#region Transitions

		

		/// <summary>
		/// Determines whether the in transition Composition Animation needs to play.
		/// </summary>
		/// <returns></returns>
		protected virtual bool ShouldTransitionIn()
		{
			return false;
		}

		/// <summary>
		/// Determines whether the out transition effect needs to play
		/// </summary>
		/// <returns></returns>
		protected virtual bool ShouldTransitionOut()
		{
			return false;
		}

		internal virtual bool ShouldAnimate(bool animate)
		{
			// An explicit animate request counts only when a nonzero duration is set. Otherwise it
			// falls through to the transition checks below.
			if (animate && GetTotalMilliseconds() > 0)
			{
				return true;
			}

			// A running animation always keeps animating, whatever the transition settings.
			// Transition in or out only starts animation when none is active.
			if (!AnimationActive())
			{
				if (this.TransitionInViableResolved && ShouldTransitionIn() && GetTotalTransitionInMilliseconds() > 0)
				{
					return true;
				}
				if (this.TransitionOutViableResolved && ShouldTransitionOut() && GetTotalTransitionOutMilliseconds() > 0)
				{
					return true;
				}

				return false;
			}

			return true;
		}

		#endregion

		#region RegisterForAxis/DeregisterForAxis

		/// <summary>
		/// Deregisters the current series from the axis.
		/// </summary>
		/// <remarks>
		/// This method only has an affect if the axis is not null.
		/// </remarks> 
		/// <param name="axis"></param>
		protected void DeregisterForAxis(Axis axis)
		{
			if (axis != null)
			{
				axis.DeregisterSeries(this);
			}
		}

		/// <summary>
		/// Registers the current series with the axis so it can associate with the series.
		/// </summary>
		/// <remarks>
		/// This method only has an affect if the axis is not null.
		/// </remarks> 
		/// <param name="axis"></param>
		protected void RegisterForAxis(Axis axis)
		{
			if (axis != null)
			{
				axis.RegisterSeries(this);
			}
		}

		internal SeriesComponentsFromView GetSeriesComponentsFromView()
		{
			return View.GetSeriesComponentsFromView();
		}

		internal void UpdateMarkerCanvas(Infragistics.Portable.Components.UI.Controls.Canvas canvas)
		{
			View.SetMarkerCanvas(canvas);
		}

		#endregion

		internal void ShowTooltip( Point pt, Action<object> add )
		{
			this.SeriesInteractionManager.ShowToolTip(this, pt, add);
		}

		#region Interactions

		internal protected virtual bool UseOverlayScheduler
		{
			get
			{
				return false;
			}
		}

		#endregion

		#region IProvidesViewportAndContext

		/// <summary>
		/// Provides the rendering contexts for this series.
		/// </summary>
		[WFSuppressWidgetMember][JAVASuppressWidgetMember][XamSuppressWidgetMember][UwpSuppressWidgetMember][TSSuppressWidgetMember][SwiftSuppressWidgetMember][DartSuppressWidgetMember]
		public void ProvideContext(Infragistics.RenderingContext context, Infragistics.RenderingContext hitContext)
		{
			this.View.OnContextProvided(context, hitContext);
		}

		/// <summary>
		/// Provides the viewport for this series.
		/// </summary>
		[WFSuppressWidgetMember][JAVASuppressWidgetMember][XamSuppressWidgetMember][UwpSuppressWidgetMember][TSSuppressWidgetMember][SwiftSuppressWidgetMember][DartSuppressWidgetMember]
		public void ProvideViewport(Rect newViewport)
		{
			this.OnViewportChanged(this.Viewport, newViewport);
		}

		#endregion

		#region StyleUpdated

		/// <summary>
		/// Indicates when the style parameters for the series have been updated.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		[JAVASuppressWidgetMember]
		[XamSuppressWidgetMember]
		[UwpSuppressWidgetMember]
		public virtual void StyleUpdated()
		{
			this.RenderSeries(false);
		}
		#endregion

		#region TooltipTemplate

		/// <summary>
		/// Gets or sets a DataTemplate to be used when providing a tooltip for a bubble on this Series.
		/// </summary>
		[WidgetDefaultString("null")]
		[WFSuppressWidgetMember][XamSuppressWidgetMember][UwpSuppressWidgetMember][JAVASuppressWidgetMember][TSSuppressWidgetMember][SwiftSuppressWidgetMember][DartSuppressWidgetMember]
		public object TooltipTemplate { get; set; }
		#endregion

		#region FlattenEventArgs

		/// <summary>
		/// Gets or sets the function to use to flatten event arguments.
		/// </summary>
		[SuppressWidgetMember]
		public Func<object, object> FlattenEventArgs { get; set; }

		#endregion

		#region TestHit

		/// <summary>
		/// Determines whether the specified position is hit by this series.
		/// </summary>
		/// <param name="position">The position.</param>
		/// <param name="isFinger">If set to <c>true</c> [is finger].</param>
		/// <returns></returns>
		[SuppressWidgetMemberAttribute]
		public virtual bool TestHit(Point position, bool isFinger)
		{
			return false;
		}
		#endregion

		#region CoercionMethods

		[DontObfuscate]
		private object _coercionMethods;

		/// <summary>
		/// Gets or sets a collection of coercion methods. Coercion methods are pre-defined methods needed to customize and optimize certain tasks. For instance, custom date binding (strongly typed DateTimeOffset or a string) requires a coercion method to convert underlying data structure into DataTime.
		/// </summary>
		[DontObfuscate]
		[WidgetDefaultString("null")]
		[JAVASuppressWidgetMember][WFSuppressWidgetMember][XamSuppressWidgetMember][UwpSuppressWidgetMember]
		public virtual object CoercionMethods
		{
			get
			{
				return _coercionMethods;
			}
			set
			{
				_coercionMethods = value;
			}
		}
		#endregion

		#region ExpectFunctions
		[DontObfuscate]
		[WidgetDefaultBoolean(false)]
		[WFWidgetCategory("Behavior")][XamSuppressWidgetMember][UwpSuppressWidgetMember][JAVASuppressWidgetMember]
		public virtual bool ExpectFunctions
		{
			get
			{
				return _expectFunctions;
			}
			set
			{
				bool old = _expectFunctions;
				_expectFunctions = value;
				if (old != _expectFunctions)
				{
					this.RaisePropertyChanged(ExpectFunctionsPropertyName, old, _expectFunctions);
				}
			}
		}
		#endregion

		#region GetHitDataContext

		/// <summary>
		/// Hit tests a position to obtain associated data context.
		/// </summary>
		/// <param name="position"></param>
		/// <param name="isFinger"></param>
		/// <returns></returns>
		[SuppressWidgetMember]
		public virtual DataContext GetHitDataContext(Point position, bool isFinger)
		{
			return null;
		}

		#endregion

		#region HitTestMode

		/// <summary>
		/// Returns or sets the SeriesHitTestMode.
		/// </summary>
		[WidgetDefaultString("auto")]
		[WFWidgetCategory("Behavior")]
		public SeriesHitTestMode HitTestMode
		{
			get
			{
				return _hitTestMode;
			}
			set
			{
				SeriesHitTestMode old = _hitTestMode;
				_hitTestMode = value;
				if (old != _hitTestMode)
				{
					this.RaisePropertyChanged(HitTestModePropertyName, old, _hitTestMode);
				}
			}
		}

		/// <summary>
		/// Gets the hit test mode to use based on the HitTestMode and the platform.
		/// </summary>
		/// <returns></returns>
		protected virtual SeriesHitTestMode GetResolvedHitTestMode()
		{
			// Auto always resolves to color-encoded hit testing here. Subclasses can override this
			// to pick something else.
			if (this.HitTestMode != SeriesHitTestMode.Auto)
			{
				return this.HitTestMode;
			}
			return SeriesHitTestMode.ColorEncoded;
		}
		#endregion

		#region ActualHitTestMode

		/// <summary>Gets the platform-resolved hit test mode at the time of hit tests. This is not active while rendering.</summary>
		[WFWidgetDesignTimeHidden]
		public SeriesHitTestMode ActualHitTestMode
		{
			get
			{
				return _actualHitTestMode;
			}
			internal set
			{
				SeriesHitTestMode old = _actualHitTestMode;
				_actualHitTestMode = value;
				if (old != _actualHitTestMode)
				{
					this.RaisePropertyChanged(ActualHitTestModePropertyName, old, _actualHitTestMode);
				}
			}
		}
		#endregion

		protected virtual IFastItemColumn<double> RegisterDoubleColumn(string memberPath)
		{
			return this.FastItemsSource.RegisterColumn(memberPath);
		}

		[TSRequiredModule("igniteui-core/FastItemIntColumn", "FastItemIntColumn")]
		protected virtual IFastItemColumn<int> RegisterIntColumn(string memberPath)
		{
			return this.FastItemsSource.RegisterColumnInt(memberPath);
		}

		[TSRequiredModule("igniteui-core/FastItemObjectColumn", "FastItemObjectColumn")]
		protected virtual IFastItemColumn<object> RegisterObjectColumn(string memberPath)
		{
			return this.FastItemsSource.RegisterColumnObject(memberPath);
		}

		/// <summary>
		/// Accesses the current viewport.
		/// </summary>
		protected Rect Viewport
		{
			get
			{
				// Before a view exists, the viewport is Rect.Empty rather than throwing.
				if (this.View == null)
				{
					return global::Infragistics.Portable.Rect.Empty;
				}
				return this.View.Viewport;
			}
		}

		/// <summary>
		/// Gets whether this series supports negative colors via setting negative brushes.
		/// </summary>
		[WFWidgetDesignTimeHidden]
		public virtual bool IsNegativeColorSupported
		{
			get
			{
				return false;
			}
		}
		
		/// <summary>
		/// A hint for auto markers to initially prefer to be off without tracking the user's intent.
		/// </summary>
		[WFWidgetDesignTimeHidden]
		public virtual bool IsMarkerlessDisplayPreferred
		{
			get
			{
				return false;
			}
		}

		/// <summary>
		/// Sets whether the entire line collection was cropped for range.
		/// </summary>
		/// <param name="isSplinePartOfRange"></param>
		internal virtual void SetSplinePartOfRange(bool isSplinePartOfRange)
		{
		}

		/// <summary>
		/// Sets the negative brushes to use on the series if applicable.
		/// </summary>
		/// <param name="negativeBrush"></param>
		/// <param name="negativeOutline"></param>
		public virtual void SetNegativeColors(Infragistics.Portable.Graphics.Media.Brush negativeBrush, Infragistics.Portable.Graphics.Media.Brush negativeOutline)
		{
		}

		#region VisualData

		/// <summary>
		/// Copies visual data from a source SeriesVisualData object to a target SeriesVisualData object.
		/// </summary>
		/// <param name="target">The SeriesVisualData whose values will be overwritten.</param>
		/// <param name="source">The SeriesVisualData whose values will be used to overwrite the target SeriesVisualData object.</param>
		protected void CopyVisualData(object target, object source)
		{
			this.SeriesVisualDataManager.CopyVisualData(target, source);
		}

		/// <summary>
		/// Exports the visual data of the current series.
		/// </summary>
		/// <returns>The SeriesVisualData for this series.</returns>
		[JAVASuppressWidgetMember][TSSuppressWidgetMember][SwiftSuppressWidgetMember][DartSuppressWidgetMember]
		public virtual SeriesVisualData ExportVisualData()
		{
			// Order matters here. The manager creates the container first, then series-specific
			// data, view shapes and layer data are added to that same object.
			object setIn = this.SeriesVisualDataManager.ExportVisualData(this, this.Viewport);

			ExportVisualDataOverride(setIn);

			this.View.ExportViewShapes(setIn);

			this.SeriesVisualDataManager.ExportLayerVisualData(this, setIn);

			return (SeriesVisualData)setIn;
		}

		/// <summary>
		/// Exports series specific visual data.
		/// </summary>
		/// <param name="svd">The visual data to export to.</param>
		protected virtual void ExportVisualDataOverride(object svd)
		{
		}
		#endregion

		#region MoveCursorPoint

		/// <summary>
		/// Moves the cursor point.
		/// </summary>
		/// <param name="point">The point.</param>
		public void MoveCursorPoint(Point point)
		{
			// Repeated moves to the same point are dropped, so OnCursorPointMoved runs only when X
			// or Y really changes.
			if (_previousPoint.X != point.X || _previousPoint.Y != point.Y)
			{
				_previousPoint = point;
				this.OnCursorPointMoved(point);
			}
		}

		/// <summary>
		/// Fires when the cursor point is moved.
		/// </summary>
		/// <param name="point">The point.</param>
		protected virtual void OnCursorPointMoved(Point point)
		{

		}
		#endregion

		protected internal virtual void NotifyBrushScalesDirty()
		{

		}

		protected internal virtual void NotifySizeScalesDirty()
		{

		}

		protected internal virtual Axis GetMatchingAxis(Axis axis)
		{
			return null;
		}

		[SuppressWidgetMember]
		public virtual Axis[] GetAxes()
		{
			return null;
		}

		protected override void OnOpacityChanged()
		{
			OnVisualPropertiesChanged();
		}

		protected override void OnVisibilityChanged(global::Infragistics.Portable.Components.UI.Visibility oldValue, global::Infragistics.Portable.Components.UI.Visibility newValue)
		{
			this.RaisePropertyChanged(VisibilityProxyPropertyName, oldValue, newValue);
		}

		protected internal virtual double GetReferenceValue()
		{
			return Double.NaN;
		}

		internal static double GetReferenceValue(IFastItemColumn<double> column, ISortingAxis sortingAxis)
		{
			// The reference value is the first entry that is neither NaN nor zero. With a sorting
			// axis it is the first such entry in sorted order, which means the earliest point
			// along the axis.
			if (column == null || column.Count == 0)
			{
				return Double.NaN;
			}

			if (sortingAxis != null && sortingAxis.SortedIndices != null)
			{
				// When the sorted indices do not cover the column one to one, the mapping cannot
				// be trusted, so NaN is returned instead of falling back to raw order.
				if (sortingAxis.SortedIndices.Count != column.Count)
					return Double.NaN;

				for (int i = 0; i < column.Count; i++)
				{
					if (!double.IsNaN(column[sortingAxis.SortedIndices[i]])
						&& column[sortingAxis.SortedIndices[i]] != 0.0)
						return column[sortingAxis.SortedIndices[i]];
				}
				
			}

			// This is reached without a sorting axis, and also when sorted order held only NaN and
			// zero values. Raw order finds the same set of values, so in that second case it also
			// returns NaN.
			for (int i = 0; i < column.Count; i++)
			{
				if (!double.IsNaN(column[i])
					&& column[i] != 0.0)
					return column[i];
			}

			return Double.NaN;
		}

		internal static double GetReferenceValueList(IList<double> column, ISortingAxis sortingAxis)
		{
			if (column == null || column.Count == 0)
			{
				return Double.NaN;
			}

			// This matches GetReferenceValue but works on a plain list of values instead of a fast
			// item column.
			if (sortingAxis != null && sortingAxis.SortedIndices != null)
			{
				if (sortingAxis.SortedIndices.Count != column.Count)
					return Double.NaN;

				for (int i = 0; i < column.Count; i++)
				{
					if (!double.IsNaN(column[sortingAxis.SortedIndices[i]])
						&& column[sortingAxis.SortedIndices[i]] != 0.0)
						return column[sortingAxis.SortedIndices[i]];
				}
				
			}

			for (int i = 0; i < column.Count; i++)
			{
				if (!double.IsNaN(column[i])
					&& column[i] != 0.0)
					return column[i];
			}

			return Double.NaN;
		}

		protected internal virtual void OnBeforeContentRefresh()
		{

		}

		/// <summary>
		/// Read-only property that gets last value of the ItemsSource for a particular series.
		/// </summary>
		/// <remarks>
		/// <para class="body">
		/// This property is meant to be read only. When multiple series are bound to the same ItemsSource, and the MemberPaths of individual series are not the same,
		/// this property is populated by the individual series during rendering. Each individual series will have its own unique value for this property.
		/// If only one series is irregular in the overall group of series that are present on the chart, you can configure the chart once and observe the value.
		/// </para>
		/// </remarks>
		[WFWidgetDesignTimeHidden]
		public double FinalValue
		{
			get
			{
				return this._FinalValue;
			}
			protected set
			{
				// The change event fires only on a real change. NaN never equals itself, so
				// assigning NaN while the value is already NaN still raises the event.
				double old = this.FinalValue;
				if (value != old)
				{
					this._FinalValue = value;
					this.RaisePropertyChanged(FinalValuePropertyName, old, this.FinalValue);
				}
			}
		}

		/// <summary>
		/// Read-only property that gets the final change in value over the reference for a particular series.
		/// </summary>
		[WFWidgetDesignTimeHidden]
		public double PercentChange
		{
			get
			{
				return this._PercentChange;
			}
			protected set
			{
				double old = this.PercentChange;
				if (value != old)
				{
					this._PercentChange = value;
					this.RaisePropertyChanged(PercentChangePropertyName, old, this.PercentChange);
				}
			}
		}

		#region Protected

		/// <summary>
		/// Updates <see cref="Series.PercentChange"/>
		/// </summary>
		protected void UpdatePercentChange()
		{
			// A reference value of zero gives an infinite result. If the reference is NaN, which
			// is the base implementation and the case of an empty or all-zero column, the result
			// is NaN. For example, a final value of 120 against a reference of 80 gives (120 - 80)
			// / 80 * 100 = 50.
			double reference = this.GetReferenceValue();
			this.PercentChange = ( this.FinalValue - reference ) / reference * 100.0;
		}
		#endregion

		#region GetItemLabel
		/// <summary>
		/// Accesses the label value for an item bound to the series.
		/// Should be overridden by series that support data call outs.
		/// </summary>
		/// <param name="dataItem"></param>
		/// <returns></returns>
		protected internal virtual object GetItemLabel(object dataItem)
		{
			return null;
		}
		#endregion

		#region Items

		/// <summary>
		/// Gets the text used to label financial open values.
		/// </summary>
		[WFWidgetDesignTimeHidden]
		public string ActualOpenLabel { get { return string.IsNullOrWhiteSpace( Infragistics.Controls.Charts.Res.FinancialSeries_Open) ? "Open" : Infragistics.Controls.Charts.Res.FinancialSeries_Open; } }

		/// <summary>
		/// Gets the text used to label financial close values.
		/// </summary>
		[WFWidgetDesignTimeHidden]
		public string ActualCloseLabel { get { return string.IsNullOrWhiteSpace( Infragistics.Controls.Charts.Res.FinancialSeries_Close) ? "Close" : Infragistics.Controls.Charts.Res.FinancialSeries_Close; } }

		/// <summary>
		/// Gets the text used to label financial high values.
		/// </summary>
		[WFWidgetDesignTimeHidden]
		public string ActualHighLabel { get { return string.IsNullOrWhiteSpace( Infragistics.Controls.Charts.Res.FinancialSeries_High) ? "High" : Infragistics.Controls.Charts.Res.FinancialSeries_High; } }

		/// <summary>
		/// Gets the text used to label financial low values.
		/// </summary>
		[WFWidgetDesignTimeHidden]
		public string ActualLowLabel { get { return string.IsNullOrWhiteSpace( Infragistics.Controls.Charts.Res.FinancialSeries_Low) ? "Low" : Infragistics.Controls.Charts.Res.FinancialSeries_Low; } }

		/// <summary>
		/// Gets the text used to label financial volume values.
		/// </summary>
		[WFWidgetDesignTimeHidden]
		public string ActualVolumeLabel { get { return string.IsNullOrWhiteSpace( Infragistics.Controls.Charts.Res.FinancialSeries_Volume) ? "Volume" : Infragistics.Controls.Charts.Res.FinancialSeries_Volume; } }

		/// <summary>
		/// Gets the text used to label scatter values.
		/// </summary>
		[WFWidgetDesignTimeHidden]
		public string ActualValueLabel { get { return string.IsNullOrWhiteSpace( Infragistics.Controls.Charts.Res.ScatterSeries_Value) ? "Value" : Infragistics.Controls.Charts.Res.ScatterSeries_Value; } }

		/// <summary>
		/// Gets the text used to label radius values.
		/// </summary>
		[WFWidgetDesignTimeHidden]
		public string ActualRadiusLabel { get { return string.IsNullOrWhiteSpace( Infragistics.Controls.Charts.Res.BubbleSeries_Radius) ? "Radius" : Infragistics.Controls.Charts.Res.BubbleSeries_Radius; } }
		#endregion

		#region LegendItem Badge Visuals

		/// <summary>
		/// Updates the actual legend item badge template for the series and notifies the View to update its legend item's visual properties.
		/// </summary>
		protected void UpdateLegendItemVisuals()
		{
			this.ActualLegendItemBadgeTemplate = this.GetActualLegendItemBadgeTemplate();

			this.View.UpdateLegendItemVisual();
		}

		#endregion

		#region Legend Item Badge Visuals

		internal ActualLegendItemBadgeShape GetActualLegendItemBadgeShape()
		{
			LegendItemBadgeShape legendItemBadgeShape = this.LegendItemBadgeShape;

			// Auto is resolved to a concrete shape first, so the switch below sees Auto only if
			// resolution returns it. In that case the circle default stays.
			if (legendItemBadgeShape == LegendItemBadgeShape.Auto)
			{
				legendItemBadgeShape = this.ResolveAutomaticLegendItemBadgeShape();
			}

			ActualLegendItemBadgeShape badgeShape = ActualLegendItemBadgeShape.CircleShape;

			switch(legendItemBadgeShape)
			{
				case LegendItemBadgeShape.Square:
					{
						if ( this.IsFinancialSeries || this.IsWaterfall )
						{
							badgeShape = ActualLegendItemBadgeShape.SquareFinancial;
						}
						else if ( this.IsFinancialIndicator )
						{
							badgeShape = ActualLegendItemBadgeShape.SquareIndicator;
						}
						else
						{
							badgeShape = ActualLegendItemBadgeShape.SquareShape;
						}
						break;
					}
				case LegendItemBadgeShape.Marker:
					{
						// Marker badges need markers. Financial overlays fall back to a circle
						// even when they have markers.
						if ( this.HasMarkers && !this.IsFinancialOverlay)
						{
							badgeShape = ActualLegendItemBadgeShape.MarkerShape;
						}
						else
						{
							badgeShape = ActualLegendItemBadgeShape.CircleShape;
						}
						break;
					}
				case LegendItemBadgeShape.Line:
					{
						if ( this.HasMarkers && !this.IsAnnotationLayer )
						{
							badgeShape = ActualLegendItemBadgeShape.LineWithMarker;
						}
						else
						{
							badgeShape = ActualLegendItemBadgeShape.LineMarkerless;
						}
						break;
					}
				case LegendItemBadgeShape.Circle:
					{
						badgeShape = ActualLegendItemBadgeShape.CircleShape;
						break;
					}
				case LegendItemBadgeShape.Bar:
					{
						badgeShape = ActualLegendItemBadgeShape.BarShape;
						break;
					}
				case LegendItemBadgeShape.Column:
					{
						badgeShape = ActualLegendItemBadgeShape.ColumnShape;
						break;
					}
				case LegendItemBadgeShape.Hidden:
					{
						badgeShape = ActualLegendItemBadgeShape.HiddenShape;
						break;
					}
			}

			return badgeShape;
		}

		protected virtual LegendItemBadgeShape GetActualLegendBadgeOverride(LegendItemBadgeShape resolvedLegendItemBadgeShape)
		{
			return resolvedLegendItemBadgeShape;
		}

		/// <summary>
		/// The category checks run in order and the first match wins. A series with several flags
		/// takes the earliest group, so area or bar style flags beat line flags. Every result goes
		/// through GetActualLegendBadgeOverride so subclasses can adjust it.
		/// </summary>
		private LegendItemBadgeShape ResolveAutomaticLegendItemBadgeShape()
		{
			if (this.IsArea || this.IsBar || this.IsColumn || this.IsPolygon || this.IsShapeControl || this.IsFinancialSeries || this.IsFinancialIndicator || this.IsFinancialOverlay || this.IsTile || this.IsWaterfall)
			{
				return this.GetActualLegendBadgeOverride(LegendItemBadgeShape.Square);
			}
			else if ( this.IsLineOnly || this.IsSpline || this.IsPolyline || this.IsLineContour || this.IsValueOverlay )
			{
				return this.GetActualLegendBadgeOverride(LegendItemBadgeShape.Line);
			}
			else if ( this.IsAnnotationLayer || this.IsPixel || this.IsPie )
			{
				return this.GetActualLegendBadgeOverride(LegendItemBadgeShape.Circle);
			}
			else if ( this.HasOnlyMarkers )
			{
				return this.GetActualLegendBadgeOverride(LegendItemBadgeShape.Marker);
			}

			return this.GetActualLegendBadgeOverride(LegendItemBadgeShape.Circle);
		}

		#endregion

		#region Cloning for Axis Annotation Layers

		protected virtual Series CreateCloneInstance()
		{
			return null;
		}

		protected Series GetCloneInstance()
		{
			return this.CreateCloneInstance();
		}

		SeriesLayer _owningLayer;
		[Weak]
		internal SeriesLayer OwningLayer
		{
			get
			{
				return this._owningLayer;
			}
			set
			{
				this._owningLayer = value;
			}
		}

		[JsonAPITreatAsCollection]
		[WidgetDependencyProperty(false)]
		public SeriesLayerCollection Layers
		{
			get
			{
				return this._layers;
			}
		}

		internal SeriesLayerCollection AutoLayers
		{
			get
			{
				return this._autoLayers;
			}
		}

		///<summary>
		/// SeriesLayerCollection which represents the render order of the <c>Series</c>' layers.
		///</summary>
		[BlazorSuppressSerialize]
		[DontObfuscate]
		[WidgetDependencyProperty(false)]
		public SeriesLayerCollection ActualLayers
		{
			get { return this._actualLayers; }
		}

		/// <summary>
		/// Determines whether the view has tracked clones.
		/// </summary>
		protected bool HasClones
		{
			get
			{
				return _trackedClones.Count > 0;
			}
		}

		Series _layerParent;
		[Weak]
		internal Series LayerParent
		{
			get
			{
				return this._layerParent;
			}
			set
			{
				this._layerParent = value;
			}
		}

		/// <summary>
		/// This is a per-property reentrancy counter. Nested Start calls stack up, so two Starts
		/// need two Stops before IsUpdatingProperty turns false again.
		/// </summary>
		internal void StartUpdatingProperty(string propertyName)
		{
			if (!_updatingProperty.ContainsKey(propertyName))
			{
				_updatingProperty.Add(propertyName, 0);
			}
			_updatingProperty[propertyName]++;
		}

		/// <summary>
		/// A Stop without a matching Start is ignored. The entry is removed at zero, so a missing
		/// key and a count of zero mean the same thing.
		/// </summary>
		internal void StopUpdatingProperty(string propertyName)
		{
			if (_updatingProperty.ContainsKey(propertyName))
			{
				_updatingProperty[propertyName]--;

				if (_updatingProperty[propertyName] == 0)
				{
					_updatingProperty.Remove(propertyName);
				}
			}
		}

		internal bool IsUpdatingProperty(string propertyName)
		{
			//The value is 0 by default if it's not in the dictionary.
			if (_updatingProperty.ContainsKey(propertyName) && _updatingProperty[propertyName] > 0)
			{
				return true;
			}
			
			return false;
		}

		Dictionary<string, Stack<bool>> _suppressingOverlayPropagation = new Dictionary<string, Stack<bool>>();
		internal void StartSuppressOverlayPropagation(string propertyName)
		{
			if (!_suppressingOverlayPropagation.ContainsKey(propertyName))
			{
				_suppressingOverlayPropagation.Add(propertyName, new Stack<bool>());
			}

			_suppressingOverlayPropagation[propertyName].Push(true);
		}

		internal void StopSuppressOverlayPropagation(string propertyName, bool changed)
		{
			if (_suppressingOverlayPropagation.ContainsKey(propertyName))
			{
				// Suppression nests like a stack. Each Start pushes one entry and each Stop pops
				// one, so propagation resumes only when every Start has been matched.
				_suppressingOverlayPropagation[propertyName].Pop();

				if (_suppressingOverlayPropagation[propertyName].Count == 0)
				{
					_suppressingOverlayPropagation.Remove(propertyName);

					DependencyProperty seriesDP = this.GetSeriesDP(propertyName);

					// Propagation to layers fires only once the outermost suppression for this
					// property ends, and only when the caller reports a change. It is skipped if
					// this property or its "Actual" counterpart is already mid-update, which stops
					// a layer write from echoing back into another propagation pass.
					if (changed && this.HasLayers && !IsUpdatingProperty(propertyName) && 
						!IsUpdatingProperty("Actual" + propertyName ) && seriesDP != null)
					{
						// Bracketing the replay with Start/StopUpdatingProperty makes any
						// re-entrant change to the same property see IsUpdatingProperty as true
						// and not propagate again.
						this.StartUpdatingProperty(propertyName);
						// The current value is passed as both old and new because the real old
						// value was lost while suppression was active. Only the fact of a change
						// is being forwarded here.
						TrackPropertyChange(propertyName, GetValue(seriesDP), GetValue(seriesDP));
						this.StopUpdatingProperty(propertyName);
					}
				}
			}
		}

		internal bool ShouldSuppressOverlayPropagation(string propertyName)
		{
			// The key is removed as soon as its stack empties, so a present key always has at
			// least one entry and Peek cannot run on an empty stack.
			if (_suppressingOverlayPropagation.ContainsKey(propertyName) &&	_suppressingOverlayPropagation[propertyName].Peek())
			{
				return true;
			}

			return false;
		}

		internal bool IsSuppressingOverlayPropagation()
		{
			return _suppressingOverlayPropagation.Count > 0;
		}

		internal virtual object GetParentSourceFrame()
		{
			return null;

		}

		Dictionary<SeriesLayer, Series> _trackedClonesMap = new Dictionary<SeriesLayer, Series>();
		internal Series GetTrackedClone( int index, SeriesLayer layer )
		{
			// There is at most one clone per layer. Asking again for the same layer returns the
			// existing clone and ignores index.
			if ( this._trackedClonesMap.ContainsKey( layer ) )
			{
				return this._trackedClonesMap[ layer ];
			}

			// The base CreateCloneInstance returns null, so series types that do not override it
			// never get layer clones and the caller receives null.
			Series inst = this.GetCloneInstance();

			if (inst == null)
			{
				return null;
			}

			// Parent and owning layer must be set before ReplayProperties, because
			// CopyCloneProperty reads OwningLayer and does nothing when it is null.
			inst.LayerParent = this;
			inst.OwningLayer = layer;			

			this.InitializeOtherCloneProperties( inst );
			this.ReplayProperties( inst );

			// The layer is activated after the properties are replayed, so it starts from a clone
			// that already carries the parent's settings.
			layer.Activate( this, inst );

			AttachTrackedClone(index, inst);

			this._trackedClonesMap[ layer ] = inst;
			// Clones are kept in both the map and the list. The list keeps insertion order for the
			// view, and the map keys by layer. DismissTrackedClone removes the clone from both.
			this._trackedClones.Insert(index, inst);

			return inst;
		}

		/// <summary>
		/// Called to initialize additional clone properties
		/// </summary>
		/// <param name="inst"></param>
		protected virtual void InitializeOtherCloneProperties(Series inst)
		{
			if (this.TooltipTemplate != null)
			{
				inst.TooltipTemplate = this.TooltipTemplate;
			}
		}

		private void AttachTrackedClone(int index, Series inst)
		{
			this.View.AttachTrackedClone(index, inst);
		}

		private void DetachTrackedClone(Series trackedClone)
		{
			this.View.DetachTrackedClone(trackedClone);
		}

		protected virtual void ReplayProperties(Series other)
		{
			// Only properties recorded in _hasValue are replayed. Keys with no matching series
			// dependency property are skipped.
			foreach (string key in _hasValue)
			{
				DependencyProperty dp = this.GetSeriesDP(key);
				if (dp != null)
				{
					CopyCloneProperty(other, dp);
				}
			}
		}

		internal virtual bool RequiresCloning(DependencyProperty p)
		{
			if ( p.Name == ToolTipPropertyName )
				return true;
			return false;
		}
	
		internal virtual bool SkipCloning(DependencyProperty p)
		{
			if ( p.Name == ToolTipPropertyName && this.ShowDefaultTooltip )
				return true;
			return false;
		}

		private void CopyCloneProperty( Series other, DependencyProperty p )
		{			
			SeriesLayer layer = other.OwningLayer;
			if ( layer != null )
			{
				object vToCopy = this.GetValue(p);
				
				// Skipping is checked before cloning. With the default tooltip shown, the tooltip
				// value is not copied at all, rather than being copied as null.
				if ( this.SkipCloning(p) )
					return;
				else if (this.RequiresCloning(p))
				{
					// For the tooltip property CloneDP returns null, so the clone receives null
					// instead of sharing the parent's tooltip object.
					vToCopy = this.CloneDP(p, vToCopy);
				}

				layer.TryCopy( this, other, p, vToCopy );
			}
		}

		/// <summary>
		/// Called to clone DPs that require it.
		/// </summary>
		/// <param name="p"></param>
		/// <param name="value"></param>
		/// <returns></returns>
		private object CloneDP(DependencyProperty p, object value)
		{
			if (p.Name == ToolTipPropertyName)
				return null;
			return value;
		}

		internal void DismissTrackedClone( SeriesLayer layer )
		{
			// Dismissing a layer that has no clone does nothing. Otherwise the layer is
			// deactivated before the clone is detached from the view.
			if ( this._trackedClonesMap.ContainsKey( layer ) )
			{
				Series trackedClone = this._trackedClonesMap[ layer ];
				this._trackedClonesMap.Remove( layer );
				layer.Deactivate( trackedClone );

				DetachTrackedClone(trackedClone);

				this._trackedClones.Remove(trackedClone);
			}
		}

		#endregion

		#region Data Legend

		/// <summary>
		/// Gets the badge template used by a data legend for this series.
		/// </summary>
		/// <returns></returns>
		[SuppressWidgetMember]
		public global::Infragistics.Portable.Components.Data.DataTemplate GetDataLegendBadge()
		{
			global::Infragistics.Portable.Components.Data.DataTemplate template = this.GetActualLegendItemBadgeTemplate();
			if (template == null)
			{
				template = LegendTemplates.ResolveLegendItemBadgeTemplate(this);
			}
			return template;
		}

		/// <summary>
		/// Gets the context used by a data legend badge for this series.
		/// </summary>
		/// <returns></returns>
		[SuppressWidgetMember]
		public object GetDataLegendBadgeContext()
		{
			// The context is created lazily once and reused on every call, so data legend badges
			// share a single DataContext whose Item is null.
			if (_dataLegendBadgeContext == null)
			{
				_dataLegendBadgeContext = new DataContext() { Series = this, Item = null };
			}
			return _dataLegendBadgeContext;
		}

		/// <summary>
		/// Gets the name of the badge shape, with the marker shape where applicable, used by a data legend for this series.
		/// </summary>
		/// <returns></returns>
		[SuppressWidgetMember]
		public string GetDataLegendBadgeShapeAndMarker()
		{
			ActualLegendItemBadgeShape badgeShape = this.GetActualLegendItemBadgeShape();
			if (badgeShape == ActualLegendItemBadgeShape.MarkerShape)
			{
				// The marker shape name can be null, because the base GetActualMarkerShape returns
				// null.
				return this.GetActualMarkerShape();
			}
			if (badgeShape == ActualLegendItemBadgeShape.LineWithMarker)
			{
				// Simplified mode drops the marker suffix. Otherwise the marker shape name is
				// appended, for example "LineWithCircle" when the marker shape is "Circle".
				if (this.LegendItemBadgeMode == LegendItemBadgeMode.Simplified)
				{
					return "Line";
				}
				return "LineWith" + this.GetActualMarkerShape();
			}
			if (badgeShape == ActualLegendItemBadgeShape.BarShape)
			{
				return "Bar";
			}
			if (badgeShape == ActualLegendItemBadgeShape.ColumnShape)
			{
				return "Column";
			}
			if (badgeShape == ActualLegendItemBadgeShape.HiddenShape)
			{
				return "None";
			}
			if (badgeShape == ActualLegendItemBadgeShape.CircleShape)
			{
				return "Circle";
			}
			if (badgeShape == ActualLegendItemBadgeShape.LineMarkerless)
			{
				return "Line";
			}
			if (badgeShape == ActualLegendItemBadgeShape.SquareShape)
			{
				return "Square";
			}
			if (badgeShape == ActualLegendItemBadgeShape.SquareFinancial)
			{
				if (this.LegendItemBadgeMode == LegendItemBadgeMode.Simplified)
				{
					return "Square";
				}
				return "TwoColumns";
			}
			if (badgeShape == ActualLegendItemBadgeShape.SquareIndicator)
			{
				if (this.LegendItemBadgeMode == LegendItemBadgeMode.Simplified)
				{
					return "Square";
				}
				return "TwoBars";
			}
			// Any shape without an explicit mapping falls back to its enum name.
			return badgeShape.ToString();
		}

		/// <summary>
		/// Gets the marker shape name used by this series.
		/// </summary>
		/// <returns></returns>
		[JAVASuppressWidgetMember][TSSuppressWidgetMember][SwiftSuppressWidgetMember][DartSuppressWidgetMember]
		public virtual string GetActualMarkerShape()
		{
			return null;
		}

		#endregion
	}
}
