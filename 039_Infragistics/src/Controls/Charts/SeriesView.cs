/*
 * Base view that draws one chart series onto canvas rendering contexts through a dirty-flag
 * scheduling cycle. AttachToChart picks the main or overlay context, registers the view with a
 * scheduler and stores it in CurrentScheduler. It also registers the model's thumbnail and
 * alternate views. Property and visibility changes call MakeDirty, which sets IsDirty and queues
 * the main and hit contexts once until Undirty clears the flag and calls Render. Render clears the
 * area and paints the plot background. It then runs a hit-testing pass on HitContext and a
 * clipped, opacity- and shadow-aware pass on Context. Derived views supply the actual drawing
 * through RenderOverride, RenderMarkersOverride and the Setup*Override hooks. Nothing is drawn
 * until a Context has been provided.
 */
using System;
using System.ComponentModel;
using Infragistics.Controls.Charts.Util;
using Infragistics.Controls.Charts;
using Infragistics.Portable.Components;
using Infragistics.Portable.Components.Data;
using Infragistics.Portable.Controls;
using Infragistics.Portable;
using Infragistics.Portable.Core;
using Infragistics.Controls;
using Infragistics.Portable.Graphics;
using Infragistics.Portable.Graphics.Media;
using Infragistics.Portable.Graphics.Shapes;
using Infragistics.Portable.Graphics.Text;
using Math = System.Math;
using Rect = Infragistics.Portable.Rect;
using IGColor = Infragistics.Portable.Graphics.Media.Color;

namespace Infragistics.Controls.Charts
{
    using Internal = Infragistics.Portable.Core.Internal;
    using UI = Infragistics.Portable.Components.UI;
    using Infragistics.Portable.Components;
    using Infragistics.Portable.Runtime;


    /// <summary>
    /// Base class for manually rendered series/layer views.
    /// </summary>
    [DartImportModule("igniteui-core/componentProxy", "FlutterExecutionContext")]
    internal class SeriesView : ISchedulableRender, IProvidesViewport
    {
	    #region Members

	    /// <summary>
	    /// Area covered by the previous render. It starts Empty, Render seeds it from Viewport on
	    /// first use, and the base RenderOverride resets it to Viewport. Render uses the previous
	    /// value to clear the hit-test layer.
	    /// </summary>
	    private Rect _renderedRect = Rect.Empty;
	    /// <summary>
	    /// Spacing between series in GetHitBrush: the hit colour is built from (UniqueIndex + 1) *
	    /// 1000.
	    /// </summary>
	    internal const int ITEM_ALLOCATION = 1000;
	    internal const int HIT_THICKNESS_AUGMENT = 3;
        internal const int TOUCH_HIT_THICKNESS_AUGMENT = 10;
	    /// <summary>
	    /// Created lazily by GetTransparentBrush and reused afterwards.
	    /// </summary>
	    private Portable.Graphics.Media.Brush _transparent;
	    /// <summary>
	    /// One brush instance reused by every GetHitBrush call. Its colour is overwritten on each
	    /// call, so holders of the returned reference see the latest colour.
	    /// </summary>
	    private Portable.Graphics.Media.Brush _hitBrush = new Portable.Graphics.Media.Brush();
        /// <summary>
        /// Filled on first access of ExecutionContext and cached afterwards.
        /// </summary>
        private IExecutionContext _executionContext;
	    /// <summary>
	    /// Reused rectangle shape for painting PlotAreaBackground on each clearing render.
	    /// </summary>
	    private Portable.Graphics.Shapes.Rectangle _backgroundRect;
        private SeriesComponentsFromView _seriesComponentsFromView = new SeriesComponentsFromView();

        #endregion // Members

	    #region Constructor

	    public SeriesView(Series model)
	    {
		    // NaN means "no override", so GetScalingRatio falls back to the viewer's pixel ratio
		    // or 1.
		    this.ScalingRatioOverride = Double.NaN;
            // Views start visible, so both render passes run until VisibilityChanged says
            // otherwise.
            this.IsVisible = true;
		    Model = model;
		    this.IsThumbnailView = false;
		    _backgroundRect = new Portable.Graphics.Shapes.Rectangle();

	        this.MouseButtonUserReleased = false;

            
	    }
        
        #endregion // Constructor

        
        #region Methods


        #region Internal

        internal virtual void HideTooltip()
        {
            // Without loaded interactivity there is no interaction manager to ask, and the call
            // does nothing.
            if (this.Model.IsInteractivityLoaded)
            {
                this.Model.SeriesInteractionManager.HideTooltip(this.Model);
            }
        }


        /// <summary>
        /// Builds a new context around the viewer's view container on each call; the
        /// ExecutionContext property caches the first one.
        /// </summary>
        [JAVAClientName("CreateExecutionContext")]
        public IExecutionContext GetExecutionContext()
        {
            return new WFExecutionContext(
                 Model.SeriesViewer.View.ViewManager.Container);
        }
        #endregion //Internal
        #endregion //Methods

