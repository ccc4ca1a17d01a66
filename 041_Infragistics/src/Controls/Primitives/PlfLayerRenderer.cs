/*
 * Bridges a grid rendering layer into the Win UIElement tree. Each Draw override forwards to Draw
 * with its layer type, and only the one matching the owner's LayerType renders, using graphics
 * built by the subclass's CreateGraphics. The ILayerRenderer calls tie the element to the owner's
 * view: Arrange parents and sizes it, the invalidate calls mark it for layout or repaint, and
 * OnUnloaded detaches it.
 */
namespace Infragistics.Controls.Primitives
{
    using Infragistics.Controls.Grids;
    using Infragistics.Controls.Grids.Core;
    using System.Drawing;
    using System.Collections.Generic;

    /// <summary>
    /// Renderer used to communicate with PLF implementations of layers of the grid
    /// </summary>
    internal abstract class PlfLayerRenderer<TViewModel, TGraphics> : Win.UIElement, ILayerRenderer where TViewModel : class where TGraphics : class
    {
        /// <summary>
        /// Subclasses turn the draw params into their graphics object, which Draw passes straight
        /// to Owner.Render.
        /// </summary>
        protected abstract TGraphics CreateGraphics(ref Win.UIElementDrawParams drawParams);

        internal readonly RendererElementLayer<TViewModel, TGraphics> Owner;
        /// <summary>
        /// Static in a generic class, so one converter is shared by every renderer of the same
        /// closed generic type.
        /// </summary>
        internal static readonly PixelConverter SharedPixelConverter = new PixelConverter();

        internal PlfLayerRenderer(RendererElementLayer<TViewModel, TGraphics> owner)
        {
            this.Owner = owner;
        }

        /// <summary>
        /// Force a clip region on all layers.
        /// </summary>
        protected override bool ClipSelf
        {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// Implement Region for z-order calc and clip region.
        /// </summary>
        public override System.Drawing.Region Region
        {
            get
            {
                // The owner may trim the element's rectangle for clipping before it becomes the
                // native Region.
                Portable.Rect portableRect = this.Owner.AdjustRectForClip(this.Rect.ToPortable());
                return new Region(portableRect.ToNative());
            }
        }
        private void Draw(ref Win.UIElementDrawParams drawParams, RenderLayerType layer)
        {
            // Five overrides call this, each with a different layer type. This check lets only the
            // owner's own layer type render, so a Borders layer, for example, draws only from
            // DrawBorders.
            if (layer != this.Owner.LayerType)
                return;

            Rectangle rect = this.Rect;
            this.Owner.Render(this.CreateGraphics(ref drawParams), SharedPixelConverter, rect.ToPortable(), new Portable.Point());
        }

        protected override void DrawBackColor(ref Win.UIElementDrawParams drawParams)
        {
            this.Draw(ref drawParams, RenderLayerType.Background);
        }

        protected override void DrawBorders(ref Win.UIElementDrawParams drawParams)
        {
            this.Draw(ref drawParams, RenderLayerType.Borders);
        }

        protected override void DrawForeground(ref Win.UIElementDrawParams drawParams)
        {
            this.Draw(ref drawParams, RenderLayerType.Foreground);
        }

        protected override void DrawImage(ref Win.UIElementDrawParams drawParams)
        {
            this.Draw(ref drawParams, RenderLayerType.Image);
        }

        protected override void DrawImageBackground(ref Win.UIElementDrawParams drawParams)
        {
            this.Draw(ref drawParams, RenderLayerType.ImageBackground);
        }

        protected override bool DelegateMousePanningToParent
        {
            get { return true; }
        }

        void ILayerRenderer.Arrange(Portable.Size size)
        {
            // The cast throws InvalidCastException if the owner's view is not a
            // PlfElementLayerView of the same view model type.
            PlfElementLayerView<TViewModel> view = (PlfElementLayerView<TViewModel>)this.Owner.View;
            Win.UIElement parent = view.View;

            this.SetParent(parent);
            parent.ChildElements.Add(this);

            var nativesize = size.ToNative();
            // The element takes the parent's top-left corner and the given size, converted to
            // native units.
            this.Rect = new Rectangle(parent.Rect.Location, nativesize);
        }

        void ILayerRenderer.InvalidateLayout()
        {
            this.DirtyChildElements(!this.IsDrawing);
        }

        void ILayerRenderer.InvalidateRender()
        {
            // Repaints are skipped while drawing is in progress and while no parent element is
            // set.
            if (!this.IsDrawing && this.parentElement != null)
                this.Invalidate();
        }

        void ILayerRenderer.Measure(Portable.Size availabelSize)
        {
        }

        void ILayerRenderer.OnUnloaded()
        {
            this.Owner.ToView().ChildElements.Remove(this);
        }
    }
}
