using System;
using System.Drawing;
using Infragistics.Win.UltraWinPivotGrid.Internal;
using Infragistics.Win.UltraWinPivotGrid.Data;

namespace Infragistics.Win.UltraWinPivotGrid.UIElements
{
    /// <summary>
    /// An Element which represents a cell in the table in the pivotgrid
    /// </summary>
    public class EmptyCellUIElement : CellUIElement
    {
		/// <summary>
		/// Creates an instance of <see cref="EmptyCellUIElement"/>.
		/// </summary>
		/// <param name="parent">Parent UIElement</param>
		/// <param name="gridPos">Position in the grid</param>
		/// <param name="flags">Position flags</param>
        public EmptyCellUIElement(UIElement parent, Point gridPos, PositionFlags flags)
			: base(parent, null, gridPos, flags)
        {
        }

		/// <summary>
		/// Indicates if this cell element should be displayed as an empty cell. 
		/// If true, the cel is placed within the dimpled top and bottom border elements
		/// </summary>
		public override bool IsEmpty
		{
			get
			{
				return true;
			}
		}

        /// <summary>
        /// Returns a context object.
        /// </summary>
        /// <param name="type">The type of the context.</param>
        /// <param name="checkParentElementContexts">A value indicating whether to check the contexts of this element's ancestors.</param>
        /// <returns>The context of the specified type or null.</returns>
        public override object GetContext( Type type, bool checkParentElementContexts )
        {
            // A null type is treated as a request for the primary context, which here is the empty
            // cell.
            if ( type == null || type == typeof( PivotGridEmptyCell ) )
                return this.Cell;

            return base.GetContext( type, checkParentElementContexts );
        }
    }
}
