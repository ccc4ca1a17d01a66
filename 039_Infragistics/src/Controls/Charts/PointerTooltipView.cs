/*
 * Draws a pointer tooltip, which is a styled box with an optional pointer polygon and outline, and
 * keeps it positioned beside the model's content. Render builds two containers on first use
 * through the two factory delegates: a rendering container, and a grouped container that holds it.
 * Render then syncs the grouped container's children with the model content, positions it, and
 * shows it. Drawing itself happens in Container_Invalidated, which resizes the canvas when the box
 * size changes, paints the box and pointer, and updates the host form's region when the shape
 * moves. DismissContainer unhooks the handlers and destroys both containers, so the next Render
 * builds fresh ones.
 */
using System;
using Infragistics.Portable;
using Infragistics.Portable.Components.UI;
using Infragistics.Portable.Graphics.Media;
using Infragistics.Portable.Graphics.Shapes;
using Infragistics.Portable.Runtime;
using Infragistics.Win.DataVisualization;
using Shape = Infragistics.Portable.Graphics.Shapes.Shape;
using System.ComponentModel;
using System.Windows.Forms;
using RenderingContext = Infragistics.RenderingContext;
using Rectangle = Infragistics.Portable.Graphics.Shapes.Rectangle;

namespace Infragistics.Controls.Charts
{
    [EditorBrowsable(EditorBrowsableState.Never)]
	internal class PointerTooltipView
	{
        /// <summary>
        /// The outline points from the previous draw, compared on the next draw to detect a changed
        /// pointer shape.
        /// </summary>
        private PointCollection _lastOutlineShapePoints;
        /// <summary>
        /// Whether the grouped container is currently shown, so showing and hiding each happen once
        /// per transition.
        /// </summary>
        private bool _shown;
        /// <summary>
        /// The canvas size last passed to Container.SetSize; DismissContainer resets it to 0 so a
        /// new container is always sized on its first draw.
        /// </summary>
        private int _lastCanvasWidth;
        private int _lastCanvasHeight;
        /// <summary>
        /// The box drawn last, used for change detection and returned by ExportVisualData.
        /// </summary>
        private Rectangle _lastRectangle = new Rectangle();
        private int _lastRenderWidth = -1;
        private int _lastRenderHeight = -1;
        /// <summary>
        /// ContentSizeChanged compares the desired content size against these; starting at -1 means
        /// any real size counts as changed.
        /// </summary>
        private double _currentWidth = -1.0;
        private double _currentHeight = -1.0;

		/// <summary>
		/// Replaces the model's pointer shapes with empty ones and leaves Container null, so
		/// EnsureContainers builds it on first use.
		/// </summary>
		public PointerTooltipView(PointerTooltip model)
		{
			
			
			this.Model = model;

			
			this.Model.PointerShape = new Polygon();
            this.Model.PointerOutlineShape = new Polyline();

			
			this.Container = null;
		}
        [Weak]
        private PointerTooltip Model { get; set; }

		/// <summary>
		/// availableSize is not used. Real content is padded by 1 in each dimension, for example
		/// 100x40 becomes 101x41, which matches the one-pixel inset in Render. On-demand content is
		/// returned unpadded, and no content at all gives 0x0.
		/// </summary>
		public Size GetDesiredContentSize(Size availableSize)
		{
			var content = (BaseCustomContent)this.Model.Content;
			Size size = new Size(0.0, 0.0);
            if (content == null)
            {
                if (this.Model.OnDemandContent != null)
                {
                    return this.Model.OnDemandContent.GetDesiredSize();
                }

                return size;
            }

			size = content.GetDesiredSize();
            size.Height += 1;
            size.Width += 1;
			return size;
		}



        protected RenderingContext MainContext
        {
            get;
            set;
        }

        public CustomRenderingContainer Container
        { get; set; }

        private CompositeCustomContent _groupedContainer;
        public CompositeCustomContent GroupedContainer
        {
            get { return _groupedContainer; }
            set { _groupedContainer = value; }
        }

        /// <summary>
        /// Builds the containers if needed, so callers can add to the grouped container before the
        /// first Render.
        /// </summary>
        public CompositeCustomContent GetHoldingContainer()
        {
            EnsureContainers();
            return this.GroupedContainer;
        }

