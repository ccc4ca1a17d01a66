/*
 * Renders a spreadsheet layer by building its drawing surface from the owner layer's render cache.
 * Each CreateGraphics call hands the cache's short-term disposables to the draw params and wraps
 * the GDI+ Graphics for WinForms.
 */
using System;
using SysMath = System.Math;
using System.Drawing;
using Infragistics.Controls.Primitives;

namespace Infragistics.Controls.Grids.Core
{
    internal class SpreadsheetLayerRenderer<TViewModel> : PlfLayerRenderer<TViewModel, ISpreadsheetGraphics>
        where TViewModel : class
    {
        internal SpreadsheetLayerRenderer(SpreadsheetRendererElementLayer<TViewModel> owner)
            : base(owner)
        {
        }

        protected override ISpreadsheetGraphics CreateGraphics(ref Win.UIElementDrawParams drawParams)
        {
            SpreadsheetRenderCache cache = ((SpreadsheetRendererElementLayer<TViewModel>)this.Owner).RenderCache;

            // The draw object takes the short-term cache as a disposable resource, so its lifetime
            // is tied to the current draw pass rather than to this renderer.
            drawParams.draw.AddDisposableResource(cache.GetShortTermDisposableCache());

            return new WinFormsSpreadsheetGraphics(drawParams.Graphics, (Win.UltraWinSpreadsheet.WfSpreadsheetRenderCache)cache);
        }
    }
}
