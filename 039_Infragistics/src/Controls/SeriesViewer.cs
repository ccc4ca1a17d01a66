/*
 * Gives the chart viewer its data-source routing, teardown, flushing, window and margin
 * properties, and notification fan-out to attached data legends. Sources are stored at the widget
 * level or per target name and applied by UpdateDataSources and UpdateDataSourceFor. A specific
 * source wins over the widget-level one, and nothing is applied unless ManageDataSources is true.
 * The Notify*Item methods turn host-side collection edits into NotifyCollectionChangedEventArgs
 * for the wrapper that ActualSyncLink tracks for that collection. Destroy and FlushInternal both
 * depend on the order of their steps. Most other members forward to View or raise property-changed
 * notifications.
 */
using System;

using System.Collections.Generic;
using System.Collections.Specialized;
using Infragistics.Controls.Charts;
using Infragistics.Controls.Interactions;
using Infragistics.Controls.Layouts;
using Infragistics.Controls.Layouts.Primitives;
using Infragistics.Controls.MobileCharts;
using Infragistics.Portable.Components;
using Infragistics.Portable.Components.UI;
using Infragistics.Portable.Controls;
using Infragistics.Portable.Graphics;
using Infragistics.Portable.Graphics.Media;
using Infragistics.Portable.Graphics.Resources;
using Infragistics.Portable.Helpers;
using Infragistics.Portable.Kernel;
using Infragistics.Portable.Primitive;
using Infragistics.Portable.Runtime;
using Infragistics.Props;
using RuntimeThemeParser;
using Point = Infragistics.Portable.Point;
using Rect = Infragistics.Portable.Rect;
using Size = Infragistics.Portable.Size;
using System.ComponentModel;
using System.Linq;
using Infragistics.Portable;

using Infragistics.Controls.Toolbar;


