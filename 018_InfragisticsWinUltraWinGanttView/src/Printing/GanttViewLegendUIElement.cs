/*
 * Splits the legend strip horizontally. The details area takes the left part, with the width given
 * by LegendMetrics.DetailsAreaWidth, and the key area fills what is left. Both child elements are
 * created lazily and reused, but the child list is cleared and rebuilt on every layout. If the
 * metrics have not been calculated yet, the legend is left with no children.
 */
using Infragistics.Win.UltraWinGanttView;
using Infragistics.Win.UltraWinSchedule;
using System.Drawing;

namespace Infragistics.Win.UltraWinGanttView.Printing
{
	/// <summary>
	/// Represents a UIElement for the legend display area. It renders information about legend items used for rendering the Gantt chart on the print document.
	/// </summary>
	public class GanttViewLegendUIElement : UIElement
	{
		private GanttViewLegendDetailsUIElement detailsUIElement;
		private GanttViewLegendKeyUIElement keyUIElement;

		internal GanttViewLegendUIElement(GanttViewPrintControlUIElement parent) : base(parent)
		{ }

		private GanttViewLegendDetailsUIElement DetailsUIElement
		{
			get
			{
				// Created only once; later layouts reuse the same instance.
				if (this.detailsUIElement == null)
					this.detailsUIElement = new GanttViewLegendDetailsUIElement(this);
				return this.detailsUIElement;
			}
		}

		private GanttViewLegendKeyUIElement KeyUIElement
		{
			get
			{
				if (this.keyUIElement == null)
					this.keyUIElement = new GanttViewLegendKeyUIElement(this);
				return this.keyUIElement;
			}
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
				return this.PrintControl.PrintDocument;
			}
		}

		#region Base Class Overrides

		/// <summary>
		/// Positions the child elements of this element.
		/// </summary>
		protected override void PositionChildElements()
		{
			// clear out the collection
			this.ChildElements.Clear();

			Rectangle currentRect = this.RectInsideBorders;

			UltraGanttViewPrintControl control = (UltraGanttViewPrintControl)this.Control;
			if (control == null)
				return;
			LegendMetrics metrics = control.LegendMetrics;
			if (!metrics.HasCalculated)
				return;

			int detailsWidth = metrics.DetailsAreaWidth;

			// The details area spans the full legend height.
			Rectangle detailsRect = new Rectangle(currentRect.X, currentRect.Y, detailsWidth, currentRect.Height);

			this.DetailsUIElement.Rect = detailsRect;
			this.ChildElements.Add(this.DetailsUIElement);

			// Moving the origin and then shrinking the width by the same amount keeps the right
			// edge fixed. With X=0, Width=600 and a details width of 200, the key area gets X=200
			// and Width=400.
			currentRect.Offset(detailsWidth, 0);
			currentRect.Width -= detailsWidth;

			Rectangle keyRect = currentRect;
			this.KeyUIElement.Rect = keyRect;
			this.ChildElements.Add(this.KeyUIElement);
		}

		#endregion
	}
}
