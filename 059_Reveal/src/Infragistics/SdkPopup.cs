/*
 * Three popup cell types (list, drill-item and switch) each override the icon factory to return an
 * SdkImageIconView built from the cell's own ContextId, keeping their base class behaviour
 * otherwise.
 */
using System.Windows.Controls;
using System.Windows;

namespace Infragistics
{
	internal class SdkPopupListViewCell : CPPopupListViewCell
	{
		public SdkPopupListViewCell(string contextId, string identifier) : base(contextId, identifier)
		{
		}

		protected override PathIconView CreateIconView()
		{
			SdkImageIconView view = new SdkImageIconView(this.ContextId);
			// The accessibility name is "icon" plus the context id, so each list cell's icon gets
			// a name tied to its context.
			UIUtility.SetAccessibilityName(view, "icon" + this.ContextId);
			return view;
		}
	}

	internal class SdkPopupListViewDrillItemCell : CPPopupListViewDrillItemCell
	{
		public SdkPopupListViewDrillItemCell(string contextId, string identifier) : base(contextId, identifier)
		{
		}

		protected override PathIconView CreateIconView()
		{
			// Unlike the list cell, no accessibility name is set on this icon.
			return new SdkImageIconView(this.ContextId);
		}
	}

	internal class SdkPopupSwitchViewCell : CPPopupSwitchViewCell
	{
		public SdkPopupSwitchViewCell(string contextId, string identifier) : base(contextId, identifier)
		{
		}

		protected override PathIconView CreateIconView()
		{
			return new SdkImageIconView(this.ContextId);
		}
	}
}
