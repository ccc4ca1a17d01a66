/*
 * Hosts element layers inside a UIElement tree. ElementLayerContainer keeps its layers in a list,
 * mirrors each layer's panel in ChildElements, and stretches every panel to its own rect so the
 * layers overlap. PlfElementLayerView owns a private ElementLayerPanel that serves as the layer's
 * UIElement; when that panel is positioned, it measures and then arranges the attached layer at
 * the panel's size. The ToView extensions recover these UIElements by casting, so they only work
 * when the container is an ElementLayerContainer and the layer's view is a PlfElementLayerView.
 * Until a layer is attached to a view, measuring and positioning skip it because Layer is null.
 */
using System.Collections.Generic;
using Infragistics.Controls.Grids.Core;
using Infragistics.Controls.Primitives;
using Infragistics.ObjectModel;
using Infragistics.Portable;
using Infragistics.Win;

namespace Infragistics.Controls.Primitives
{
    internal static class ElementLayerExtensions
    {
        #region Public Methods

        #region ToView

        /// <summary>
        /// This is an explicit cast, so it throws InvalidCastException unless the container object
        /// is itself a UIElement.
        /// </summary>
        public static UIElement ToView(this IElementLayerContainer container)
        {
            return (UIElement)container;
        }

        /// <summary>
        /// Casts to the concrete container type, which converts implicitly to UIElement because the
        /// container derives from it.
        /// </summary>
        public static UIElement ToView<T>(this IElementLayerContainer<T> container) where T : class
        {
            return (ElementLayerContainer<T>)container;
        }

        /// <summary>
        /// Returns the ElementLayerPanel created by the layer's view, not the layer object itself.
        /// </summary>
        public static UIElement ToView<T>(this ElementLayer<T> layer) where T : class
        {
            return ((PlfElementLayerView<T>)layer.View).View;
        }

        #endregion //ToView

        #endregion
    }

    internal class ElementLayerContainer<TViewModel>
        : UIElement, IElementLayerContainer<TViewModel>
        where TViewModel : class
    {
        #region Member Variables

        /// <summary>
        /// Holds the layers in insertion order. PositionChildElements rebuilds ChildElements from
        /// this list, so the panels keep the same order.
        /// </summary>
        private List<ElementLayer<TViewModel>> _children;

        #endregion //Member Variables

        #region Constructor

        internal ElementLayerContainer(UIElement parent)
            : base(parent)
        {
            _children = new List<ElementLayer<TViewModel>>();
        }

        #endregion //Constructor
        
        #region Base Class Overrides

        protected override void DrawBackColor(ref UIElementDrawParams drawParams)
        {
            // do nothing for the background
        }

        /// <summary>
        /// Clears and refills ChildElements on every layout pass so it matches _children, then
        /// gives each panel the container's whole rect. For example, a container at (0,0,400,300)
        /// makes every layer panel 400×300.
        /// </summary>
        protected override void PositionChildElements()
        {
            var children = this.ChildElements;
            children.Clear();

            foreach (var child in _children)
            {
                children.Add(child.ToView());
                child.ToView().Rect = this.Rect;
            }
        }

        #endregion // Base Class Overrides

        #region BaseXamDataContainer Members

        protected override bool DelegateMousePanningToParent
        {
            get { return true; }
        }

        #endregion

        #region Internal Methods

        /// <summary>
        /// Returns null when no layer holds this exact info object. A different ElementLayerInfo
        /// with the same identifier does not match.
        /// </summary>
        internal UIElement GetLayerView(ElementLayerInfo layerInfo)
        {
            foreach (var layer in _children)
            {
                // layer infos are compared by reference
                if (layerInfo == layer.LayerInfo)
                {
                    return layer.ToView();
                }
            }

            return null;
        }

        /// <summary>
        /// Measures each layer in list order through its view. Each view clears its panel's
        /// children before calling the layer's MeasureOverride.
        /// </summary>
        internal void Measure(Size size)
        {
            foreach (var child in _children)
            {
                ((PlfElementLayerView<TViewModel>)child.View).Measure(size);
            }
        }
        #endregion

        #region IElementLayerContainer Members

        /// <summary>
        /// Sets the container as the panel's parent first, then records the layer and adds its
        /// panel to ChildElements.
        /// </summary>
        public void AddChild(ElementLayer<TViewModel> layer)
        {
            ((PlfElementLayerView<TViewModel>)layer.View).SetParent(this);
            _children.Add(layer);
            this.ChildElements.Add(layer.ToView());            
        }

        public void RemoveChild(ElementLayer<TViewModel> layer)
        {
            _children.Remove(layer);
            this.ChildElements.Remove(layer.ToView());
        }

        #endregion
    }