        #region Properties
        /// <summary>
        /// Execution Context.
        /// </summary>
        protected IExecutionContext ExecutionContext
        {
            get
            {
                if (_executionContext == null)
                {
                    _executionContext = this.GetExecutionContext();
                }
                return _executionContext;
            }
        }
        [Weak]
        protected virtual Series Model { get; set; }

        internal bool MouseButtonUserReleased { get; set; }


		
        #endregion //Properties

	    #region Methods - Chart




	    #endregion //Methods - Chart

        #region Methods - Clone Tracking

	    internal void AttachTrackedClone(int index, Series visualSeries)
	    {
			// Turns a clone into a sibling of this model: it shares the model's viewer and sync
			// link and, when a viewer exists, is attached to it as a series.
			Series.EnsureExternal(visualSeries, Model.SeriesViewer, false);

		    visualSeries.SeriesViewer = Model.SeriesViewer;
		    visualSeries.SyncLink = Model.SyncLink;

		    // If this model has no viewer, the clone is linked but never attached to anything.
		    if (visualSeries.SeriesViewer != null)
		    {
			    visualSeries.SeriesViewer.AttachSeries(visualSeries);
		    }		    		    
	    }

		internal void DetachTrackedClone(Series visualSeries)
		{
			// Reverses AttachTrackedClone. It clears the clone's rendering and unlinks its viewer,
			// sync link, data source and legend before removing it from the captured viewer.
			Series.EnsureExternal(visualSeries, Model.SeriesViewer, true);

			// The viewer is kept before SeriesViewer is cleared, so the clone is removed from it below.
			var seriesViewer = visualSeries.SeriesViewer;
			visualSeries.ClearRendering(true, visualSeries.View);
			visualSeries.SeriesViewer = null;
			visualSeries.SyncLink = null;
			visualSeries.ItemsSource = null;
		    visualSeries.Legend = null;

			if (seriesViewer != null)
			{
				seriesViewer.RemoveSeries(visualSeries);
			}
		}

        #endregion

        #region Methods - Tooltips

        /// <summary>
        /// Context object from a tooltip event on this series that can be used to get back
        /// to other UI elements that were pointed to or clicked.
        /// </summary>
        protected internal DataContext ToolTipContext { get; set; }

        #endregion


	    #region Methods - Virtual

        /// <summary>
        /// Called when this object gets initialized.
        /// </summary>
        public virtual void OnInit()
        {
		    // Thumbnail views keep the model's settings untouched. Otherwise the defaults are set:
		    // fill opacity 0.8, legend templates, a tooltip context pointing back at the model,
		    // cubic easing for transitions, and drop-shadow values.
		    if (!IsThumbnailView)
		    {
			    Model.AreaFillOpacity = 0.8;
			    Model.DefaultLegendItemTemplateType = StandardLegendItems.BarLegendItem;
                Model.DefaultDiscreteLegendItemTemplateType = StandardLegendItems.DiscreteLegendItem;
			    ToolTipContext = new DataContext();
			    ToolTipContext.Series = Model;

				Model.TransitionInEasingFunction = Infragistics.Portable.EasingFunctions.CubicEase;			    
           		
                ApplyDropShadowDefaultSettings();
		    }
        }

        /// <summary>
        /// Delegates to the model, passing this view so the model can size the viewport for this
        /// particular view.
        /// </summary>
        public virtual Rect GetEffectiveViewport()
        {
            return this.Model.GetEffectiveViewport(this);
        }

        public virtual void OnVisualPropertiesChanged()
        {
            // A visual property change only schedules a redraw; the drawing happens later in
            // Render.
            MakeDirty();
        }

        public virtual void Destroy()
        {   
        }

        public Rect GetMainContentViewport()
        {
            return Model.GetMainContentViewport();
        }
        #endregion


		#region Methods - ISchedulableRender Implementation
        /// <summary>
        /// Gets or sets whether this is dirty.
        /// </summary>
		public bool IsDirty { get; set; }
		