        /// <summary>
        /// Runs only while Container is null. If the rendering context already has a native
        /// container, its invalidation is hooked now; otherwise ContainerProvided hooks it later.
        /// The grouped container starts hidden and holds Container as a child.
        /// </summary>
        private void EnsureContainers()
        {
            if (this.Container == null)
            {
                this.Container = this.CreateCustomRenderingContainer();
                this.MainContext = this.Container.GetRenderingContext();
                if (this.MainContext != null && this.MainContext.Container != null)
                {
                    this.MainContext.Container.Invalidated += Container_Invalidated;

                    if (this.Model.OnDemandContent != null)
                    {
                        this.Model.OnDemandContent.EnsureIndirectContainer(this.MainContext.Container, this.MainContext);
                    }
                }

                this.GroupedContainer = this.CreateRelativeToolTipContainer();
                this.MainContext.ContainerProvided += MainContext_ContainerProvided;
                this.GroupedContainer.EnsureHidden();
                this.GroupedContainer.AddChildContent(this.Container);
            }
        }

        [Weak]
        void MainContext_ContainerProvided(object sender, EventArgs e)
        {
            if (this.MainContext != null && this.MainContext.Container != null)
            {
                this.MainContext.Container.Invalidated += Container_Invalidated;
                this.MainContext.Container.Invalidate();

                if (this.Model.OnDemandContent != null)
                {
                    this.Model.OnDemandContent.EnsureIndirectContainer(this.MainContext.Container, this.MainContext);
                }
            }
        }

        /// <summary>
        /// x and y place the grouped container; the box position inside it comes from the model.
        /// </summary>
        public void Render(double x, double y)
		{
            BaseCustomContent content = (BaseCustomContent)this.Model.Content;
            this.EnsureContainers();
            this.Model.Bind();

			// A collapsed model hides the grouped container only if it was shown, and then skips
			// everything else.
			if (this.Model.Visibility == Visibility.Collapsed)
			{
                if (_shown)
                {
                    this.GroupedContainer.EnsureHidden();
                    _shown = false;
                }
				return;
			}

            // Walks backwards because removing at an index shifts later children. It keeps the
            // rendering container, and keeps the current content unless it is a CustomContent
            // flagged IsNewNativeContent, in which case it is removed and re-added below. Any
            // other child is stale and is removed.
            bool contained = false;
            for (int ci = this.GroupedContainer.GetChildContentCount() - 1; ci >= 0; ci--)
            {
                BaseCustomContent childContent = this.GroupedContainer.GetChildContentAtIndex(ci);
                if (childContent == content)
                {
                    var cc = content as CustomContent;
                    if (cc == null || !cc.IsNewNativeContent)
                    {
                        contained = true;
                        continue; 
                    }
                }
                if (childContent is CustomRenderingContainer)
                {
                    continue;
                }
                this.GroupedContainer.RemoveChildContentAtIndex(ci);
            }

            if (!contained && content != null)
            {
                this.GroupedContainer.AddChildContent(content);
            }

            #region render position content

            if (content != null)
            {
                content.EnsureShown();

                double lx = this.Model.ActualBoxTopLeftPosition.X;
                double ly = this.Model.ActualBoxTopLeftPosition.Y;

				// Insets the content one pixel into the box, so it sits inside the one-pixel
				// padding added by GetDesiredContentSize.
				lx += 1;
				ly += 1;

                content.UpdateRelativePosition(lx, ly);
            }

			#endregion

            this.GroupedContainer.UpdatePosition(x, y);

			// show
			if (this.Model.Visibility == Visibility.Visible)
			{
				// On the first show, draws once before showing so the tooltip does not appear
				// blank. If the grouped container is a TooltipProxyBase, its resolved colors
				// overwrite the style's fill and stroke, and later draws use those colors.
				if (!_shown)
				{
                    this.Container_Invalidated(null);
                    this.Container.EnsureShown();
                    this.GroupedContainer.EnsureShown();

                    var te = this.GroupedContainer as TooltipProxyBase;
                    if (te != null)
                    {
                        this.Model.PointerTooltipStyle.FillColor = new Brush { Color = te.ResolvedBackColor };
                        this.Model.PointerTooltipStyle.StrokeColor = new Brush { Color = te.ResolvedForeColor };
                    }
                    _shown = true;
				}
			}

            // Requests a redraw on every render, which reaches Container_Invalidated through the
            // hooked event.
            if (this.MainContext != null && this.MainContext.Container != null)
            {
                this.MainContext.Container.Invalidate();
            }
        }

