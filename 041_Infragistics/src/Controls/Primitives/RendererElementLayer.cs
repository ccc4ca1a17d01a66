/*
 * Base for layers that draw through an ILayerRenderer obtained from their view. The first
 * MeasureOverride creates the renderer, and every layout pass after that measures and arranges it.
 * Dispose hands the renderer back to the view, unloads it and then calls OnUnloadedOverride.
 * ArrangeOverride relies on MeasureOverride having run first, which is the order ElementLayerPanel
 * uses. Subclasses supply the layer type and Render, which draws into a TGraphics.
 */
using Infragistics.Portable;
using Infragistics.Win;

namespace Infragistics.Controls.Primitives
{
    internal abstract class RendererElementLayer<TViewModel, TGraphics> : ElementLayer<TViewModel>
        where TViewModel : class
        where TGraphics : class
    {
        #region Member Variables

        /// <summary>
        /// Stays null until the first MeasureOverride. The invalidate helpers and Dispose check for
        /// null.
        /// </summary>
        ILayerRenderer _renderer;

        #endregion //Member Variables

        #region Constructor

        /// <summary>
        /// The view is stored through the base as IElementLayerView and cast back to
        /// IRendererElementLayerView when the renderer is created or released.
        /// </summary>
        protected RendererElementLayer(TViewModel control, IRendererElementLayerView<TViewModel, TGraphics> view, 
            ElementLayerInfo layerInfo)
            : base(control, view, layerInfo)
        { }

        #endregion // Constructor
       
        #region Methods

        #region Protected Methods

        /// <summary>
        /// Always places the layer at the origin with the full final size. For example, 300×200
        /// gives Rect(0, 0, 300, 200).
        /// </summary>
        protected internal override Rect ArrangeOverride(Size finalSize)
        {
            Point position = new Point(0, 0);
            var rect = new Rect(position.X, position.Y, finalSize.Width, finalSize.Height);

            _renderer.Arrange(finalSize);

            return rect;
        }

        protected ILayerRenderer CurrentRenderer
        {
            get { return _renderer; }
        }

        /// <summary>
        /// Returns the rect unchanged by default. Subclasses may override it to adjust the rect.
        /// </summary>
        internal virtual Rect AdjustRectForClip(Rect elementRect)
        {
            return elementRect;
        }

        protected virtual void OnUnloadedOverride()
        {

        }

        /// <summary>
        /// Does nothing until a renderer exists.
        /// </summary>
        protected void InvalidateRender()
        {
            if (_renderer != null)
                _renderer.InvalidateRender();
        }

        protected void InvalidateLayout()
        {
            if (_renderer != null)
            {
                _renderer.InvalidateLayout();
            }
        }

        #endregion //Protected Methods

        #region Internal Methods

        internal abstract RenderLayerType LayerType { get; }
        internal abstract void Render(TGraphics g, PixelConverter dpi, Rect renderRect, Point elementDpiOffset);
        
        #endregion //Internal Methods

        #region Base Class Overrides

        #region Dispose

        /// <summary>
        /// Sealed, so subclasses put their cleanup in OnUnloadedOverride, which runs whether or not
        /// a renderer was ever created. The renderer is released to the view before its OnUnloaded
        /// is called.
        /// </summary>
        public sealed override void Dispose()
        {
            if (_renderer != null)
            {
                ((IRendererElementLayerView<TViewModel, TGraphics>)View).ReleaseRenderer(_renderer);
                _renderer.OnUnloaded();
            }

            OnUnloadedOverride();

        }

        #endregion //Dispose

        #region MeasureOverride

        protected internal override Size MeasureOverride(Size availableSize)
        {
            if (_renderer == null)
            {
                _renderer = ((IRendererElementLayerView<TViewModel, TGraphics>)View).CreateRenderer();
            }

            _renderer.Measure(availableSize);

            // Returns a default Size whatever the renderer measured. Both callers in
            // ElementLayerContainer ignore this value.
            var rng = default(Size);

            return rng;
        }

        #endregion //MeasureOverride

        #endregion //Base Class Overrides	

        #endregion //Methods
    }
}
