/*
 * A popup list cell that fills its background with the current theme's main background color and
 * disables itself when constructed.
 */
using CPCore.Geometry;
using CPCore.Menu;
using Infragistics.Controls.Primitives;
using System.Windows.Controls;

namespace Infragistics
{
	public class DisabledPopupCell : CPPopupListViewCell
	{
		public DisabledPopupCell(string contextId, string identifier) : base(contextId, identifier)
		{
			this.SetBackgroundColor(this.CurrentTheme.MainBackgroundColor.Native);
			this.Disable();
		}
	}
}