        [Unowned]
        private void Container_Invalidated(IRenderer renderContext)
		{
			if (this.Container != null)
			{
                Portable.Point position = this.Container.CurrentPosition;

                var x = position.X;
				var y = position.Y;

                var ts = this.Model.PointerTooltipStyle;
				var strokeThickness = 1.0;
				if (ts != null)
				{
					strokeThickness = !double.IsNaN(ts.StrokeThickness) ? ts.StrokeThickness : DeviceUtils.ToPixelUnits(1.0);
				}
                int requiredWidth = (int) Math.Ceiling(this.Model.ActualBoxFullWidth + strokeThickness * 2);
                int requiredHeight = (int) Math.Ceiling(this.Model.ActualBoxFullHeight + strokeThickness * 2);

                bool sizeChanged = false;
                // A new size goes through SetSize. When the size is unchanged, the old pixels are
                // cleared instead, unless the context skips the initial clear.
                if (requiredWidth != _lastCanvasWidth || requiredHeight != _lastCanvasHeight)
                {
                    this.Container.SetSize(requiredWidth, requiredHeight);
                    _lastCanvasWidth = requiredWidth;
                    _lastCanvasHeight = requiredHeight;
                    sizeChanged = true;
                }
                else
                {
                    _lastRenderWidth = _lastCanvasWidth;
                    _lastRenderHeight = _lastCanvasHeight;

                    if (!this.MainContext.SkipInitialClear)
                    {
                        this.MainContext.ClearRectangle(0, 0, _lastCanvasWidth, _lastCanvasHeight);
                    }
                }
				

				Rectangle rect = new Rectangle();
                rect.Width = this.Model.ActualBoxWidth;
                rect.Height = this.Model.ActualBoxHeight;
                rect.CanvasLeft = this.Model.ActualBoxTopLeftPosition.X;
                rect.CanvasTop = this.Model.ActualBoxTopLeftPosition.Y;

				// Each NaN or null style value falls back to the defaults: white fill, black
				// stroke, thickness 1 and square corners.
				if (ts != null)
				{
					rect.Fill = ts.FillColor ?? new Brush { Fill = "white" };
					rect.Stroke = ts.StrokeColor ?? new Brush { Fill = "black" };
					rect.StrokeThickness = !double.IsNaN(ts.StrokeThickness) ? ts.StrokeThickness : 1.0;
					rect.RadiusX = !double.IsNaN(ts.CornerRadius) ? ts.CornerRadius : 0.0;
					rect.RadiusY = !double.IsNaN(ts.CornerRadius) ? ts.CornerRadius : 0.0;
				}
				else
				{
					rect.Fill = new Brush { Fill = "white" };
					rect.Stroke = new Brush { Fill = "black" };
					rect.StrokeThickness = 1.0;
				}

                Polygon pntr = this.Model.PointerShape;
                Polyline pline = this.Model.PointerOutlineShape;

                // The pointer reuses the box fill and stroke so the two look joined; the outline
                // stays 1 thick whatever the style says.
                pntr.Fill = rect.Fill;
                pline.Stroke = rect.Stroke;
                pline.StrokeThickness = 1;

                this.MainContext.RenderRectangle(rect);

                // The pointer is painted after the box, so it lies on top of the box where the two
                // overlap.
                if (this.Model.PointerVisibility == Visibility.Visible)
                {
                    this.MainContext.RenderPolygon(pntr);
                    this.MainContext.RenderPolyline(pline);
                }

                // On-demand content is refreshed and then painted into the same context, after the
                // box and pointer.
                if (this.Model.OnDemandContent != null)
                {
                    this.Model.OnDemandContent.EnsureUpdated();
                    this.Model.OnDemandContent.DoRender(this.MainContext, 1);
                }

                // The form region is replaced only when the canvas was resized, the outline points
                // changed, or the box moved or resized.
                if (!this.MainContext.IsRegionDirty)
                {
                    if (sizeChanged || !IsSamePoints(pline.Points, _lastOutlineShapePoints)
                        || !IsSameRectangle(rect, _lastRectangle))
                    {
                        // need to recompute the entire region if we are the first render or the canvas is scaled
                        this.MainContext.IsRegionDirty = true;
                        (this.Container.CurrentContent as Control).FindForm().Region = this.MainContext.Region;
                    }
                }
                // Stored for the comparisons on the next draw.
                _lastOutlineShapePoints = pline.Points;
                _lastRectangle = rect;
			}
		}

