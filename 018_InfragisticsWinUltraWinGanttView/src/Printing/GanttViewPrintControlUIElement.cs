/*
 * Root element of the print control. It places the Gantt chart placeholder at the top and the
 * legend strip along the bottom, each only when ShowGanttView or ShowLegend is set. The legend
 * height comes from LegendMetrics.RequiredHeight. The chart uses GanttViewHeight when that is
 * non-zero, otherwise it takes whatever height is left. The element reports itself as a print
 * element and takes its color mode from the document's PrintColorStyle.
 */
using Infragistics.Win.UltraWinGanttView;
using System.Windows.Forms;
using System.Drawing;

namespace Infragistics.Win.UltraWinGanttView.Printing
{
	/// <summary>
	/// Represents the UI element for the print control.
	/// </summary>
	public class GanttViewPrintControlUIElement : ControlUIElementBase
	{
		private const int projectInfoHeightPercent = 10;

		internal GanttViewPrintControlUIElement(UltraGanttViewPrintControl control)
			: base(control, control)
		{
		}

		private UltraGanttViewPrintControl PrintControl
		{
			get
			{
				return this.Control as UltraGanttViewPrintControl;
			}
		}

		private UltraGanttViewPrintDocument PrintDocument
		{
			get
			{
				return PrintControl.PrintDocument;
			}
		}

		/// <summary>
		/// The getter reports Solid no matter what the setter passes to the base.
		/// </summary>
		public override UIElementBorderStyle BorderStyle
		{
			get
			{
				return UIElementBorderStyle.Solid;
			}

			set
			{
				base.BorderStyle = value;
			}
		}

		public override bool IsPrint 
		{ 
			get 
			{ 
				return true;
			} 
		}

		public override ColorRenderMode PrintColorMode 
		{ 
			get 
			{ 
				return this.PrintDocument.PrintColorStyle;
			} 
		}

		#region Base class Overrides

		/// <summary>
		/// Positions the child elements of this element.
		/// </summary>
		protected override void PositionChildElements()
		{
			Rectangle currentRect = this.Rect;

			bool showLegend = this.PrintControl.ShowLegend;
			int legendHeight = showLegend ? this.PrintControl.LegendMetrics.RequiredHeight : 0;
			// With Rect height 800, a legend of 100 and GanttViewHeight 0, the chart gets 700.
			int ganttHeight = this.PrintControl.GanttViewHeight != 0 ? this.PrintControl.GanttViewHeight : currentRect.Height - legendHeight;

			Rectangle ganttRect = new Rectangle(currentRect.X, currentRect.Y, currentRect.Width, ganttHeight);

			// Detaches the old children so ExtractExistingElement can reuse the chart and legend
			// elements; anything not extracted is dropped.
			UIElementsCollection elements = this.childElementsCollection;
			this.childElementsCollection = null;			

			bool showGanttView = this.PrintControl.ShowGanttView;
			if(showGanttView)
			{
				GanttViewControlPlaceHolderUIElement ganttViewChartUIElement =  UIElement.ExtractExistingElement(elements, typeof(GanttViewControlPlaceHolderUIElement), true) as GanttViewControlPlaceHolderUIElement;
				if (ganttViewChartUIElement == null)
					ganttViewChartUIElement = new GanttViewControlPlaceHolderUIElement(this);
				ganttViewChartUIElement.Rect = ganttRect;
				this.ChildElements.Add(ganttViewChartUIElement);
			}

			//Display legend area
			if (showLegend)
			{
				GanttViewLegendUIElement legendUIElement = ExtractExistingElement(elements, typeof(GanttViewLegendUIElement), true) as GanttViewLegendUIElement;
				if (legendUIElement == null)
					legendUIElement = new GanttViewLegendUIElement(this);

				// The legend is anchored to the bottom of Rect rather than to the end of the
				// chart; with Bottom 800 and height 100 it starts at Y 700.
				currentRect = new Rectangle(this.Rect.X, this.Rect.Bottom - legendHeight, this.Rect.Width, legendHeight);
	
				legendUIElement.Rect = currentRect;
				this.ChildElements.Add(legendUIElement);
			}
		}

		#endregion
	}
}