		public virtual int Index
		{
			// Draw-order slot of the series, and 0 when there is no model or viewer. On maps a
			// series uses its own position in Series; a hosted non-geographic series falls back to
			// the position of the geographic series hosting it. On charts the slot is offset by
			// the axis count when the grid is drawn behind or with the series. Each earlier series
			// then adds its sub-series count if stacked, one plus its layer count if layered, or 1
			// otherwise. Example: BehindSeries grid with 2 axes and Series [plain, stacked with 3
			// parts, this] gives 2 + 1 + 3 = 6.
			get
			{
				if (this.Model is null ||
					this.Model.SeriesViewer is null)
				{
					return 0;
				}

				if (this.Model.SeriesViewer.IsMap)
				{
					if (this.Model.IsGeographic)
					{
						// Geographic series are listed directly, so their own index is final (−1
						// if absent).
						return this.Model.SeriesViewer.Series.IndexOf(this.Model);
					}

					int modelIndex = this.Model.SeriesViewer.Series.IndexOf(this.Model);
					if (modelIndex >= 0)
					{
						return modelIndex;
					}

					// The model is not in Series itself, so search for the geographic series whose
					// hosted series is this model.
					for (int i = 0; i < this.Model.SeriesViewer.Series.Count; i++)
					{
						if (this.Model.SeriesViewer.Series[i].IsGeographic && this.Model.SeriesViewer.Series[i].ResolveHostedSeries() == this.Model)
						{
							return i;
						}
					}

					// Neither lookup matched, so this is the negative IndexOf result.
					return modelIndex;
				}

				XamDataChart chart = this.Model.Chart;
				int axisOffset = 0;
				if (chart != null)
				{
					if (chart.GridMode == GridMode.BehindSeries ||
						chart.GridMode == GridMode.WithSeries)
					{
						// The grid is drawn with or behind the series, so the axes occupy the
						// first slots.
						axisOffset = chart.Axes.Count;
					}
				}

				int seriesOffset = 0;
				for (int i = 0; i < this.Model.SeriesViewer.Series.Count; i++)
				{
					if (this.Model.SeriesViewer.Series[i] == this.Model)
					{
						break;
					}
					if (this.Model.SeriesViewer.Series[i].IsStacked)
					{
						seriesOffset += this.Model.SeriesViewer.Series[i].GetSubSeriesCount();
					}
					else if (this.Model.SeriesViewer.Series[i].HasLayers)
					{
						// A layer is not in Series, so it is found through its parent instead of
						// the break above. The parent takes one slot and the layer follows at
						// parent slot + 1 + j. Example: no grid offset and Series [plain, parent]
						// with this model as layer 1 gives 0 + 1 + 1 + 1 = 3.
						if (this.Model.LayerParent != null && this.Model.LayerParent == this.Model.SeriesViewer.Series[i])
						{
							seriesOffset++;
							for (int j = 0; j < this.Model.SeriesViewer.Series[i].ActualLayers.Count; j++)
							{
								if (this.Model.SeriesViewer.Series[i].ActualLayers[j].Target == this.Model)
								{
									return axisOffset + seriesOffset + j;
								}
							}
						}
						else
						{
							// Skip the parent's own slot plus one slot per layer.
							seriesOffset += this.Model.SeriesViewer.Series[i].ActualLayers.Count + 1;
						}
					}
					else
					{
						seriesOffset++;
					}
				}

				return axisOffset + seriesOffset;
			}
		}

        /// <summary>
        /// Sets the IsDirty flag that indicates the need for a render pass and add it to the dirty queue of the CanvasRenderScheduler.
        /// </summary>
        protected virtual void MakeDirty()
        {
            // A view with no viewer never queues and leaves IsDirty false.
            if (this.Model.SeriesViewer == null)
            {
                return;
            }

            // Queueing happens only on the clean-to-dirty transition, so many changes before the
            // next frame collapse into one render. CurrentScheduler is assigned in AttachToChart.
            if (this.IsDirty == false)
            {
                this.IsDirty = true;

                CurrentScheduler.Schedule(Context, HitContext);
            }
        }

        /// <summary>
        /// Clears the dirty flag and renders the view.
        /// </summary>
        public void Undirty(bool clearRect)
        {
            // The flag is cleared before rendering, so a MakeDirty triggered during Render queues
            // a fresh frame instead of being swallowed.
            IsDirty = false;
            Render(clearRect);
        }

        /// <summary>
        /// Callback from the CanvasRenderScheduler to mark this view as dirty.
        /// </summary>
        public void OnRenderFrame()
        {
            MakeDirty();
        }

		#endregion

        #region Methods - Transparent

        public Portable.Graphics.Media.Brush GetTransparentBrush()
        {
            if (_transparent == null)
                _transparent = new Portable.Graphics.Media.Brush() { Color = Portable.Graphics.Media.Color.FromArgb(0, 0, 0, 0) };
            return _transparent;
        }

        /// <summary>
        /// Creates a copy of a brush opacity set to 1.0.
        /// </summary>
        /// <param name="brush">The brush to clone the properties from.</param>
        /// <returns>A new brush with all the properties of the original but opacity set to 1.0.</returns>
        public Portable.Graphics.Media.Brush GetFullyOpaqueBrush(Portable.Graphics.Media.Brush brush)
        {
            // A null brush passes through as null.
            if (brush != null)
            {
                return brush.ChangeOpacity(1.0);
            }
            return null;
        }


        #endregion

        #region Methods - Rendering

	    internal double ScalingRatioOverride { get; set; }

