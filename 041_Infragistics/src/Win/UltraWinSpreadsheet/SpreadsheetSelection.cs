using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Portable.Base;
using Infragistics.Portable.Collections;
using Infragistics.Portable.Runtime;
using Infragistics.Shared;
using System.ComponentModel;
using System.ComponentModel.Design;
using Infragistics.Collections;
using System.Drawing.Design;
using Infragistics.Documents.Excel;
using Infragistics.Documents.Excel.Serialization;
using Infragistics.Documents.Excel.Sorting;

namespace Infragistics.Win.UltraWinSpreadsheet
{
	#region SpreadsheetSelection Class

	/// <summary>
	/// Represents the range of cells in a spreadsheet that are selected in a particular <see cref="Infragistics.Win.UltraWinSpreadsheet.SpreadsheetPane"/>.
	/// </summary>
	public class SpreadsheetSelection : IWidgetExternalObject
	{
		#region Fields

		internal readonly global::Infragistics.Controls.Grids.Core.SpreadsheetSelection _implementation;
		/// <summary>
		/// Built once in the constructor, so CellRanges returns the same list object on every read.
		/// </summary>
		private AdapterNotifyCollection<SpreadsheetCellRange, global::Infragistics.Controls.Grids.Core.SpreadsheetCellRange> _cellRanges;

		#endregion //Fields

		#region Constructor

		internal SpreadsheetSelection(global::Infragistics.Controls.Grids.Core.SpreadsheetSelection impl)
		{
			_implementation = impl;
			// Registration lets SpreadsheetPane.Selection map the core selection back to this
			// instance.
			impl.ExternalObject = this;

			// Must follow the assignment of _implementation, because the adapter is built over
			// Implementation.CellRanges.
			this.OnCreateImplementation();
		}

		#endregion //Constructor

		#region Methods

		#region Internal Methods

		private void OnCreateImplementation()
		{
			// The two lambdas convert items in each direction. Core ranges are wrapped into public
			// structs when read, and public structs hand over their core range when written.
			this._cellRanges = new AdapterNotifyCollection<SpreadsheetCellRange, global::Infragistics.Controls.Grids.Core.SpreadsheetCellRange>(
				this.Implementation.CellRanges,
				( i ) => { return new Infragistics.Win.UltraWinSpreadsheet.SpreadsheetCellRange(i); },
				( w ) => { return w.Implementation; } );
		}

		#endregion //Internal Methods

		#endregion //Methods

		#region Properties

		#region ActiveCell



		/// <summary>
		/// Gets the active cell in the current selection.
		/// </summary>

		public SpreadsheetCell ActiveCell
		{
			// Builds a new struct around the core's active cell on each read.
			get { return new SpreadsheetCell(this.Implementation.ActiveCell); }
		}

		#endregion //ActiveCell

		#region ActiveCellRangeIndex

		/// <summary>
		/// Gets the zero-based index of the range in the <see cref="CellRanges"/> collection that contains the <see cref="ActiveCell"/>.
		/// </summary>
		public int ActiveCellRangeIndex
		{
			// This is a zero-based index into CellRanges. For ranges A1:B2 and D4:E5 with the
			// active cell in D4:E5, the value is 1.
			get { return this.Implementation.ActiveCellRangeIndex; }
		}

		#endregion //ActiveCellRangeIndex

		#region CellRanges

		/// <summary>
		/// Gets the collection of cell ranges that belong to the selection.
		/// </summary>
		public IList<SpreadsheetCellRange> CellRanges
		{
			// Any range written through this list is unwrapped to its core range before it reaches
			// the core collection.
			get { return this._cellRanges; }
		}

		#endregion //CellRanges

		#region CellRangesAddress


