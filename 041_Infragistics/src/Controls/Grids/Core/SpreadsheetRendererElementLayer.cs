/*
 * Base for spreadsheet render layers: passes the view model, view and layer info to the generic
 * RendererElementLayer over ISpreadsheetGraphics and requires each subclass to supply the
 * RenderCache it draws with.
 */
namespace Infragistics.Controls.Grids.Core
{
	internal abstract class SpreadsheetRendererElementLayer<TViewModel> : Infragistics.Controls.Primitives.RendererElementLayer<TViewModel, ISpreadsheetGraphics>
		where TViewModel : class
	{
		#region Constructor
		
		protected SpreadsheetRendererElementLayer(TViewModel control, Infragistics.Controls.Primitives.IRendererElementLayerView<TViewModel, ISpreadsheetGraphics> view, Infragistics.Controls.Primitives.ElementLayerInfo layerInfo)
			: base(control, view, layerInfo)
		{ }

		#endregion //Constructor

		#region ISpreadsheetLayer Members

		internal abstract SpreadsheetRenderCache RenderCache { get; }

		#endregion //ISpreadsheetLayer Members
	}
}
