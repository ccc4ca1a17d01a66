/*
 * Defines the abstract base for a layer: it pairs a layer description with a view, forwards
 * measure and arrange invalidation to that view, and leaves the actual measure and arrange work to
 * subclasses. The generic subclass adds a view model that is checked with ValidateNotNull before
 * it is stored. Both the description and the view are fixed once the constructor has run.
 */
using System;
using Infragistics.Portable;
using Infragistics.Win;

namespace Infragistics.Controls.Primitives
{
    internal abstract class ElementLayer : IDisposable
    {
        #region Member Variables

        /// <summary>
        /// Fixed at construction. ElementLayerContainer.GetLayerView compares this object by
        /// reference, and ElementLayerManager keys its layers by the object's Identifier.
        /// </summary>
        private readonly ElementLayerInfo _layerInfo;
        private readonly IElementLayerView _view;

        #endregion //Member Variables

        #region Constructor

        internal ElementLayer(ElementLayerInfo layerInfo, IElementLayerView view)
        {
			CoreUtilities.ValidateNotNull(layerInfo);
			CoreUtilities.ValidateNotNull(view);

            _layerInfo = layerInfo;
            _view = view;
        }

        #endregion // Constructor

        #region Properties

        #region Public Properties

        #endregion //Public Properties	
    
        #region Internal Properties

        internal ElementLayerInfo LayerInfo  { get { return _layerInfo; } }
        
        protected internal IElementLayerView View { get { return _view; } }
        
        #endregion //Internal Properties	
    
        #endregion //Properties	

        #region Methods
        
        #region Internal Methods

        /// <summary>
        /// By default this only forwards to the view. PlfElementLayerView turns both invalidate
        /// calls into the same dirty-children request on its panel.
        /// </summary>
        protected internal virtual void InvalidateArrange()
        {
            _view.InvalidateArrange();
        }

        protected internal virtual void InvalidateMeasure()
        {
            _view.InvalidateMeasure();
        }

        /// <summary>
        /// ElementLayerPanel.PositionChildElements calls this right after MeasureOverride, passing
        /// the panel's own size, and ignores the rect that comes back.
        /// </summary>
        protected internal abstract Rect ArrangeOverride(Size finalSize);

        /// <summary>
        /// PlfElementLayerView.Measure and ElementLayerPanel.PositionChildElements call this.
        /// RendererElementLayer also creates its renderer here on the first call.
        /// </summary>
        protected internal abstract Size MeasureOverride(Size availableSize);
        #endregion //Internal Methods

        #region Dispose

        /// <summary>
        /// Empty here. ElementLayerManager.ClearLayers calls it after removing the layer from the
        /// container and before detaching the view.
        /// </summary>
        public virtual void Dispose()
        {
            
        }

        #endregion //Dispose

        #endregion //Methods
    }

    /// <summary>
    /// Defines a layer of elements that will be managed by an <see cref="ElementLayerManager"/>.
    /// This will *not* contain the individual elements that belong to the layer.
    /// </summary>
    internal abstract class ElementLayer<TViewModel> : ElementLayer
        where TViewModel : class
    {
        #region Member Variables

        private readonly TViewModel _viewModel;

        #endregion //Member Variables

        #region Constructor

        /// <summary>
        /// The argument order differs from the base constructor: this takes view model, view, info,
        /// while the base takes info, view.
        /// </summary>
        protected ElementLayer(TViewModel viewModel, IElementLayerView view, ElementLayerInfo layerInfo) :
            base(layerInfo, view)
        {
            CoreUtilities.ValidateNotNull(viewModel);

            _viewModel = viewModel;
        }

        #endregion // Constructor

        #region Properties

        #region Public Properties

        public TViewModel ViewModel { get { return _viewModel; } }
        
        #endregion //Public Properties	
    
        #endregion //Properties	
    }

}
