/*
 * Binds a spreadsheet scroll region to a layer-container element, whose base class forwards mouse
 * and capture events to the SpreadsheetScrollRegionInteractionManager created here. The
 * constructor sets PrimaryContext to the region's external object after the base constructor has
 * already stored the view and built the manager.
 */
using Infragistics.Win.PropertyChanged;
using Infragistics.Controls.Grids.Core;
using Infragistics.Win.DynamicUIElements;
using Infragistics.Win;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinSpreadsheet.UIElements
{
	internal class SpreadsheetScrollRegionUIElement : SpreadsheetLayerContainerUIElement<Infragistics.Controls.Grids.Core.SpreadsheetScrollRegion>
	{
		#region Constructor

		internal SpreadsheetScrollRegionUIElement(SpreadsheetAreaUIElement parent, Infragistics.Controls.Grids.Core.SpreadsheetScrollRegion scrollRegion)
			: base( parent, scrollRegion )
		{
			this.PrimaryContext = ((Infragistics.Portable.Runtime.IWidgetInternalObject)scrollRegion).ExternalObject;
		}

		#endregion Constructor

		#region CreateInteractionManager

		internal override Infragistics.Controls.Grids.Core.SpreadsheetInteractionManager<Infragistics.Controls.Grids.Core.SpreadsheetScrollRegion> CreateInteractionManager()
		{
			return new SpreadsheetScrollRegionInteractionManager(this.View, this);
		}

		#endregion CreateInteractionManager
	}
}