        /// <summary>
        /// Precedence is: a non-NaN override, then the viewer's ActualPixelScalingRatio, then 1.
        /// For example, an override of 2 wins even when a viewer reports 1.5.
        /// </summary>
        private double GetScalingRatio()
	    {
            if (!Double.IsNaN(ScalingRatioOverride))
            {
                return ScalingRatioOverride;
            }
            if (this.Model.SeriesViewer != null)
            {
                return this.Model.SeriesViewer.ActualPixelScalingRatio;
            }
            
            return 1;
        }

        /// <summary>
        /// Renders the series on the current Canvas
        /// </summary>
        protected void Render(bool clearRect)
        {
            // With no main context nothing runs, not even the hit-test pass.
            if (this.Context == null)
            {
                return;
            }
            // On the very first render there is no previous area, so the current viewport is used
            // for the hit-layer clear.
            if (_renderedRect.IsEmpty)
            {
                _renderedRect = this.Viewport;
            }
            // Captured before RenderOverride overwrites _renderedRect, so the hit layer clears
            // what the previous pass drew.
            Rect lastRenderedRect = _renderedRect;
            Rect containerRect = this.Model.SeriesViewer.GetContainerRect();
            
            double left = containerRect.Left;
            double top = containerRect.Top;
            double width = containerRect.Width;
            double height = containerRect.Height;

            double pixelScalingRatio = GetScalingRatio();

            // Alternate views clear only their own viewport rather than the whole viewer
            // container.
            if (this.IsAlternateView)
            {
                left = this.Viewport.Left;
                top = this.Viewport.Top;
                width = this.Viewport.Width;
                height = this.Viewport.Height;
            }

            #region Main Rendering

            if (this.Context.ShouldRender)
            {

                // Every scale in Render is paired with Save and Restore, so the pixel scale does
                // not accumulate on the context across frames.
                if (pixelScalingRatio != 1)
                {
                    this.Context.Save();
                    this.Context.Scale(pixelScalingRatio, pixelScalingRatio);
                }

                // Contexts that flag SkipInitialClear keep their previous pixels even on clearing
                // renders.
                if (clearRect && !this.Context.SkipInitialClear)
                {
                    this.Context.ClearRectangle(left, top, width, height);
                }

                // The plot background is repainted only on clearing renders and only when the
                // viewport has a size.
                if (clearRect &&
                    Model.SeriesViewer.PlotAreaBackground != null &&
                    Viewport.IsEmpty == false)
                {

                    _backgroundRect.CanvasTop = Viewport.Top;
                    _backgroundRect.CanvasLeft = Viewport.Left;
                    _backgroundRect.Width = Viewport.Width;
                    _backgroundRect.Height = Viewport.Height;
                    _backgroundRect.Fill = Model.SeriesViewer.PlotAreaBackground;
                    Context.RenderRectangle(_backgroundRect);
                }


                if (pixelScalingRatio != 1)
                {
                    this.Context.Restore();
                }
            }

            #endregion //Main Rendering

            #region Hit Testing

            // The hit pass draws the series in hit colours (SetupAppearance(true)) onto a separate
            // layer for hit testing. It runs only for visible views.
            if (HitContext != null)
            {
                if ((IsVisible) && HitContext.ShouldRender)
                {

                    if (Model.SeriesViewer != null && pixelScalingRatio != 1)
                    {
                        HitContext.Save();
                        HitContext.Scale(pixelScalingRatio, pixelScalingRatio);
                    }

                    // Only the previous render's area is cleared here, not the whole container as
                    // on the main context.
                    if (!lastRenderedRect.IsEmpty & clearRect && !HitContext.SkipInitialClear)
                    {
                        HitContext.ClearRectangle(
                            lastRenderedRect.Left, lastRenderedRect.Top, lastRenderedRect.Width, lastRenderedRect.Height);
                    }

                    SetupAppearance(true);

                    RenderOverride(HitContext, true);
                    RenderMarkersOverride(HitContext, true);

                    if (pixelScalingRatio != 1)
                    {
                        HitContext.Restore();
                    }
                }
            }
            #endregion //Hit Testing

            // Main pass, skipped for hidden views even though the clear and background above still
            // ran.
            if (this.Context.ShouldRender && IsVisible)
            {
                if (pixelScalingRatio != 1)
                {
                    this.Context.Save();
                    this.Context.Scale(pixelScalingRatio, pixelScalingRatio);
                }

                // This inner Save pairs with the Restore after drawing and undoes the clip and
                // other state set below.
                this.Context.Save();
				
                // CustomClipRect is in fractions of the viewport. With viewport (0,0,400,200) and
                // clip (0.25,0,0.5,1), the clip becomes Rect(100,0,200,200). A clip of width and
                // height 1 falls through to the full viewport, as do thumbnails.
                if (!IsThumbnailView && Model.CustomClipRect != null && Model.CustomClipRect.IsEmpty == false &&
                    (Model.CustomClipRect.Width != 1 || Model.CustomClipRect.Height != 1))
                {
                    this.Context.SetRectangleClip(
                        new Rect(
                            Viewport.Left + Viewport.Width * Model.CustomClipRect.Left,
                            Viewport.Top + Viewport.Height * Model.CustomClipRect.Top,
                            Viewport.Width * Model.CustomClipRect.Width,
                            Viewport.Height * Model.CustomClipRect.Height));
                }
                else    
                {
                   this.Context.SetRectangleClip(Viewport); 
                }
                SetupAppearance(false);
                // The series opacity applies to everything drawn in this pass and is reset to 1
                // afterwards.
                Context.SetOpacity(Model.Opacity);

                if (this.Model.IsDropShadowEnabled && this.Model.IsDropShadowSupported && !IsThumbnailView)
                {
                    // In single-shadow mode the shadow is enabled on Context with zero blur. The
                    // series is drawn onto the viewer's shared shadow canvas, which is cleared
                    // first. That canvas is then drawn onto Context as one image, so the shadow is
                    // cast by the composed image rather than by each shape.
                    if(Model.UseSingleShadow)
                    {
                        Context.EnableDropShadow(
                            Model.ShadowColor.ColorString,
                            0.0,
                            Model.ShadowOffsetX,
                            Model.ShadowOffsetY);

                        RenderingContext shadowContext =
                            Model.SeriesViewer.View.ViewManager.ShadowContext;

                        Object[] shadowCanvas = Model.SeriesViewer.View.ViewManager.ShadowCanvas;

                        if (pixelScalingRatio != 1)
                        {
                            shadowContext.Save();
                            shadowContext.Scale(pixelScalingRatio, pixelScalingRatio);
                        }

                        if (!shadowContext.SkipInitialClear)
                        {
                            shadowContext.ClearRectangle(containerRect.Left, containerRect.Top, containerRect.Width, containerRect.Height);
                        }

                        RenderOverride(shadowContext, false);
                        RenderMarkersOverride(shadowContext, false);
                        
                        // The shadow canvas is drawn at the origin with the container's size.
                        Context.DrawImage(shadowCanvas, 1, 0, 0, containerRect.Width, containerRect.Height);

                        if (pixelScalingRatio != 1)
                        {
                            shadowContext.Restore();
                        }

                    }
                    else
                    {
                        // Otherwise the blurred shadow is applied to every shape as it is drawn on
                        // Context.
                        Context.EnableDropShadow(
                            Model.ShadowColor.ColorString,
                            Model.ShadowBlur,
                            Model.ShadowOffsetX,
                            Model.ShadowOffsetY);

                        RenderOverride(Context, false);
                        RenderMarkersOverride(Context, false);
                    }

                    // Turned off again so later drawing on the shared context carries no shadow.
                    Context.DisableDropShadow();
                }
                else
                {
                    RenderOverride(Context, false);
                    RenderMarkersOverride(Context, false);
                }

                Context.SetOpacity(1);

                this.Context.Restore();

                if (pixelScalingRatio != 1)
                {
                    this.Context.Restore();
                }
            }
        }




