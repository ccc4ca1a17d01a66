/*
 * Draws a pane's invalid-data markings in the foreground render layer through
 * SpreadsheetRenderUtilities.DrawPaneInvalidData. An InvalidDataLayerObserver created for the pane
 * gets InvalidateRender as its callback and is disposed when the layer unloads. Unlike the
 * interaction overlay, Render hands nothing back to the observer.
 */
using Infragistics;
using Infragistics.Portable;

namespace Infragistics.Controls.Grids.Core
{
	internal class SpreadsheetPaneInvalidDataLayer : SpreadsheetRendererElementLayer<SpreadsheetPane>
	{
		#region Members

		private InvalidDataLayerObserver _observer;

		#endregion //Members

		#region Constructor

		public SpreadsheetPaneInvalidDataLayer(SpreadsheetPane pane, Infragistics.Controls.Primitives.IRendererElementLayerView<SpreadsheetPane, ISpreadsheetGraphics> view)
			: base(pane, view, PredefinedSpreadsheetLayers.InvalidData)
		{
			this._observer = new InvalidDataLayerObserver(pane, this.InvalidateRender);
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
			// Base cleanup runs first, then the observer that was given InvalidateRender is
			// disposed.
			this._observer.Dispose();
		}

		internal override SpreadsheetRenderCache RenderCache
		{
			get { return this.ViewModel.Owner.RenderCache; }
		}

		internal override void Render(ISpreadsheetGraphics g, PixelConverter dpi, Rect renderRect, Point elementDpiOffset)
		{
			SpreadsheetRenderUtilities.DrawPaneInvalidData(this.ViewModel, g, dpi, renderRect, elementDpiOffset);
		}

		#endregion //Base Implementation
	}
}