    internal class PlfElementLayerView<TViewModel>
        : ElementLayerViewSingle
        where TViewModel : class
    {
        #region Member Variables

        /// <summary>
        /// Created once in the constructor. This panel is what View and the ToView extension
        /// return.
        /// </summary>
        private ElementLayerPanel _view;

        #endregion //Member Variables

        #region Constructor

        internal PlfElementLayerView()
        {
            _view = new ElementLayerPanel(this);
        }
        #endregion //Constructor

        #region Base Class Overrides

        /// <summary>
        /// Measure and arrange invalidation both make the same call. The flag passed is true only
        /// when the panel is not currently drawing.
        /// </summary>
        public override void InvalidateMeasure()
        {
            _view.DirtyChildElements(!_view.IsDrawing);
        }

        public override void InvalidateArrange()
        {
            _view.DirtyChildElements(!_view.IsDrawing);
        }

        #endregion //Base Class Overrides

        #region Internal Methods

        internal UIElement View
        {
            get { return _view; }
        }

        /// <summary>
        /// Returns null for any element that is not an ElementLayerPanel, including a null element.
        /// </summary>
        internal static PlfElementLayerView<TViewModel> GetLayerView(UIElement element)
        {
            var layerPanel = element as ElementLayerPanel;
            return layerPanel == null ? null : layerPanel.LayerView;
        }

        /// <summary>
        /// Clears the panel's children so the layer's MeasureOverride starts from an empty panel.
        /// The size it returns is discarded, and nothing happens when no layer is attached.
        /// </summary>
        internal void Measure(Size size)
        {
            this._view.ChildElements.Clear();

            var layer = this.Layer;
            if (layer != null)
            {
                layer.MeasureOverride(size);
            }
        }

        #endregion

        #region SetParent
        
        internal void SetParent(ElementLayerContainer<TViewModel> parent)
        {
            _view.SetParentInternal(parent);
        }

        #endregion //SetParent

        #region ElementLayerPanel

        private class ElementLayerPanel : UIElement
        {
            #region Internal Members

            internal readonly PlfElementLayerView<TViewModel> LayerView;

            #endregion //Internal Members

            internal ElementLayerPanel(PlfElementLayerView<TViewModel> layer)
            {
                this.LayerView = layer;
            }

            #region Base Class Overrides

            protected override bool DelegateMousePanningToParent
            {
                get
                {
                    return true;
                }
            }

            protected override void DrawBackColor(ref UIElementDrawParams drawParams)
            {
                // do nothing. This adds no backcolor by default
            }

            /// <summary>
            /// On each layout of the panel, clears its children, then measures and arranges the
            /// attached layer with the panel's rect size. For example, a 200×100 rect passes
            /// 200×100 to both calls.
            /// </summary>
            protected override void PositionChildElements()
            {
                this.ChildElements.Clear();

                var size = this.Rect.Size.ToPortable();

                var layer = this.LayerView.Layer;

                if (layer != null)
                {
                    layer.MeasureOverride(size);
                    layer.ArrangeOverride(size);
                }
            }

            #endregion //Base Class Overrides

            #region Internal Methods

            /// <summary>
            /// Exposes the base SetParent to the enclosing view, which reaches it through SetParent
            /// when ElementLayerContainer.AddChild runs.
            /// </summary>
            internal void SetParentInternal(UIElement element)
            {
                base.SetParent(element);
            }

            #endregion //Internal Methods
        }
        
        #endregion //ElementLayerPanel
    }
}