        #region Methods - strategy

        /// <summary>
        /// The item and marker helpers route to the hit-colour or normal overrides based on which
        /// pass is running.
        /// </summary>
        protected void SetupItemAppearance(object item, int index, bool isHitContext)
        {
            if (isHitContext)
            {
                SetupItemHitAppearanceOverride(item, index);
            }
            else
            {
                SetupItemAppearanceOverride(item, index);
            }
            
        }

        protected void SetupMarkerAppearance(object item, int index, bool isHitContext)
        {
            if (isHitContext)
            {
                SetupMarkerHitAppearanceOverride(item, index);
            }
            else
            {
                SetupMarkerAppearanceOverride(item, index);
            }
        }

        /// <summary>
        /// The hit pass may need different item objects than the main pass, so each pass reads
        /// through its own virtual.
        /// </summary>
        protected object GetCurrentItem(int index, bool isHitContext)
        {
            if (isHitContext)
            {
                return GetHitItem(index);
            }
            return GetItem(index);
        }

        /// <summary>
        /// Base views have no items, so both lookups return null.
        /// </summary>
        protected virtual object GetHitItem(int index) 
        {
            return null;
        }

        protected virtual object GetItem(int index)
        {
            return null;
        }

		
		protected virtual void SetupItemAppearanceOverride(object item, int index) 
		{
		}

        protected virtual void SetupMarkerAppearanceOverride(object item, int index)
        {
        }
	
        protected virtual void SetupItemHitAppearanceOverride(object item, int index)
        {
        }

        protected virtual void SetupMarkerHitAppearanceOverride(object item, int index)
        {
        }






