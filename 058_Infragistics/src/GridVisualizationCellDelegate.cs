/*
 * Callbacks from a grid visualization cell for row expand or collapse, cell clicks and column
 * sorting changes.
 */
using System;using Infragistics;

using Infragistics.ReportPlus.Derivatives;

namespace Infragistics {
	public interface GridVisualizationCellDelegate {

		void RowExpansionChanged(bool expand, int colIndex, int rowIndex);
		void CellClicked(string value, CPCellPath cellPath, bool canDrillDown);
		void ColumnSortingChanged(string change, int index);
	}
}