        /// <summary>
        /// Compares only position and size; fill, stroke and corner radius are ignored. Two nulls
        /// count as equal.
        /// </summary>
        private static bool IsSameRectangle(Rectangle rect1, Rectangle rect2)
        {
            if (object.ReferenceEquals(rect1, rect2))
            {
                return true;
            }
            if (rect1 == null || rect2 == null)
            {
                return false;
            }
            return (rect1.CanvasLeft == rect2.CanvasLeft &&
                rect1.CanvasTop == rect2.CanvasTop &&
                rect1.Height == rect2.Height &&
                rect1.Width == rect2.Width);
        }

        /// <summary>
        /// Order-sensitive, element-by-element comparison; two nulls count as equal, one null does
        /// not.
        /// </summary>
        private static bool IsSamePoints(PointCollection pc1, PointCollection pc2)
        {
            if (object.ReferenceEquals(pc1, pc2))
            {
                return true;
            }
            if (pc1 == null || pc2 == null)
            {
                return false;
            }
            int count = pc1.Count;
            if (count != pc2.Count)
            {
                return false;
            }
            for (int i = 0; i < count; i++)
            {
                if (!pc1[i].Equals(pc2[i]))
                {
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Hands the pointer shapes, the box drawn last, and the full box size anchored at the
        /// origin to the visual data manager.
        /// </summary>
        public object ExportVisualData()
        { 
            return this.Model.SeriesVisualDataManager.ExportPointerTooltipData(this.Model.PointerShape, this.Model.PointerOutlineShape, _lastRectangle,
            new Infragistics.Portable.Rect(0, 0, this.Model.ActualBoxFullWidth, this.Model.ActualBoxFullHeight));
        }

		/// <summary>
		/// The Content argument is ignored; only the model's current content is measured.
		/// </summary>
		public bool ContentSizeChanged(object Content)
		{
			double currentWidth = this._currentWidth;
			double currentHeight = this._currentHeight;
			Size desiredContentSize = GetDesiredContentSize(new Size(double.PositiveInfinity, double.PositiveInfinity));
            if (desiredContentSize.Width != currentWidth ||
                desiredContentSize.Height != currentHeight)
			{
				return true;
			}
			return false;
		}

        /// <summary>
        /// Handlers are unhooked before destruction so no redraw reaches a destroyed container. The
        /// content is hidden but kept on the model.
        /// </summary>
        public void DismissContainer()
		{
            if (this.MainContext != null)
            {
                if (this.MainContext.Container != null)
                {
                    this.MainContext.Container.Invalidated -= Container_Invalidated;
                }
                this.MainContext.ContainerProvided -= MainContext_ContainerProvided;
            }

			if (this.Container != null)
			{
                this.Container.EnsureHidden();
                this.Container.Destroy();
                this.Container = null;                
			}

            _shown = false;
            _lastCanvasWidth = 0;
            _lastCanvasHeight = 0;

            if (this.GroupedContainer != null)
            {
                this.GroupedContainer.EnsureHidden();
                this.GroupedContainer.Destroy();
                this.GroupedContainer = null;
            }

            if (this.Model.Content != null)
            {
                ((BaseCustomContent)this.Model.Content).EnsureHidden();
            }
		}

        /// <summary>
        /// Performs the same teardown as DismissContainer.
        /// </summary>
        public void Destroy()
        {
            this.DismissContainer();
        }

        /// <summary>
        /// Hides without destroying anything and keeps the handlers hooked. Because _shown is
        /// reset, the next visible Render redraws the tooltip and shows it again.
        /// </summary>
        public void Hide()
        {
            if (this.Container != null)
            {
                this.Container.EnsureHidden();
            }

            if (this.GroupedContainer != null)
            {
                this.GroupedContainer.EnsureHidden();
            }

            _shown = false;

            if (this.Model.Content != null)
            {
                ((BaseCustomContent)this.Model.Content).EnsureHidden();
            }
        }

        /// <summary>
        /// Both factories must be set before EnsureContainers first runs, because it calls them
        /// without a null check.
        /// </summary>
        public CreateCustomRenderingContainerHandler CreateCustomRenderingContainer { get; set; }
        public CreateCompositeContentHandler CreateRelativeToolTipContainer { get; set; }

        /// <summary>
        /// Has no effect.
        /// </summary>
        public void InitializeScalingRatio()
        {
        }
    }
}