namespace Infragistics.Controls
{
    internal abstract partial class SeriesViewer :
        Portable.Components.UI.Control,
        Portable.Runtime.IWidgetInternalObject,
        INotifyPropertyChanged,
        ILegendOwner,
        IInternalLegendOwner,
        IDataLegendTarget,
        IToolbarTarget,
        ISupportsAnimation
    {
        [WFSuppressWidgetMember]
        [JAVASuppressWidgetMember]
        [XamSuppressWidgetMember]
        [UwpSuppressWidgetMember]
        [BlazorSuppressWidgetMember]
        [HybridJavaSuppressWidgetMember]
        [SwiftSuppressWidgetMember]
        [DartSuppressWidgetMember]
        public void AttachSeries(Series s)
        {
            // Only forwards to the view; this method does not touch the Series collection.
            View.AttachSeries(s);
        }

        [WFSuppressWidgetMember]
        [JAVASuppressWidgetMember]
        [XamSuppressWidgetMember]
        [UwpSuppressWidgetMember]
        [TSSuppressWidgetMember]
        [SwiftSuppressWidgetMember]
        [DartSuppressWidgetMember]
        public void RemoveSeries(Series s)
        {
            View.RemoveSeries(s);
        }

        /// <summary>
        /// FlushInternal calls Flush on this scheduler whenever forceRender is true, so it must be
        /// assigned before Flush() is called.
        /// </summary>
        internal CanvasRenderScheduler CanvasRenderScheduler { get; set; }
        internal CanvasRenderScheduler ThumbnailCanvasRenderScheduler { get; set;}
        internal CanvasRenderScheduler AlternateViewRenderScheduler { get; set; }

		[WidgetDefaultBoolean(false)]
        [SuppressWidgetMember]
	    public bool MobileMode
		{
			get { return _mobileMode; }
			// The view is told only when the value actually changes; setting the same value again
			// just reassigns the field.
			set
			{
				var oldValue = _mobileMode;
				_mobileMode = value;
				if (oldValue != _mobileMode)
				{
					View.MobileModeChanged( _mobileMode );
				}
			}
		}

		[WidgetDefaultBoolean(false)]
        [SuppressWidgetMember]
		public bool ActualMobileMode
		{
			get { return _actualMobileMode; }
			// Same change check as MobileMode. UpdateCrosshairVisibility reads this value, not
			// MobileMode.
			set
			{
				var oldValue = _actualMobileMode;
				_actualMobileMode = value;
				if (oldValue != _actualMobileMode)
				{
					View.ActualMobileModeChanged(_actualMobileMode);
				}
			}
		}

        [SuppressWidgetMember]
        [DontObfuscate]
        public SyncSettings SyncSettings { get; set; }

        [WFSuppressWidgetMember]
        [JAVASuppressWidgetMember]
        [TSSuppressWidgetMember]
        [SwiftSuppressWidgetMember]
        [DartSuppressWidgetMember]
        [XamSuppressWidgetMember]
        [UwpSuppressWidgetMember]
        public void AddTooltipToView(object control)
        {
            View.AddTooltipToView(control);
        }

        internal void RemoveTooltipFromView(object control)
        {
            View.RemoveTooltipFromView(control);
        }

        [WFSuppressWidgetMember]
        [HybridJavaSuppressWidgetMember]
        [BlazorSuppressWidgetMember]
        public void NotifySetItem(object source_, int index, object oldItem, object newItem)
		{
            // PeekItemsSource finds the wrapper already tracked for this raw collection. If there
            // is none, the edit is dropped silently. A non-null argument that is not IEnumerable
            // makes the cast throw InvalidCastException.
            var source = ActualSyncLink.PeekItemsSource((System.Collections.IEnumerable)source_);
            if (source == null) return;

			// The Replace constructor takes the new item before the old one, so the argument order
			// here is newItem, oldItem, index.
			source.HandleCollectionChanged(new NotifyCollectionChangedEventArgs(NotifyCollectionChangedAction.Replace,
				newItem,
				oldItem,
				index));
		}

        [WFSuppressWidgetMember]
        [HybridJavaSuppressWidgetMember]
        [BlazorSuppressWidgetMember]
        public void NotifyClearItems(object source_)
		{
            var source = ActualSyncLink.PeekItemsSource((System.Collections.IEnumerable)source_);
            if (source == null) return;

			// A Reset carries no items or index, so handlers have to re-read the whole source.
			source.HandleCollectionChanged(new NotifyCollectionChangedEventArgs(NotifyCollectionChangedAction.Reset));
		}

        [HybridJavaSuppressWidgetMember]
        [WFSuppressWidgetMember]
        [BlazorSuppressWidgetMember]
        public void NotifyInsertItem(object source_, int index, object newItem)
		{
            var source = ActualSyncLink.PeekItemsSource((System.Collections.IEnumerable)source_);
            if (source == null) return;

			// Add event for a single item at the given index. The cast and lookup rules are the
			// same as in NotifySetItem.
			source.HandleCollectionChanged(new NotifyCollectionChangedEventArgs(NotifyCollectionChangedAction.Add,
				newItem,
				index));
		}

        [WFSuppressWidgetMember]
        [HybridJavaSuppressWidgetMember]
        [BlazorSuppressWidgetMember]
        public void NotifyRemoveItem(object source_, int index, object oldItem)
		{
            var source = ActualSyncLink.PeekItemsSource((System.Collections.IEnumerable)source_);
            if (source == null) return;

			// Remove event for a single item at the given index. The old item is passed so
			// handlers can identify what left.
			source.HandleCollectionChanged(new NotifyCollectionChangedEventArgs(NotifyCollectionChangedAction.Remove,
				oldItem,
				index));
		}

        /// <summary>
        /// Gates both UpdateDataSources and UpdateDataSourceFor. While it is false, stored sources
        /// are kept but never pushed to series or axes.
        /// </summary>
        [SuppressWidgetMember]
        public bool ManageDataSources { get; set; }

        [JAVASuppressWidgetMember]
        [WFSuppressWidgetMember]
        [XamSuppressWidgetMember]
        [UwpSuppressWidgetMember]
        [DontObfuscate]
        public void Destroy()
        { 
            // Set first, so IsDetached already reports true while the rest of the teardown runs.
            this.destroyed = true;
            // The series are copied out because Series.Remove below changes the collection.
            // Removing while indexing Series directly would skip every other item.
            var seriesList = new List<Series>();
            for( int i = 0; i < this.Series.Count; i++ )
            {
                seriesList.Add( this.Series[i] );
            }
            for (int i = 0; i < seriesList.Count; i++)
            {
                if(seriesList[i].View != null)
                {
                    // A series' view is destroyed before the series leaves the collection. A
                    // series with no view is still removed and unbound.
                    seriesList[i].View.Destroy();
                }
                Series.Remove( seriesList[i] );

                // break series binding data chain
                seriesList[i].ItemsSource = null;
                // Clears the series' context after its items source is cleared, finishing the
                // unbinding of each series.
                seriesList[i].ProvideContext( null, null );
            }

            // The subclass hook runs only after every series has been detached. After that the
            // viewer leaves the UI and the view is handed a null container.
            this.DestroyOverride();
            this.OnDetachedFromUI();
            this.View.OnContainerProvided( null );
        }

        /// <summary>
        /// To be implemented by classes in need to break their bindings.
        /// </summary>
        protected virtual void DestroyOverride()
        { }

        [WFSuppressWidgetMember]
        [JAVASuppressWidgetMember]
        [XamSuppressWidgetMember]
        [UwpSuppressWidgetMember]
        [TSSuppressWidgetMember]
        [SwiftSuppressWidgetMember]
        [DartSuppressWidgetMember]
        public void SetWidgetLevelDataSource(object source_)
		{
			// Storing the source immediately re-applies sources to every series, subject to
			// ManageDataSources.
			_widgetLevelSource = source_;
			UpdateDataSources();
		}

        [WFSuppressWidgetMember]
        [JAVASuppressWidgetMember]
        [XamSuppressWidgetMember]
        [UwpSuppressWidgetMember]
        [TSSuppressWidgetMember]
        [SwiftSuppressWidgetMember]
        [DartSuppressWidgetMember]
        public void RemoveWidgetLevelDataSource()
		{
			_widgetLevelSource = null;
			UpdateDataSources();
		}

        [JAVASuppressWidgetMember]
        [XamSuppressWidgetMember]
        [UwpSuppressWidgetMember]
        [TSSuppressWidgetMember]
        [SwiftSuppressWidgetMember]
        [DartSuppressWidgetMember]
        public void SetSpecificDataSource(string targetName, object source_)
		{
			// A null or empty name stores nothing, but UpdateDataSources still runs. A name
			// already present has its source overwritten rather than duplicated.
			if (!string.IsNullOrEmpty(targetName))
			{
				if (!_specificSources.ContainsKey(targetName))
				{
					_specificSources.Add(targetName, source_);
				}
				else
				{
					_specificSources[targetName] = source_;
				}
			}
			UpdateDataSources();
		}

        [JAVASuppressWidgetMember]
        [XamSuppressWidgetMember]
        [UwpSuppressWidgetMember]
        [TSSuppressWidgetMember]
        [SwiftSuppressWidgetMember]
        [DartSuppressWidgetMember]
        public void RemoveSpecificDataSource(string targetName, bool dontUpdate)
		{
			// After removal, targets with this name fall back to the widget-level source on the
			// next update. Passing dontUpdate true lets a caller remove several names and then
			// update once.
			if (!string.IsNullOrEmpty(targetName))
				if (_specificSources.ContainsKey(targetName))
				{
					_specificSources.Remove(targetName);
				}
			if (!dontUpdate)
			{
				UpdateDataSources();
			}
		}

		protected virtual void SetDataSourceForSeries(Series target, object source)
		{
            //we are testing strict equality here as a change in type would mean tear down.
			if ((object)target.ItemsSource != source)
			{
				// If source is non-null and not IEnumerable, this cast throws.
				target.ItemsSource = (System.Collections.IEnumerable) source;
            }
		}

        protected void UpdateDataSourceFor(object target)
		{
			// Precedence example: a series named "s1" with an entry in _specificSources gets that
			// source, and every other series gets _widgetLevelSource. If the widget-level source
			// is null, a series without a specific entry has its ItemsSource cleared.
			if (!ManageDataSources)
				return;
            if (target is Series)
            {
                var targetSeries = (Series)target;
                if (_specificSources.ContainsKey(((FrameworkElement)targetSeries).Name))
                {
                    var source = _specificSources[((FrameworkElement)targetSeries).Name];
                    SetDataSourceForSeries(targetSeries, source);
                }
                else
                {
                    SetDataSourceForSeries(targetSeries, _widgetLevelSource);
                }
            }
            // Category axes follow the same precedence but are assigned directly, not through the
            // overridable SetDataSourceForSeries. UpdateDataSources passes only series, so an axis
            // gets a source only when it is passed to this method directly.
            if (target is CategoryAxisBase)
			{
				var targetCategoryAxis = (CategoryAxisBase)target;
				if (_specificSources.ContainsKey(((FrameworkElement)targetCategoryAxis).Name))
				{
					var source = _specificSources[((FrameworkElement)targetCategoryAxis).Name];
					// Reference comparison, as for series, so an axis is reassigned only when the
					// source object itself differs.
					if ((object)targetCategoryAxis.ItemsSource != source)
					{
						targetCategoryAxis.ItemsSource = (System.Collections.IEnumerable) source;
    				}
				}
				else
				{
					if ((object)targetCategoryAxis.ItemsSource != _widgetLevelSource)
					{
						targetCategoryAxis.ItemsSource = (System.Collections.IEnumerable) _widgetLevelSource;
        			}
		        }
            }
        }

        protected virtual void UpdateDataSources()
		{
			if (!ManageDataSources)
				return;
            // Each series is resolved on its own against the current _specificSources and
            // _widgetLevelSource.
            foreach (var s in Series)
			{
				UpdateDataSourceFor(s);
            }
        }


        
        [SuppressWidgetMember]
        [TreatAsDP]
        [WidgetDefaultNumber(Double.NaN)]
        public double TopMargin
        {
            get
            {
                return this._topMargin;
            }
            set
            {
                // There is no change check here, so every set, even with the same value, calls
                // InvalidatePanels. The default is NaN.
                this._topMargin = value;
                this.InvalidatePanels();
            }
        }
        
        [SuppressWidgetMember]
        [TreatAsDP]
        [WidgetDefaultNumber(Double.NaN)]
		public double LeftMargin
        {
            get
            {
                return this._leftMargin;
            }
            set
            {
                // Same pattern as TopMargin: the value is stored and the panels are invalidated on
                // every assignment.
                this._leftMargin = value;
                this.InvalidatePanels();
            }
        }
        
        [SuppressWidgetMember]
        [TreatAsDP]
        [WidgetDefaultNumber(Double.NaN)]
		public double RightMargin
        {
            get
            {
                return this._rightMargin;
            }
            set
            {
                // Same pattern as TopMargin: the value is stored and the panels are invalidated on
                // every assignment.
                this._rightMargin = value;
                this.InvalidatePanels();
            }
        }
        
        [SuppressWidgetMember]
        [TreatAsDP]
        [WidgetDefaultNumber(Double.NaN)]
		public double BottomMargin
        {
            get
            {
                return this._bottomMargin;
            }
            set
            {
                // Same pattern as TopMargin: the value is stored and the panels are invalidated on
                // every assignment.
                this._bottomMargin = value;
                this.InvalidatePanels();
            }
        }

		[XamWPSuppressWidgetMember]
		[WidgetDefaultNumber(30)]
		[TreatAsDP]
		[WFWidgetCategory( "Behavior")]
		public double AutoMarginWidth
		{
			get
			{
				return this._autoMarginWidth;
			}
			set
			{
				// Defaults to 30. Each set invalidates the panels, even when the value is
				// unchanged.
				this._autoMarginWidth = value;
				this.InvalidatePanels();
			}
		}

		[XamWPSuppressWidgetMember]
		[WidgetDefaultNumber(double.NaN)]
		[TreatAsDP]
		[WFWidgetCategory( "Behavior")]
		public double AutoMarginHeight
		{
			get
			{
				return this._autoMarginHeight;
			}
			set
			{
				// Defaults to NaN. Each set invalidates the panels in the same way as
				// AutoMarginWidth.
				this._autoMarginHeight = value;
				this.InvalidatePanels();
			}
		}

		[JAVASuppressWidgetMember]
		[TSSuppressWidgetMember]
		[SwiftSuppressWidgetMember]
		[DartSuppressWidgetMember]
		public virtual bool ShouldAddAutoMargins()
		{
			// The base viewer never adds auto margins. The method is virtual so a derived viewer
			// can return true.
			return false;
		}

		[WidgetDefaultBoolean(true)]
		[XamWPSuppressWidgetMember]
        [WFSuppressWidgetMember]
		public bool IsAntiAliasingEnabledDuringInteraction
		{
			get
			{
				return _isAntiAliasingEnabledDuringInteraction;
			}
			set
			{
				// PropertyChanged is raised on every set, even when the old and new values are
				// equal. ActualWindowRect, by contrast, checks for a change first.
				var oldValue = _isAntiAliasingEnabledDuringInteraction;
				_isAntiAliasingEnabledDuringInteraction = value;
				this.RaisePropertyChanged(IsAntiAliasingEnabledDuringInteractionPropertyName, oldValue, _isAntiAliasingEnabledDuringInteraction);
			}
		}

		[WidgetDefaultNumber(double.NaN)]
        [XamWPSuppressWidgetMember]
        [WFSuppressWidgetMember]
		public double PixelScalingRatio
		{
			get
			{
				return _pixelScalingRatio;
			}
			set
			{
				var oldValue = _pixelScalingRatio;
				// Raises the change notification unconditionally, with the old and new values.
				_pixelScalingRatio = value;
				this.RaisePropertyChanged(PixelScalingRatioPropertyName, oldValue, _pixelScalingRatio);
			}
		}

		[WidgetDefaultNumber(double.NaN)]
	    [WFSuppressWidgetMember]
		public double InteractionPixelScalingRatio
		{
			get
			{
				return _interactionPixelScalingRatio;
			}
			set
			{
				var oldValue = _interactionPixelScalingRatio;
				// Raises the change notification unconditionally, with the old and new values.
				_interactionPixelScalingRatio = value;
				this.RaisePropertyChanged(InteractionPixelScalingRatioPropertyName, oldValue, _interactionPixelScalingRatio);
			}
		}

		[WFWidgetDesignTimeHidden]
		public double ActualPixelScalingRatio
		{
			get
			{
				return _actualPixelScalingRatio;
			}
			internal set
			{
				// Only internal code can assign this. Each assignment raises a notification with
				// the old value.
				var oldValue = _actualPixelScalingRatio;
				_actualPixelScalingRatio = value;
				this.RaisePropertyChanged(ActualPixelScalingRatioPropertyName, oldValue, _actualPixelScalingRatio);
			}
		}

		[WFWidgetDesignTimeHidden]
		public double ActualInteractionPixelScalingRatio
		{
			get
			{
				return _actualInteractionPixelScalingRatio;
			}
			internal set
			{
				// Only internal code can assign this. Each assignment raises a notification with
				// the old value.
				var oldValue = _actualInteractionPixelScalingRatio;
				_actualInteractionPixelScalingRatio = value;
				this.RaisePropertyChanged( ActualInteractionPixelScalingRatioPropertyName, oldValue, _actualInteractionPixelScalingRatio );
			}
		}

		[WidgetDefaultBoolean(true)]
		[WFWidgetCategory( "Behavior")]
		public bool ShouldPanOnMaximumZoom
		{
			get
			{
				// Stored in a dependency property rather than a backing field, so reads and writes
				// go through GetValue and SetValue.
				return (bool)this.GetValue(ShouldPanOnMaximumZoomProperty);
			}
			set
			{
				this.SetValue(ShouldPanOnMaximumZoomProperty, value);
			}
		}

		[WFWidgetDesignTimeHidden]
        [TSTwoWayProperty(true, "ActualWindowRectChanged", "NewRect", true)]
		public Rect ActualWindowRect
		{
			get
			{
				return _actualWindowRect;
			}
			protected set
			{
				// Notifies only on an actual change, so recomputing an identical rect raises
				// nothing.
				if (_actualWindowRect != value)
				{
					object old = _actualWindowRect;
					_actualWindowRect = value;
					this.RaisePropertyChanged(ActualWindowRectPropertyName, old, value);
				}
			}
		}


		[BlazorSuppressWidgetMember]
		public Rect GetCurrentActualWindowRect()
		{
			return this.ActualWindowRect;
		}

		protected internal bool IgnoreActualWindowRecalculate { get; set; }

		private void InvalidateActualWindowRect()
		{
			// While IgnoreActualWindowRecalculate is true, this method does nothing and the
			// previous ActualWindowRect stays in place.
			if ( this.IgnoreActualWindowRecalculate )
				return;
			this.ActualWindowRect = this.CalculateActualWindowRect();
		}

		protected internal virtual Rect ScaleTilesetRect()
		{
			return Rect.Empty;
		}


		protected virtual Rect CalculateActualWindowRect()
		{
			// In AxisConstrained mode each component is clamped to 0..1 on its own. For example,
			// WindowRect (-0.2, 0.5, 1.3, 0.4) becomes (0, 0.5, 1, 0.4). In any other mode the
			// four values are returned as they are.
			double modifiedLeft = this.WindowRect.Left;
			double modifiedWidth = this.WindowRect.Width;
			if (this.CachedZoomCoercionMode == Charts.ZoomCoercionMode.AxisConstrained)
			{
				// Left and width are clamped separately, so left 0.5 with width 0.8 stays (0.5,
				// 0.8).
				modifiedLeft = Math.Min(1.0, Math.Max(0, this.WindowRect.Left));
				modifiedWidth = Math.Min(1.0, Math.Max(0, this.WindowRect.Width));
			}
			double modifiedTop = this.WindowRect.Top;
			double modifiedHeight = this.WindowRect.Height;
			if (this.CachedZoomCoercionMode == Charts.ZoomCoercionMode.AxisConstrained)
			{
				modifiedTop = Math.Min(1.0, Math.Max(0, this.WindowRect.Top));
				modifiedHeight = Math.Min(1.0, Math.Max(0, this.WindowRect.Height));
			}
			return new Rect(modifiedLeft, modifiedTop, modifiedWidth, modifiedHeight);
		}

		[WFWidgetDesignTimeHidden]
	    public double ActualWindowPositionHorizontal
		{
			get
			{
				return _actualWindowPositionHorizontal;
			}
			private set
			{
				// The setter is private and raises the notification on every assignment.
				var oldValue = _actualWindowPositionHorizontal;
				_actualWindowPositionHorizontal = value;
				this.RaisePropertyChanged(ActualWindowPositionHorizontalPropertyName, oldValue, _actualWindowPositionHorizontal);
			}
		}

		[WFWidgetDesignTimeHidden]
	    public double ActualWindowPositionVertical
		{
			get
			{
				return _actualWindowPositionVertical;
			}
			private set
			{
				// The setter is private and raises the notification on every assignment.
				var oldValue = _actualWindowPositionVertical;
				_actualWindowPositionVertical = value;
				this.RaisePropertyChanged(ActualWindowPositionVerticalPropertyName, oldValue, _actualWindowPositionVertical);
			}
		}

        internal void NotifyThumbnailDataChanged()
        {
            // A data change clears the tile zoom cache and also tells data legends. An appearance
            // change, below, only clears the cache.
            this.ClearTileZoomCacheDueToVisualsChange();
            NotifyDataLegendsSeriesDataChanged();
        }

        internal void NotifyThumbnailAppearanceChanged()
        {
            this.ClearTileZoomCacheDueToVisualsChange();
        }

        [XamSuppressWidgetMember]
        [UwpSuppressWidgetMember]
        [DontObfuscate]
        public void Flush()
        {
            // The public flush forces layout, overlay and render together.
            FlushInternal( true, true, true );

        }

		protected internal void FlushInternal(bool forceLayout, bool forceOverlay, bool forceRender)
		{
			// Pending content work is forced first. When layout is forced, panels are arranged and
			// the content manager is forced again, so anything queued during arranging is
			// processed before the render and overlay schedulers flush.
			this.ChartContentManager.Force();
			
			if (forceLayout)
			{
				this.View.EnsurePanelsArranged();
				this.ChartContentManager.Force();
			}

			if (forceRender)
			{
				this.CanvasRenderScheduler.Flush();
			}

			if (forceOverlay)
			{
				View.OverlayScheduler.Flush();
			}

			// Set at the end regardless of which flags were passed.
			ZoomLongAgo = true;
		}

        [TSSuppressWidgetMember]
        public virtual bool UseFixedAspectZoom()
        {
            return false;
        }

		protected void RegisterBackgroundContent(DependencyObject content, Action<bool> refresh)
		{
			// Only one background is registered at a time. A previous one is unsubscribed and its
			// fields are cleared before the new content subscribes.
			if (_background != null)
			{
				UnRegisterBackgroundContent(_background);
				_background = null;
				_backgroundContentInfo = null;
			}

			this._background = content;
            // The subscription info returned here is kept for DeferBackgroundRefresh.
            this._backgroundContentInfo = this.ChartContentManager.Subscribe(ChartContentType.Background, content, refresh);
		}

		protected void UnRegisterBackgroundContent(DependencyObject content)
		{
            // Both fields are cleared whatever content is passed, even if it is not the one stored
            // in _background.
            this.ChartContentManager.Unsubscribe(ChartContentType.Background, content);
			this._background = null;
			this._backgroundContentInfo = null;
		}

        /// <summary>
        /// Useful for ChartContentManager notification in series - we register a delegate
        /// against the actual series instance, but a different delegate on behalf of the
        /// background. When the notification is processed based on the series delegate,
        /// but later we get the notification for the same content that we've processed a
        /// different way, we need to still refresh. This allows us to say deferr the
        /// background refreshing.
        /// </summary>
        protected internal void DeferBackgroundRefresh()
        {
            // Uses the stored background and its subscription info. With nothing registered, both
            // are null.
            this.ChartContentManager.Refresh(ChartContentType.Background, _background, _backgroundContentInfo, false);
        }

        // Some series need to opt out of the default crosshair for various reasons
        protected internal bool IsDefaultCrosshairDisabled
        {
            get;
            set;
        }

        // Some series need to opt out of the tooltips/marker for various reasons
        protected internal bool IsDefaultTooltipDisabled
        {
            get;
            set;
        }

        protected internal bool IsAnnotationLayerPresent
        {
            get;
            set;
        }

        protected internal virtual void OnHoverBehaviorOverridesChanged()
        {
            // All three flags are rebuilt from scratch on each call. One series with a flag set
            // turns it on, and an empty Series collection leaves all three false.
            bool auxDefaultCrosshairDisabled = false;
            bool auxDefaultTooltipDisabled = false;
            bool auxAnnotationLayerPresent = false;
            for (int i = 0; i < Series.Count; ++i)
            {
                var series = Series[i];
                if (series.IsDefaultCrosshairBehaviorDisabled)
                {
                    auxDefaultCrosshairDisabled = true;
                }
                if (series.IsDefaultTooltipBehaviorDisabled)
                {
                    auxDefaultTooltipDisabled = true;
                }
                if (series.IsAnnotationLayer)
                {
                    auxAnnotationLayerPresent = true;
                }
            }
            this.IsDefaultCrosshairDisabled = auxDefaultCrosshairDisabled;
            this.IsDefaultTooltipDisabled = auxDefaultTooltipDisabled;
            this.IsAnnotationLayerPresent = auxAnnotationLayerPresent;
        }

        [JAVASuppressWidgetMember]
        [XamSuppressWidgetMember]
        [UwpSuppressWidgetMember]
        [WFWidgetDesignTimeHidden]
        [TSSuppressWidgetMember]
        public bool IsThumbnailRequired
        {
            get {
                // Returns the _useOPD field as it is; the getter computes nothing.
                return _useOPD;
            }
        }

        internal void BeforeContentRefresh()
		{
			// The view is prepared before each series gets its own callback, in collection order.
			View.BeforeContentRefresh();
			for (int i = 0; i < Series.Count; i++)
			{
				Series[i].OnBeforeContentRefresh();
			}
		}

		protected internal bool JustZoomed()
		{
			return this.View.JustZoomed();
		}

		#region General Helpers

		/// <summary>
		/// Gets the next unique index to be used when generating unique names for some of the helper objects.
		/// </summary>
		/// <returns>The next unique index.</returns>
		internal int GetNextUniqueIndex()
		{
			// Post-increment: the first call returns 0, the next 1, and so on. There is no
			// overflow check, so in an unchecked context the counter wraps after int.MaxValue.
			int index = _uniqueIndex;
			_uniqueIndex++;
			return index;
		}

		/// <summary>
		/// Gets the title's font info or null if there is no title text style.
		/// </summary>
		internal FontInfo GetTitleFontInfo()
		{
			// Null when TitleTextStyle is unset, otherwise a FontInfo built from that style.
			if (TitleTextStyle == null)
			{
				return null;
			}
			else
			{
				return TitleTextStyle.ToFontInfo();
			}
		}

		/// <summary>
		/// Gets the subtitle's font info or null if there is no subtitle text style.
		/// </summary>
		internal FontInfo GetSubtitleFontInfo()
		{
			// Null when SubtitleTextStyle is unset, otherwise a FontInfo built from that style.
			if (SubtitleTextStyle == null)
			{
				return null;
			}
			else
			{
				return SubtitleTextStyle.ToFontInfo();
			}
		}
        /// <summary>
        /// Updates the crosshair visibility.
        /// </summary>
        internal void UpdateCrosshairVisibility()
        {
            bool isMobileMode = false;

            // Example: in mobile mode with no user-set visibility, crosshairs show even if
            // CrosshairVisibility is not Visible. Outside mobile mode they show only when
            // CrosshairVisibility is Visible.
            isMobileMode = this.ActualMobileMode;
            // The flag brackets the assignment, so anything reading
            // IgnoreCrosshairVisibilityChange sees true during this internal update.
            this.IgnoreCrosshairVisibilityChange = true;
            this.CrosshairsVisible = (isMobileMode && !this.UserSetCrosshairVisibility) || CrosshairVisibility == Visibility.Visible;
            this.IgnoreCrosshairVisibilityChange = false;
        }

		#endregion" General Helpers";

		protected bool CachedEffectiveIsSquare { get; set; }

		#region Public Dependency Properties

		/// <summary>
		/// Gets or sets the stroke of the preview path.
		/// </summary>
		[SuppressWidgetMember]
        public Infragistics.Portable.Graphics.Media.Brush PreviewPathStroke
        {
            get
            {
                // Backed by a dependency property, so reads and writes go through GetValue and
                // SetValue.
                return ( Infragistics.Portable.Graphics.Media.Brush )this.GetValue( PreviewPathStrokeProperty );
            }
            set
            {
                this.SetValue( PreviewPathStrokeProperty, value );
            }
        }

		/// <summary>
		/// Gets or sets the fill of the preview path.
		/// </summary>
		[SuppressWidgetMember]
		public Infragistics.Portable.Graphics.Media.Brush PreviewPathFill
        {
            get
            {
                // Backed by a dependency property, as with PreviewPathStroke.
                return ( Infragistics.Portable.Graphics.Media.Brush )this.GetValue( PreviewPathFillProperty );
            }
            set
            {
                this.SetValue( PreviewPathFillProperty, value );
            }
        }
		
		/// <summary>
		/// Gets or sets the opacity of the preview path.
		/// </summary>
		[SuppressWidgetMember]
		public double PreviewPathOpacity
        {
            get
            {
                // Backed by a dependency property. The unboxing cast assumes the stored value is a
                // double.
                return ( double )this.GetValue( PreviewPathOpacityProperty );
            }
            set
            {
                this.SetValue( PreviewPathOpacityProperty, value );
            }
        }

		internal bool IsHosted { get; set; }

        #endregion" Public Dependency Properties";

		#region Public Events

		/// <summary>
		/// Occurs when the underlying series data (or items source) is changed.
		/// </summary>
		internal event EventHandler<EventArgs> SeriesDataUpdated;

		internal void RaiseSeriesDataUpdated()
		{
			// Raised only when there is at least one subscriber.
			if (SeriesDataUpdated!=null)
				SeriesDataUpdated( this, EventArgs.Empty );
		}

		
		internal void NotifyDataLegendsSeriesCollectionChanged()
		{
			// Every attached legend is told in attach order. AttachDataLegend does not check for
			// duplicates, so a legend attached twice is notified twice.
			for ( int i = 0; i < this._dataLegends.Count; ++i )
			{
				this._dataLegends[ i ].NotifySeriesCollectionChanged();
			}
		}

		internal void NotifyDataLegendsSeriesDataChanged()
		{
			for ( int i = 0; i < this._dataLegends.Count; ++i )
			{
				// Sent for data changes, such as from NotifyThumbnailDataChanged, not for visual
				// changes.
				this._dataLegends[ i ].NotifySeriesDataChanged();
			}
		}

		/// <summary>
		/// Use when visuals changed, not series data
		/// </summary>
		private void NotifyDataLegendsVisualPropertiesChangedChanged( IDataLegendSeries series )
		{
			for ( int i = 0; i < this._dataLegends.Count; ++i )
			{
				// Passes the series whose visuals changed to each legend.
				this._dataLegends[ i ].NotifyVisualPropertiesChanged( series );
			}
		}

		internal void NotifyDataLegendsCursorPositionChanged( Point cursorPosition )
		{
			for ( int i = 0; i < this._dataLegends.Count; ++i )
			{
				// Forwards the cursor point to each legend in attach order.
				this._dataLegends[ i ].NotifyCursorPositionChanged( cursorPosition );
			}
		}

		[SuppressWidgetMember]
		void IDataLegendTarget.AttachDataLegend( IDataLegend legend )
		{
			// Adds the legend with no duplicate check.
			this._dataLegends.Add( legend );
		}

		[SuppressWidgetMember]
		void IDataLegendTarget.DetachDataLegend( IDataLegend legend )
		{
			// Detaching stops the notifications from all the methods above for this legend.
			this._dataLegends.Remove( legend );
		}

		#endregion" Public Events";

		#region IDataLegendTarget Members

		
		public bool IsDetached
		{
			get
			{
				// True after Destroy has run, whatever _isDetached holds.
				return destroyed || _isDetached;
			}
		}

		#endregion
    }
}