		/// <summary>
		/// Gets or set the addresses of the cell ranges that are currently selected.
		/// </summary>
		/// <remarks>
		/// <para class="body">If the selection contains more than one range then the individual address is separated with a comma. For example A1:B3,Sheet2!A1:B3</para>
		/// </remarks>
		/// <seealso cref="SpreadsheetSelection.CellRanges"/>
		/// <seealso cref="SpreadsheetSelection.ActiveCell"/>
		/// <seealso cref="SpreadsheetSelection.ActiveCellRangeIndex"/>
		/// <seealso cref="SpreadsheetSelection.SetActiveCell(String,Nullable{int})"/>
		/// <seealso cref="SpreadsheetSelection.SetActiveCell(SpreadsheetCell,Nullable{int})"/>
		/// <seealso cref="SpreadsheetSelection.ResetSelection(String,String,int,bool)"/>
		/// <seealso cref="SpreadsheetSelection.ResetSelection(SpreadsheetCellRange,SpreadsheetCell,bool)"/>
		/// <seealso cref="SpreadsheetSelection.ResetSelection(SpreadsheetCellRange[],SpreadsheetCell,int,bool)"/>
		public string CellRangesAddress
		{
			// Several ranges are joined with commas, and each may carry a worksheet name, as in
			// A1:B3,Sheet2!A1:B3.
			get { return this.Implementation.CellRangesAddress; }
			set { this.Implementation.CellRangesAddress = value; }
		}

		/// <summary>
		/// Returns whether the property should be serialized.
		/// </summary>
		/// <returns></returns>
		protected bool ShouldSerializeCellRangesAddress()
		{
			// Serialized whenever the address is non-null. Reset assigns null through the setter
			// and leaves the core to decide what a null address selects.
			return this.CellRangesAddress != null;
		}

		/// <summary>
		/// Resets the property to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetCellRangesAddress()
		{
			this.CellRangesAddress = null;
		}

		#endregion //CellRangesAddress

		#region Implementation

		internal global::Infragistics.Controls.Grids.Core.SpreadsheetSelection Implementation { get { return this._implementation; } }

		global::System.Object global::Infragistics.Portable.Runtime.IWidgetExternalObject.InternalObject { get { return this.Implementation; } }

		#endregion //Implementation

		#endregion //Properties

		#region Methods

		#region AddActiveCellRange

		/// <summary>
		/// Adds a <see cref="SpreadsheetCellRange"/> to the <see cref="CellRanges"/> and makes the range active.
		/// </summary>
		/// <param name="range">The range of cells to add.</param>
		/// <param name="activeCell">The current active cell.</param>
		/// <param name="extendRangeForMergedCells">True if the selection range should be extended to include the full area if any of the cells in the range are part of any merged cell regions.</param>
		/// <returns>True if the <paramref name="range"/> or <paramref name="activeCell"/> was adjusted; otherwise false.</returns>
		public bool AddActiveCellRange(SpreadsheetCellRange range, SpreadsheetCell activeCell, bool extendRangeForMergedCells = true)
		{
			// The flag defaults to true. C# compiles optional values into each caller, so a
			// changed default reaches only callers that are recompiled. A true result means the
			// range or active cell was adjusted, for example widened over a merged region.
			return this.Implementation.AddActiveCellRange( range.Implementation, activeCell.Implementation, extendRangeForMergedCells );
		}

		/// <summary>
		/// Adds a range of cells specified with an address to the <see cref="CellRanges"/> and makes the range active.
		/// </summary>
		/// <param name="rangeAddress">Cell range address in standard A1 reference style, including the worksheet name if the address should be on a different worksheet. </param>
		/// <param name="activeCellAddress">Address of the active cell.</param>
		/// <param name="extendRangeForMergedCells">True if the selection range should be extended to include the full area if any of the cells in the range are part of any merged cell regions.</param>
		/// <returns>True if the <paramref name="rangeAddress"/> or <paramref name="activeCellAddress"/> was adjusted; otherwise false.</returns>
		public bool AddActiveCellRange(string rangeAddress, string activeCellAddress, bool extendRangeForMergedCells = true)
		{
			return this.Implementation.AddActiveCellRange( rangeAddress, activeCellAddress, extendRangeForMergedCells );
		}

		#endregion //AddActiveCellRange

		#region AddCellRange

		/// <summary>
		/// Adds a <see cref="SpreadsheetCellRange"/> to the <see cref="CellRanges"/> but does not change the <see cref="ActiveCellRangeIndex"/>.
		/// </summary>
		/// <param name="range">The range of cells to add.</param>
		/// <param name="extendRangeForMergedCells">True if the selection range should be extended to include the full area if any of the cells in the range are part of any merged cell regions.</param>
		public void AddCellRange(SpreadsheetCellRange range, bool extendRangeForMergedCells = true)
		{
			// Unlike AddActiveCellRange, this keeps the active range index unchanged and returns
			// nothing.
			this.Implementation.AddCellRange( range.Implementation, extendRangeForMergedCells );
		}

