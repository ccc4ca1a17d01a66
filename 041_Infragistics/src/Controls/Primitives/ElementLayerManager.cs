using System;
using System.Collections.Generic;
using System.Linq;

namespace Infragistics.Controls.Primitives
{
    /// <summary>
    /// Builds the layers from a factory, orders them by z-index constraints, and attaches them to a
    /// container.
    /// </summary>
    internal class ElementLayerManager<TViewModel>
        where TViewModel : class
    {
        #region Member Variables

        private readonly TViewModel _owner;
        private readonly Func<TViewModel, List<ElementLayer<TViewModel>>> _layerCreator;
        private Dictionary<string, ElementLayer<TViewModel>> _layersById = new Dictionary<string, ElementLayer<TViewModel>>(ElementLayerInfo.IdComparer);
        private IElementLayerContainer<TViewModel> _layerContainer;
        private List<ElementLayer<TViewModel>> _layers = new List<ElementLayer<TViewModel>>();

        #endregion //Member Variables
        
        #region Constructor

        public ElementLayerManager(TViewModel owner, Func<TViewModel, List<ElementLayer<TViewModel>>> layerCreator)
        {
			CoreUtilities.ValidateNotNull(owner);
			CoreUtilities.ValidateNotNull(layerCreator);

            _owner = owner;
            _layerCreator = layerCreator;
        }

        #endregion //Constructor

        #region Properties

        /// <summary>
        /// Returns the container that holds the <see cref="ElementLayer"/> objects. The container is the panel that 
        /// gets put on top of the control area that should contain it's layers.
        /// </summary>
        internal IElementLayerContainer<TViewModel> Container
        {
            get { return _layerContainer; }
        }

        #endregion //Properties

        #region Methods

        #region Internal
        /// <summary>
        /// Returns an <see cref="ElementLayer"/> based on the supplied <see cref="ElementLayerInfo"/>. May return null if the info is not found.
        /// </summary>
        /// <param name="info"></param>
        /// <returns></returns>
        public ElementLayer<TViewModel> GetLayer(ElementLayerInfo info)
        {
			CoreUtilities.ValidateNotNull(info, "info");

            ElementLayer<TViewModel> layer = null;

            // Returns null when no layer with this identifier exists, for example before a
            // container has been set.
            if (_layersById.TryGetValue(info.Identifier, out layer))
                return layer;

            // if no layer was passed back, there has been some kind of error
            return null;
        }

        /// <summary>
        /// Invalidates all of the <see cref="ElementLayer"/> for <see cref="IElementLayerView.InvalidateMeasure"/>.
        /// </summary>
        public void InvalidateMeasure(Func<ElementLayerInfo, bool> match = null)
        {
            foreach (ElementLayer<TViewModel> layer in _layers)
            {
                if (match == null || match(layer.LayerInfo))
                    layer.InvalidateMeasure();
            }
        }

        #endregion //Internal

        #region Private

        /// <summary>
        /// The old layers are cleared against the previous container before the new one is stored,
        /// so they are removed from the container that actually holds them.
        /// </summary>
        internal void InitializeContainer(IElementLayerContainer<TViewModel> layerContainer)
        {
            this.ClearLayers();

            _layerContainer = layerContainer;

            this.InitializeLayers();
        }
        
        private void ClearLayers()
        {
            // Copies the layers first so the list can be cleared before the layers are disposed
            // and detached.
            var layersClone = _layers.ToArray();
            _layers.Clear();
            _layersById.Clear();

            foreach (ElementLayer<TViewModel> layer in layersClone)
            {
                // Assumes a container is present whenever layers exist.
                _layerContainer.RemoveChild(layer);

                layer.Dispose();
                layer.View.Detach(layer);
            }
        }

        private void InitializeLayers()
        {
            // start fresh
            this.ClearLayers();

            if (_layerContainer == null)
                return;

            //create the layers to get the ordering
            List<ElementLayer<TViewModel>> layersToSort = _layerCreator(_owner);

            //map the layers by the key
            var layersById = layersToSort.ToDictionary(l => l.LayerInfo.Identifier);

            //get the relevant ordering info
            var orderingMap = layersToSort.Select(l => l.LayerInfo.ZIndexPositioning).Cast<ISupportPositioning>().ToList();
            bool sortClean;

            foreach (var layer in layersById)
                _layersById[layer.Key] = layer.Value;

            //sort the layers
            PositionSorter.Sort(orderingMap, out sortClean);

            // Layers are added in reverse sorted order, so the child added last is the first item
            // after sorting. A layer added later sits above earlier ones.
            for (int i = orderingMap.Count - 1; i >= 0; --i)
            {
                //using the sorted ordering info, add the layers in the proper z-ordering
                var info = (ElementLayerInfo.ElementOrderInfo)orderingMap[i];
                var layer = _layersById[info.Key];

                _layers.Add(layer);
                layer.View.Attach(layer);
                _layerContainer.AddChild(layer);
            }
        }

        #endregion //Private

        #endregion //Methods
    }
}