        /// <summary>
        /// Called by Render once per pass, before RenderOverride, so per-pass brushes are ready
        /// when drawing starts.
        /// </summary>
        protected void SetupAppearance(bool isHitContext)
        {
            if (isHitContext)
            {
                SetupHitAppearanceOverride();
            }
            else
            {
                SetupAppearanceOverride();
            }
        }
		

        protected virtual void SetupAppearanceOverride() 
        {
        }

        protected virtual void SetupHitAppearanceOverride() 
        {
        }

        /// <summary>
        /// Base views give every item the same per-series hit brush and ignore the index.
        /// </summary>
        protected virtual Portable.Graphics.Media.Brush GetHitBrush(int index)
        {
            return GetHitBrush();
        }

        /// <summary>
        /// Packs (UniqueIndex + 1) * 1000 into colour channels 6 bits at a time, low bits first.
        /// Each 6-bit group is shifted left by 2, so every channel is a multiple of 4 from 0 to
        /// 252. Only the low 18 bits reach the colour. Example: UniqueIndex 0 gives 1000, so r =
        /// (1000 &amp; 63) &lt;&lt; 2 = 160, g = (1000 &gt;&gt; 6 &amp; 63) &lt;&lt; 2 = 60 and b =
        /// 0. UniqueIndex 1 gives 2000, so r = 64, g = 124 and b = 0.
        /// </summary>
        protected virtual Portable.Graphics.Media.Brush GetHitBrush()
        {

            
            int buffer = ((this.Model.UniqueIndex + 1) * SeriesView.ITEM_ALLOCATION);
            
            int r = ((buffer & 0x3f) << 2);
            buffer = buffer >> 6;
            int g = ((buffer & 0x3f) << 2);
            buffer = buffer >> 6;
            int b = ((buffer & 0x3f) << 2);

            
            Portable.Graphics.Media.Color hitColor =
                Portable.Graphics.Media.Color.FromArgb(255, (byte)r, (byte)g, (byte)b);

            // Alpha is always 255 for hit colours.
            _hitBrush.Color = hitColor;

            return _hitBrush;
        }

	    #endregion

        #region Rendering Helper Methods




        #endregion //Rendering Helper Methods

        #region Client Specific Abstracts

        #region ISchedulableRender/Render

        /// <summary>
        /// Overrides that skip this base call leave _renderedRect unchanged, so the next hit-layer
        /// clear uses an older area.
        /// </summary>
        protected virtual void RenderOverride(Infragistics.RenderingContext context, bool isHitContext)
        {
            this._renderedRect = this.Viewport;
        }

        protected virtual void RenderMarkersOverride(Infragistics.RenderingContext context, bool isHitContext)
        {

        }

        #endregion

        #endregion
        #endregion //Methods - Rendering


        #region Methods - Misc

        internal void OnTemplateProvided()
        {

        }

        internal void GoToMouseOverState()
        {

        }

        internal void GoToNormalState()
        {

        }

        /// <summary>
        /// Returns the same instance created with the view.
        /// </summary>
        internal SeriesComponentsFromView GetSeriesComponentsFromView()
        {
            return _seriesComponentsFromView;
        }

        internal void SetMarkerCanvas(UI.Controls.Canvas canvas)
        {

        }

        /// <summary>
        /// Always ready; there is no condition to wait on.
        /// </summary>
        internal bool Ready()
        {
            return true;
        }

        protected internal virtual void OnSeriesDetached()
        {

        }

        protected internal virtual void OnSeriesAttached()
        {

        }
        #endregion //Methods - Misc

        #region Methods - Appearance

        /// <summary>
        /// Clearing ActualBrush and ActualOutline drops the resolved brush. The Bind methods copy
        /// the user-set Brush or Outline over it.
        /// </summary>
        internal void ResetActualBrush()
        {
            this.Model.ActualBrush = null;
        }

        internal void BindActualToUserBrush()
        {
            this.Model.ActualBrush = this.Model.Brush;
        }

        internal void ResetActualOutlineBrush()
        {
            this.Model.ActualOutline = null;
        }

        internal void BindActualToUserOutline()
        {
            this.Model.ActualOutline = this.Model.Outline;
        }

        #endregion //Methods - Appearance
        #region Methods - Inputs

        /// <summary>
        /// Any sender that is not a DataContext, null included, yields null.
        /// </summary>
        internal DataContext GetDataContextFromSender(object sender)
        {
            if (sender is DataContext)
            {
                return (DataContext)sender;
            }
            return null;
        }

        #endregion //Methods - Inputs


        #region Properties
        /// <summary>
        /// Gets or sets the rendering context for this view's main rendering layer.
        /// </summary>
        protected RenderingContext Context { get; set; }

        /// <summary>
        /// Gets or sets the rendering context for this view's hit testing rendering layer.
        /// </summary>
        protected RenderingContext HitContext { get; set; }

