/*
 * Bridges a generic layer view to its spreadsheet renderer: it creates a SpreadsheetLayerRenderer
 * bound to the view's layer, and releasing a renderer does nothing.
 */
using Infragistics.Controls.Primitives;

namespace Infragistics.Controls.Grids.Core
{
    internal class SpreadsheetElementLayerView<TViewModel> : PlfElementLayerView<TViewModel>,
        IRendererElementLayerView<TViewModel, ISpreadsheetGraphics>
        where TViewModel : class
    {
        public virtual ILayerRenderer CreateRenderer()
        {
            // The cast throws InvalidCastException unless this view's Layer is a
            // SpreadsheetRendererElementLayer of the same view-model type.
            SpreadsheetRendererElementLayer<TViewModel> layer = (SpreadsheetRendererElementLayer<TViewModel>)this.Layer;

            return new SpreadsheetLayerRenderer<TViewModel>(layer);
        }

        public virtual void ReleaseRenderer(ILayerRenderer renderer)
        {
        }
    }
}