		/// <summary>
		/// Adds a range of cells specified with an address to the <see cref="CellRanges"/> but does not change the <see cref="ActiveCellRangeIndex"/>.
		/// </summary>
		/// <param name="rangeAddress">Cell range address in standard A1 reference style, including the worksheet name if the address should be on a different worksheet. </param>
		/// <param name="extendRangeForMergedCells">True if the selection range should be extended to include the full area if any of the cells in the range are part of any merged cell regions.</param>
		public void AddCellRange(string rangeAddress, bool extendRangeForMergedCells = true)
		{
			this.Implementation.AddCellRange( rangeAddress, extendRangeForMergedCells );
		}

		#endregion //AddCellRange

		#region ClearCellRanges

		/// <summary>
		/// Clears of the cell ranges and returns the active cell to A1.
		/// </summary>
		/// <returns>True if the ranges were not previously empty; otherwise false.</returns>
		public bool ClearCellRanges()
		{
			// Returns false when there were no ranges to clear.
			return this.Implementation.ClearCellRanges();
		}

		#endregion //ClearCellRanges

		#region ReplaceActiveCellRange

		/// <summary>
		/// Replaces the active <see cref="SpreadsheetCellRange"/> in <see cref="CellRanges"/> and sets the <see cref="ActiveCell"/>.
		/// </summary>
		/// <param name="range">The range of cells used to replace the current active one.</param>
		/// <param name="activeCell">The new active cell.</param>
		/// <param name="extendRangeForMergedCells">True if the selection range should be extended to include the full area if any of the cells in the range are part of any merged cell regions.</param>
		/// <returns>True if the <paramref name="range"/> or <paramref name="activeCell"/> was adjusted; otherwise false.</returns>
		public bool ReplaceActiveCellRange(SpreadsheetCellRange range, SpreadsheetCell activeCell, bool extendRangeForMergedCells = true)
		{
			// Swaps only the range at ActiveCellRangeIndex and leaves the other ranges in place.
			return this.Implementation.ReplaceActiveCellRange( range.Implementation, activeCell.Implementation, extendRangeForMergedCells );
		}

		/// <summary>
		/// Replaces the active <see cref="SpreadsheetCellRange"/> in <see cref="CellRanges"/> and sets the <see cref="ActiveCell"/>.
		/// </summary>
		/// <param name="rangeAddress">Cell range address in standard A1 reference style, including the worksheet name if the address should be on a different worksheet. </param>
		/// <param name="activeCellAddress">Address of the active cell.</param>
		/// <param name="extendRangeForMergedCells">True if the selection range should be extended to include the full area if any of the cells in the range are part of any merged cell regions.</param>
		/// <returns>True if the <paramref name="rangeAddress"/> or <paramref name="activeCellAddress"/> was adjusted; otherwise false.</returns>
		public bool ReplaceActiveCellRange(string rangeAddress, string activeCellAddress, bool extendRangeForMergedCells = true)
		{
			return this.Implementation.ReplaceActiveCellRange( rangeAddress, activeCellAddress, extendRangeForMergedCells );
		}

		#endregion //ReplaceActiveCellRange

		#region Reset

		/// <summary>
		/// Resets all properties of this instance to their default value.
		/// </summary>
		public virtual void Reset()
		{
			// Only the address is reset; the core decides what a null address leaves selected.
			this.ResetCellRangesAddress();
		}

		#endregion //Reset

		#region ResetSelection - Range

		/// <summary>
		/// Clears the <see cref="CellRanges"/> and resets the selection to the specified range.
		/// </summary>
		/// <param name="range">The range of cells.</param>
		/// <param name="activeCell">The new active cell.</param>
		/// <param name="extendRangeForMergedCells">True if the selection range should be extended to include the full area if any of the cells in the range are part of any merged cell regions.</param>
		/// <returns>True if the <paramref name="range"/> or <paramref name="activeCell"/> was adjusted; otherwise false.</returns>
		public bool ResetSelection(SpreadsheetCellRange range, SpreadsheetCell activeCell, bool extendRangeForMergedCells = true)
		{
			// Clears every range and then selects only this one. The result is true if the range
			// or the active cell was adjusted, for example for merged cells.
			return this.Implementation.ResetSelection( range.Implementation, activeCell.Implementation, extendRangeForMergedCells );
		}

		#endregion //ResetSelection - Range