		/// <summary>
		/// Provides this view with its rendering contexts.
		/// </summary>
		/// <param name="context">The rendering context to render to.</param>
		/// <param name="hitContext">The hit testing rendering context to provide hit testing results.</param>
        protected internal virtual void OnContextProvided(RenderingContext context, RenderingContext hitContext)
		{
			// Render returns early until a main context arrives here or through AttachToChart or
			// the Prep*Surface methods.
			this.Context = context;
			this.HitContext = hitContext;
		}

        private Rect _viewport;

        /// <summary>
		/// Gets or sets what part of the view's Canvas that the axis is projecting data in.
		/// </summary>
		protected internal Rect Viewport
		{
			get
			{
				return _viewport;
			}
			set
			{
				_viewport = value;
			}
		}

        protected internal Rect AlternateWindow { get; set; }

        /// <summary>
        /// Precedence is: the alternate window for alternate views, the standard rect for
        /// thumbnails, then the viewer's actual window. Empty is returned when there is no viewer.
        /// </summary>
        protected internal virtual Rect WindowRect
        {
            get
            {
                if (this.IsAlternateView)
                {
                    return this.AlternateWindow;
                }
                else if (this.IsThumbnailView)
                {
                    return Infragistics.Controls.SeriesViewer.StandardRect;
                }
                else if (this.Model.SeriesViewer != null)
                {
                    return this.Model.SeriesViewer.ActualWindowRect;
                }
                else
                {
                    return Rect.Empty;
                }
            }
        }
        
        private bool _isThumbnailView;

        /// <summary>
        /// Gets or sets whether or not this view is a thumbnail renderer.
        /// </summary>
        public bool IsThumbnailView
	    {
		    get
		    {
			    return _isThumbnailView;
		    }
		    set
		    {
			    _isThumbnailView = value;
		    }
	    }

        internal void DetachFromChart(SeriesViewer oldSeriesViewer)
        {
            // A null old viewer means nothing was registered, so nothing is unregistered. The
            // model's thumbnail view is removed from its own scheduler alongside this view.
            if (oldSeriesViewer != null)
            {
                this.CurrentScheduler.UnRegister(this);
                if (this.Model.ThumbnailView != null)
                {
                    this.Model.ThumbnailView.CurrentScheduler.UnRegister(this.Model.ThumbnailView);
                }
            }
        }

        protected internal CanvasRenderScheduler CurrentScheduler { get; set; }

        internal void AttachToChart(SeriesViewer newSeriesViewer)
        {
            // Attaching to a null viewer does nothing.
            if (newSeriesViewer != null)
            {
			    // The context is read from Model.SeriesViewer, not from the argument, so the model
			    // must already point at the new viewer. Overlay series draw on the overlay context
			    // under the overlay scheduler, and all others on the main context.
			    if (this.Model.UseOverlayScheduler)
			    {
                    this.Context = this.Model.SeriesViewer.View.OverlayContext;
                    newSeriesViewer.View.OverlayScheduler.Register(this);
                    CurrentScheduler = newSeriesViewer.View.OverlayScheduler;
			    }
			    else
			    {
                    this.Context = this.Model.SeriesViewer.View.MainContext;
                    newSeriesViewer.CanvasRenderScheduler.Register(this);
                    CurrentScheduler = newSeriesViewer.CanvasRenderScheduler;
			    }
                // The thumbnail view is registered with the thumbnail scheduler and marked dirty,
                // so the thumbnail redraws for the new viewer.
                if (this.Model.ThumbnailView != null)
                {
                    newSeriesViewer.ThumbnailCanvasRenderScheduler.Register(this.Model.ThumbnailView);
                    this.Model.ThumbnailView.CurrentScheduler = newSeriesViewer.ThumbnailCanvasRenderScheduler;
                    this.Model.ThumbnailView.MakeDirty();
                }
                if (this.Model.IsInteractivityLoaded)
                {
                    // Each alternate view held by the interaction manager is registered with the
                    // alternate-view scheduler and queued for rendering.
                    foreach( string key in this.Model.SeriesInteractionManager.AlternateViews.Keys )
                    {
                        newSeriesViewer.AlternateViewRenderScheduler.Register(this.Model.SeriesInteractionManager.AlternateViews[key]);
                        this.Model.SeriesInteractionManager.AlternateViews[key].CurrentScheduler = newSeriesViewer.AlternateViewRenderScheduler;
                        this.Model.SeriesInteractionManager.AlternateViews[key].MakeDirty();
                    }
                }
                // Must come after CurrentScheduler is assigned, because MakeDirty schedules
                // through it.
                this.MakeDirty();
            }
        }
        #endregion

        #region PostRender

        public void PostRender()
	    {
	        this.PostRenderOverride();
	    }

	    /// <summary>
	    /// Empty hook run after a render through PostRender; derived views add follow-up work here.
	    /// </summary>
	    protected virtual void PostRenderOverride()
	    {
            
	    }

