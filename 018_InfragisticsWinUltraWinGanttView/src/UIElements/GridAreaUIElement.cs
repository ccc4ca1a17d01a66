/*
 * Hosts the grid inside the Gantt view by laying out a single UltraWinGrid data area element over
 * everything inside this element's borders. PositionChildElements rebuilds the child list on each
 * layout pass but creates the data area only once, bound to the grid's DisplayLayout, and then
 * reuses it. InitAppearance supplies black, centered text and clears the border color, back color
 * and gradient flags from the requested set.
 */
using System;
using System.Drawing;
using Infragistics.Win.UltraWinSchedule;
using Infragistics.Win.UltraWinGrid;
using Infragistics.Win.UltraWinGanttView.Grid;
using Infragistics.Shared.Serialization;

namespace Infragistics.Win.UltraWinGanttView.UIElements
{
    /// <summary>
    /// Class representing the <see cref="GanttViewGrid"/> area of the control.
    /// </summary>
    public class GridAreaUIElement : ContainerUIElementBase
    {
        #region Member Variables

			#region Private

				#region Private Members

        /// <summary>
        /// Null until the first layout pass creates it; the same instance is re-added on every
        /// later pass, so any state it holds carries over between passes.
        /// </summary>
        private Infragistics.Win.UltraWinGrid.DataAreaUIElement dataAreaElement = null;

				#endregion //Private Members

			#endregion //Private

		#endregion // Member Variables

		#region Constructor

		/// <summary>
		/// Creates an instance of the GridAreaUIElement class.
		/// </summary>
		/// <param name="controlElement">The control element.</param>
		public GridAreaUIElement(UltraGanttViewUIElement controlElement) : base(controlElement)
		{
		}

		#endregion // Constructor

        #region Properties

            #region Private

        /// <summary>
        /// Null when the owning control is not an UltraGanttView.
        /// </summary>
        private UltraGanttView GanttView
        {
            get
            {
                return this.Control as UltraGanttView;
            }
        }

        /// <summary>
        /// Null whenever GanttView is null.
        /// </summary>
        private GanttViewGrid Grid
        {
            get
            {
                UltraGanttView view = this.GanttView;

                return view != null ? view.Grid : null;
            }
        }

            #endregion //Private

        #endregion //Properties	

		#region Methods

			#region Overrides

		#region PositionChildElements

		/// <summary>
		/// Positions the child elements of this UI element.
		/// </summary>
		protected override void PositionChildElements()
		{
			UltraGanttView owner = this.Control as UltraGanttView;
			// Drops the previous children so that each pass starts from an empty list before the
			// data area is added again.
			this.childElementsCollection = null;

			Rectangle rect = this.RectInsideBorders;
			Rectangle contentRect = rect;

			GanttViewGrid grid = this.Grid;

			if (this.dataAreaElement == null)
			{
				// Created on the first pass only; this dereferences the grid, so a grid must exist
				// by the time layout first runs.
				this.dataAreaElement = new Infragistics.Win.UltraWinGrid.DataAreaUIElement(this, grid.DisplayLayout);
			}

			if (this.dataAreaElement != null)
			{
				// contentRect is the full area inside the borders, with no inset, so the data area
				// fills this element.
				this.dataAreaElement.Rect = contentRect;
				this.ChildElements.Add(this.dataAreaElement);
			}
		}

		#endregion //PositionChildElements

		#region InitAppearance

		/// <summary>
		/// Initializes the appearance of the GridAreaUIElement.
		/// </summary>
		/// <param name="appearance">The appearance being resolved.</param>
		/// <param name="requestedProps">Flags specifying the appearance properties requested.</param>
		protected override void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
		{
			appearance.ForeColor = Color.Black;
			appearance.TextHAlign = Infragistics.Win.HAlign.Center;
			appearance.TextVAlign = Infragistics.Win.VAlign.Middle;
			// These three flags are cleared without assigning values, which marks them as no
			// longer requested by this element.
			requestedProps = requestedProps & ~AppearancePropFlags.BorderColor;
			requestedProps = requestedProps & ~AppearancePropFlags.BackColor;
			requestedProps = requestedProps & ~AppearancePropFlags.BackGradientStyle;
		}

		#endregion //InitAppearance

			#endregion //Overrides
		#endregion // Methods
    }
}