		#region ResetSelection - Ranges

		/// <summary>
		/// Clears the <see cref="CellRanges"/> and resets the ranges with the specified range adjustments.
		/// </summary>
		/// <param name="ranges">The ranges of cells.</param>
		/// <param name="activeCell">The new active cell.</param>
		/// <param name="newActiveRangeIndex">The new range index.</param>
		/// <param name="extendRangeForMergedCells">True if the selection range should be extended to include the full area if any of the cells in the range are part of any merged cell regions.</param>
		/// <returns>True if the <paramref name="ranges"/> or <paramref name="activeCell"/> were adjusted; otherwise false.</returns>
		public bool ResetSelection(SpreadsheetCellRange[] ranges, SpreadsheetCell activeCell, int newActiveRangeIndex, bool extendRangeForMergedCells = true)
		{
			// Each public range is unwrapped to its core range before the call.
			// newActiveRangeIndex is a zero-based position in ranges, so 1 makes the second range
			// active.
			return this.Implementation.ResetSelection(
				WidgetUtilities.Convert<SpreadsheetCellRange, global::Infragistics.Controls.Grids.Core.SpreadsheetCellRange>( ranges, ( range ) => range.Implementation ),
				activeCell.Implementation,
				newActiveRangeIndex,
				extendRangeForMergedCells );
		}

		#endregion //ResetSelection - Ranges

		#region ResetSelection - String addresses

		/// <summary>
		/// Clears the <see cref="CellRanges"/> and resets the ranges with the specified <see cref="SpreadsheetCellRange"/> addresses with the specified range adjustments.
		/// </summary>
		/// <param name="rangesAddress">Cell ranges address. Multiple ranges must be seperated by a comma such as 'A1:B5,C2:C3'.</param>
		/// <param name="activeCellAddress">Address of the active cell.</param>
		/// <param name="newActiveRangeIndex">The new range index.</param>
		/// <param name="extendRangeForMergedCells">True if the selection range should be extended to include the full area if any of the cells in the range are part of any merged cell regions.</param>
		/// <returns>True if the <paramref name="rangesAddress"/> or <paramref name="activeCellAddress"/> were adjusted; otherwise false.</returns>
		public bool ResetSelection(string rangesAddress, string activeCellAddress, int newActiveRangeIndex, bool extendRangeForMergedCells = true)
		{
			// Ranges are separated by commas, as in A1:B5,C2:C3. newActiveRangeIndex counts them
			// from zero, so 1 refers to C2:C3.
			return this.Implementation.ResetSelection( rangesAddress, activeCellAddress, newActiveRangeIndex, extendRangeForMergedCells );
		}

		#endregion //ResetSelection - String addresses

		#region SetActiveCell - Cell

		/// <summary>
		/// Sets the active cell.
		/// </summary>
		/// <param name="cell">The cell.</param>
		/// <param name="rangeIndex">Optional range to activate.</param>
		/// <returns>True if the selection changed.</returns>
		public bool SetActiveCell(SpreadsheetCell cell, int? rangeIndex = null)
		{
			// A null rangeIndex leaves the choice of range to the core. The result is true only if
			// the selection changed.
			return this.Implementation.SetActiveCell( cell.Implementation, rangeIndex );
		}

		#endregion //SetActiveCell - Cell

		#region SetActiveCell - String Address


		/// <summary>
		/// Sets the active cell.
		/// </summary>
		/// <param name="cellAddress">Cell address in standard A1 reference style, including the worksheet name if the address should be on a different worksheet. </param>
		/// <param name="rangeIndex">Optional range to activate.</param>
		/// <returns>True if the selection changed.</returns>
		public bool SetActiveCell(string cellAddress, int? rangeIndex = null)
		{
			// Same as the cell overload, except the address may name another worksheet.
			return this.Implementation.SetActiveCell( cellAddress, rangeIndex );
		}

		#endregion //SetActiveCell - String Address

		#region UnselectRange

		/// <summary>
		/// Removes the specified range of cells from the <see cref="CellRanges"/>.
		/// </summary>
		/// <param name="range">The range of cells to be removed.</param>
		public void UnselectRange(SpreadsheetCellRange range)
		{
			this.Implementation.UnselectRange( range.Implementation );
		}

		#endregion //UnselectRange

		#endregion //Methods
	}

	#endregion SpreadsheetSelection Class //SpreadsheetSelection
}
