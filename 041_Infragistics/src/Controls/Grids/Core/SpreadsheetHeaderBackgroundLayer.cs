/*
 * Paints the background of a row or column header strip as a background render layer and hands the
 * drawing to the shared header-background routine for its scroll region. Repaints come from a
 * separate observer that calls this layer's InvalidateRender when relevant state changes. The
 * observer is created with the layer and disposed when the layer unloads.
 */
namespace Infragistics.Controls.Grids.Core
{
    using Infragistics;
    using Infragistics.Controls.Grids;
    using Infragistics.Controls.Grids.Primitives;
    using Infragistics.Controls.Primitives;
    using Infragistics.Documents.Excel;
    using Infragistics.Win;
    using System;
    using System.Runtime.CompilerServices;

    internal class SpreadsheetHeaderBackgroundLayer : SpreadsheetRendererElementLayer<SpreadsheetScrollRegion>
    {
        private SpreadsheetHeaderBackgroundObserver _observer;

        public SpreadsheetHeaderBackgroundLayer(SpreadsheetScrollRegion rowOrColumn, IRendererElementLayerView<SpreadsheetScrollRegion, ISpreadsheetGraphics> view) : base(rowOrColumn, view, PredefinedSpreadsheetLayers.CellBackgrounds)
        {
            // The observer hooks the region as it is built, so the layer listens from construction
            // onward.
            this._observer = new SpreadsheetHeaderBackgroundObserver(rowOrColumn, new Action(this.InvalidateRender));
        }

        internal override RenderLayerType LayerType
        {
            get
            {
                return RenderLayerType.Background;
            }
        }

        protected override void OnUnloadedOverride()
        {
            base.OnUnloadedOverride();
            // Unhooks the observer from the region so no more invalidations reach the unloaded
            // layer.
            this._observer.Dispose();
        }

        internal override void Render(ISpreadsheetGraphics g, PixelConverter dpi, Portable.Rect rect, Portable.Point elementDpiOffset)
        {
            SpreadsheetRenderUtilities.DrawHeaderBackground(base.ViewModel, g, dpi, rect, elementDpiOffset);
        }

        internal override SpreadsheetRenderCache RenderCache
        {
            get
            {
                return base.ViewModel.SheetPaneOwner.RenderCache;
            }
        }
    }
}