	    #endregion

        #region Accessibility Support

        internal virtual DataContext GetDataContextByIndex(int itemIndex)
        {
            return null;
        }

        #endregion // Accessibility Support

	    #region Methods - Visual Exporting


	    /// <summary>
	    /// Points the model's thumbnail view, not this view, at the export surface.
	    /// </summary>
	    internal void PrepSurface(RenderSurface surface)
	    {
		    this.Model.ThumbnailView.Context = surface.Surface;
	    }

	    protected internal virtual void ExportViewShapes(Object svd)
	    {
	    }

	    #endregion

        #region Methods - Legends


        internal void UpdateLegendItemVisual()
        {
            // Legend updates are skipped while DuringInit is set.
            if (DuringInit)
            {
                return;
            }
	        if (this.Model.SeriesViewer != null)
	        {
                LegendBase legend = null;
                // A legend set on the series wins over the viewer's legend.
                if (this.Model.Legend != null)
                {
                    legend = this.Model.Legend;
                }
                else
                {
                    legend = this.Model.SeriesViewer.Legend;
                }

		        // Only an item the legend already contains is refreshed.
		        if (legend != null &&
			        this.Model.LegendItem != null &&
			        legend.ContainsChild(this.Model.LegendItem))
		        {
                    // SkipDetachCleanup is raised only for the duration of the update and lowered
                    // right after.
                    this.Model.CurrentLegendBadge.SkipDetachCleanup = true;
                    legend.View.ViewManager.UpdateLegendItem((UI.ContentControl)this.Model.LegendItem, this.Model.CurrentLegendBadgeRenderingContext, this.Model.CurrentLegendBadgeRenderingContext.GetUnderlyingContext());
                    this.Model.CurrentLegendBadge.SkipDetachCleanup = false;
		        }
	        }
        }

        /// <summary>
        /// Must be public since it is called by view manager. Allows us to respond to Visibility physical property changes.
        /// </summary>
        public void OnLegendItemVisibilityChanged()
        {
            // The same legend is passed as both old and new, so the items are re-checked against
            // the current legend.
            this.Model.AssertLegendItems(this.Model.ActualLegend, this.Model.ActualLegend);
        }


	    internal void OnTitlePropertyChanged()
	    {
			this.UpdateLegendItemVisual();



		}


        #endregion //Methods - Legends



        public void GetViewInfo(out Rect viewportRect, out Rect windowRect)
        {
            viewportRect = Viewport;
            windowRect = this.WindowRect;
        }

        internal bool HasSurface()
        {
            return this.Context != null;
        }

        /// <summary>
        /// Returns or sets whether or not the series is visible.
        /// </summary>
        protected bool IsVisible { get; set; }

        /// <summary>
        /// Called when the visibility of the series has changed.
        /// </summary>
        public virtual void VisibilityChanged()
        {
            // Any Visibility other than Visible hides the view, which turns off both the hit and
            // the main drawing passes.
            this.IsVisible = this.Model.Visibility == UI.Visibility.Visible;
            MakeDirty();
        }

        internal void RemoveToolTipFromCurrentParent()
        {
            this.Model.SeriesInteractionManager.RemoveToolTipFromCurrentParent(this.Model);
        }
 

        /// <summary>
        /// Applies the default settings for drop-shadow for the series.
        /// </summary>
        protected virtual void ApplyDropShadowDefaultSettings()
        {
            IGColor shadowColor = new IGColor();
            // Defaults used by OnInit: a semi-transparent grey, blur 5 and an offset of 5 pixels
            // right and down.
            shadowColor.ColorString = "rgba(95,95,95,0.5)";
            Model.ShadowColor = shadowColor;
            Model.ShadowBlur = 5.0;
            Model.ShadowOffsetX = 5.0;
            Model.ShadowOffsetY = 5.0;
        }

        internal void HandleIsDropShadowEnabledChanged()
        {
            
        }

	    public void PreRender()
	    {
	        // Thumbnail views and views without a viewer do not resize the viewer before
	        // rendering.
	        if (this.Model.SeriesViewer != null)
	        {
	            if (!this.IsThumbnailView)
	            {
	                this.Model.SeriesViewer.EnsureCorrectSize();
	            }
	        }
	    }



	    public bool IsValid()
	    {
	        return true;
	    }


        public bool DuringInit { get; set; }




        public bool IsAlternateView { get; set; }

        /// <summary>
        /// Unlike PrepSurface, this sets this view's own main context.
        /// </summary>
        public void PrepAltSurface(RenderSurface surface)
        {
            this.Context = surface.Surface;
        }

        public string AlternateViewIdentifier { get; set; }

	    internal DataTemplate ResolveLegendItemTemplate(StandardLegendItems type_)
	    {
		    return LegendTemplates.ResolveLegendItemTemplate(type_);
	    }
    }
}
