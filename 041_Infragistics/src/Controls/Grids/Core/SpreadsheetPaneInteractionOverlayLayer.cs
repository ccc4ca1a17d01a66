/*
 * Draws a pane's interaction overlay in the foreground render layer through
 * SpreadsheetRenderUtilities.DrawPaneInteractionOverlay. A PaneInteractionLayerObserver built for
 * the pane gets this layer's InvalidateRender as its callback. Render writes the drawing call's
 * result into the observer, and unloading disposes the observer.
 */
using Infragistics;
using Infragistics.Portable;

namespace Infragistics.Controls.Grids.Core
{
	internal class SpreadsheetPaneInteractionOverlayLayer : SpreadsheetRendererElementLayer<SpreadsheetPane>
	{
		#region Members

		private PaneInteractionLayerObserver _observer;

		#endregion //Members

		#region Constructor

		public SpreadsheetPaneInteractionOverlayLayer(SpreadsheetPane pane, Infragistics.Controls.Primitives.IRendererElementLayerView<SpreadsheetPane, ISpreadsheetGraphics> view)
			: base(pane, view, PredefinedSpreadsheetLayers.InteractionOverlay)
		{
			// The observer can request redraws through InvalidateRender until OnUnloadedOverride
			// disposes it.
			this._observer = new PaneInteractionLayerObserver(pane, this.InvalidateRender);
		}

		#endregion //Constructor

		#region Base implementation

		internal override Infragistics.Controls.Primitives.RenderLayerType LayerType
		{
			get { return Infragistics.Controls.Primitives.RenderLayerType.Foreground; }
		}

		protected override void OnUnloadedOverride()
		{
			base.OnUnloadedOverride();
			this._observer.Dispose();
		}

		internal override SpreadsheetRenderCache RenderCache
		{
			get { return this.ViewModel.Owner.RenderCache; }
		}

		internal override void Render(ISpreadsheetGraphics g, PixelConverter dpi, Rect renderRect, Point elementDpiOffset)
		{
			// The draw result overwrites _hasVisuals on every render, so the observer sees only
			// the latest pass.
			this._observer._hasVisuals =
				SpreadsheetRenderUtilities.DrawPaneInteractionOverlay(this.ViewModel, g, dpi, renderRect, elementDpiOffset);
		}

		#endregion //Base Implementation
	}
}
