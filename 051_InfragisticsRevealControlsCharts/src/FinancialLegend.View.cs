using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using Infragistics.Reveal;

namespace Infragistics.Reveal.Controls.Charts
{
	/// <summary>
	/// Legend view for the financial chart: item visuals are placed in a wrapping panel so they
	/// flow onto new rows when space runs out.
	/// </summary>
	internal class FinancialLegendView : LegendBaseView
	{
		#region Construction

		public FinancialLegendView(FinancialLegend model)
			: base(model)
		{
		}

		#endregion

		#region Constants

		internal const string PanelElementName = "panel";

		#endregion

		#region Properties

		internal WrapPanel Panel { get; set; }

		///// <summary>
		///// Removes the visual of a given item from the panel
		///// </summary>
		///// <param name="item"></param>
		internal void RemoveItemVisual(object item)
		{
			// Until the panel exists, removal is skipped and item events stay attached.
			if (this.Panel == null) { return; }
			// remove itemVisual
			var itemVisual = (UIElement)item;
			this.RemoveItemEvents(itemVisual);
			this.Panel.Children.Remove(itemVisual);
		}
		///// <summary>
		///// Adds the visual for a given item to the panel's children
		///// </summary>
		///// <param name="item"></param>
		internal void AddItemVisual(object item)
		{
			// Before the panel exists the item is neither shown nor wired for events; it is not
			// kept for later.
			if (this.Panel == null) { return; }
			// Items must be UIElements, or the cast throws.
			var itemVisual = (UIElement)item;
			this.AttachItemEvents(itemVisual);
			this.Panel.Children.Add(itemVisual);
		}

		#endregion
	}
}
