using Infragistics.Portable;
using Infragistics.Win;

namespace Infragistics.Controls.Primitives
{
    internal abstract class ElementLayerView : IElementLayerView
    {
        protected ElementLayerView()
        {
        }

        #region IElementLayerView Members

        public abstract void Attach(ElementLayer layer);
        public abstract void Detach(ElementLayer layer);
        public abstract void InvalidateMeasure();
        public abstract void InvalidateArrange();
        #endregion
    }

    /// <summary>
    /// When an ElementLayerView sits on top of only one layer,
    /// it can use this base class to attach to the layer
    /// and return it through a <see cref="ElementLayerViewSingle.Layer"/> property.
    /// </summary>
    internal abstract class ElementLayerViewSingle : ElementLayerView
    {
        #region Base class overrides

        public override void Attach(ElementLayer layer)
        {
            _layer = layer;
        }

        public override void Detach(ElementLayer layer)
        {
            _layer = null;
        }

        #endregion

        #region Private Fields

        private ElementLayer _layer;

        #endregion // Private Fields

        #region Protected Properties

        /// <summary>
        /// Null until Attach is called and again after Detach. Callers have to check for null.
        /// </summary>
        protected internal ElementLayer Layer
        {
            get { return _layer; }
        }

        #endregion // Protected Properties

    }

}
