/*
 * Keeps a full OLAP result alongside the visible part of it, and builds new views when a tuple
 * member is expanded or collapsed or when a partial result is merged in. Cells are stored sparsely
 * with row-major ordinals (row times column count plus column). When present, the column axis
 * comes first in Axes and the row axis follows. Expand and collapse find child positions through
 * the axis position resolver, build a reduced axis with CreateSubAxis and remap cells with
 * GetSubResult; expansion then appends the new cells through ExtendResult. Every operation returns
 * a new ResultView and never reassigns the Result or VisibleResult properties of this one.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;

using Infragistics.Olap.Core.Data;
using Tuple = Infragistics.Olap.Core.Data.Tuple;

namespace Infragistics.Olap.Core
{
	/// <summary>
    /// Represents a cube view.
    /// </summary>
	[EditorBrowsable(EditorBrowsableState.Never)]
	public class ResultView

	{
		/// <summary>
		/// Only the full result is checked for null. hasColumns and hasRows tell every later method
		/// whether Axes starts with a column axis and whether a row axis follows it.
		/// </summary>
		public ResultView(Result result, Result visibleResult, bool hasColumns, bool hasRows)
		{
			if (result == null)
			{
				throw new ArgumentNullException("result");
			}

			Result = result;
			VisibleResult = visibleResult;

			HasColumns = hasColumns;
			HasRows = hasRows;
		}

		public Result Result { get; private set; }
		public Result VisibleResult { get; private set; }

		public bool HasRows { get; private set; }
		public bool HasColumns { get; private set; }

		/// <summary>
		/// Copies the cells of result whose row and column tuples are found in rowAxis and
		/// columnAxis, renumbering each to mappedRow times colLength plus mappedColumn. One cursor
		/// walks result.Cells, so the walk relies on them being sorted by ordinal. For example,
		/// with three source columns, ordinal 7 is row 2, column 1; if row 2 maps to 0 and column 1
		/// maps to 4 on a five-tuple column axis, the copy gets ordinal 4.
		/// </summary>
		private Result GetSubResult(Result result, Axis rowAxis, Axis columnAxis, bool hasRows, bool hasColumns)
		{
			int axesIndex = 0;
			Axis columnsAxis = null;
			// Without a column axis the grid is one column wide, so ordinals are plain row
			// numbers.
			int columnsCount = 1;
			if (hasColumns)
			{
				columnsAxis = result.Axes[axesIndex];
				columnsCount = columnsAxis.Tuples.Count;
				axesIndex++;
			}

			Axis rowsAxis = null;
			int rowsCount = 1;
			if (hasRows)
			{
				rowsAxis = result.Axes[axesIndex];
				rowsCount = rowsAxis.Tuples.Count;
			}
			
			// Target sizes default to 1 when an axis is absent, so the array still holds one row
			// or column.
			int rowLength = 1;
			if (rowAxis != null)
			{
				rowLength = rowAxis.Tuples.Count;
			}
			int colLength = 1;
			if (columnAxis != null)
			{
				colLength = columnAxis.Tuples.Count;
			}

			// Indexed by the new ordinal, so the output comes out in ordinal order whatever order
			// the mapping produces.
			Cell[] cubeCells = new Cell[rowLength * colLength];

			// build results from existing
			if (result.Cells.Count > 0)
			{
				int tempIndex = 0;
				Cell tempCCell = result.Cells[tempIndex];

				for (int i = 0; i < rowsCount; i++)
				{
					// Row i is only handled when the current cell lies in it; rows with no stored
					// cells are passed over.
					int rowNum = tempCCell.CellOrdinal / columnsCount;
					if (rowNum == i)
					{
						int mappedRowNum = 0;
						// With no row axis on either side, every cell lands in target row 0.
						if (rowAxis != null && rowsAxis != null)
						{
							Tuple tempTuple = rowsAxis.Tuples[i];
							
							mappedRowNum = rowAxis.PositionResolver.GetPositionIndex(tempTuple);
						}
						// The row is not in the target axis, so the cursor is moved past every
						// cell of this row before going on.
						if (mappedRowNum == -1)
						{
							while (rowNum == i)
							{
								tempIndex++;
								if (tempIndex >= result.Cells.Count)
								{
									break;
								}
								tempCCell = result.Cells[tempIndex];
								rowNum = tempCCell.CellOrdinal / columnsCount;
							}
							continue;
						}
						
						int columnNum = tempCCell.CellOrdinal % columnsCount;
						for (int j = 0; j < columnsCount; j++)
						{
							if (columnNum == j)
							{
								int mappedColumnNum = -1;
								if (columnAxis == null || columnsAxis == null)
								{
									mappedColumnNum = 0;
								}
								else
								{
									Tuple tempTuple = columnsAxis.Tuples[j];
									mappedColumnNum = columnAxis.PositionResolver.GetPositionIndex(tempTuple);
								}
								// The column is not in the target axis, so this cell is dropped
								// and the cursor steps on; the column loop ends once the cursor
								// reaches a later row.
								if (mappedColumnNum == -1)
								{
									tempIndex++;
									if (tempIndex < result.Cells.Count)
									{
										tempCCell = result.Cells[tempIndex];
										rowNum = tempCCell.CellOrdinal / columnsCount;
										if (rowNum > i)
										{
											break;
										}
										columnNum = tempCCell.CellOrdinal % columnsCount;
									}
									continue;
								}

								Cell newCell = tempCCell.Clone();
								newCell.CellOrdinal = mappedRowNum * colLength + mappedColumnNum;
								cubeCells[newCell.CellOrdinal] = newCell;
								tempIndex++;
								if (tempIndex < result.Cells.Count)
								{
									tempCCell = result.Cells[tempIndex];
									rowNum = tempCCell.CellOrdinal / columnsCount;
									if (rowNum > i)
									{
										break;
									}
									columnNum = tempCCell.CellOrdinal % columnsCount;
								}
							}
						}
					}
				}
			}

			// Null slots are target positions with no source cell, which keeps the result sparse.
			IList<Cell> subSetResultsCellSet = new List<Cell>();
			foreach (var cell in cubeCells)
			{
				if (cell != null)
				{
					subSetResultsCellSet.Add(cell);
				}
			}
			IList<Axis> subSetResultsAxisSet = new List<Axis>();

			// Axes are added in the column-first order the ordinals assume.
			if (hasColumns)
			{
				subSetResultsAxisSet.Add(columnAxis);
			}
			if (hasRows)
			{
				subSetResultsAxisSet.Add(rowAxis);
			}

			// The result counts as empty only when it has no axes and no cells.
			return new Result { 
				Axes = subSetResultsAxisSet,
				Cells = subSetResultsCellSet,
				IsEmpty = !hasRows && !hasColumns && subSetResultsCellSet.Count == 0
			};
		}

		/// <summary>
		/// With inner set, clones the tuples at the given indexes in the order given; otherwise
		/// clones every tuple except those. The exclusion walk keeps one cursor into indexes, so
		/// they must be ascending, and it reads indexes[0] up front, so the list must not be empty;
		/// callers return early in that case. For example, five tuples with indexes 1 and 3 give
		/// tuples 0, 2 and 4 when inner is false.
		/// </summary>
		private Axis CreateSubAxis(Axis sourceAxis, IList<int> indexes, bool inner)
		{
			IList<Tuple> tuples = new List<Tuple>();

			if (inner)
			{
				for (int i = 0; i < indexes.Count; i++)
				{
					int index = indexes[i];
					tuples.Add(sourceAxis.Tuples[index].Clone());
				}
			}
			else
			{
				int tempIndex = 0;
				int tempItem = indexes[tempIndex];

				for (int i = 0; i < sourceAxis.Tuples.Count; i++)
				{
					if (i == tempItem)
					{
						tempIndex++;
						if (tempIndex < indexes.Count)
						{
							tempItem = indexes[tempIndex];
						}
						continue;
					}

					tuples.Add(sourceAxis.Tuples[i].Clone());
				}
			}

			// The new axis keeps the source tuple size and name, so later lookups by axis name
			// still find it.
			return new Axis(tuples, sourceAxis.TupleSize) { Name = sourceAxis.Name };
		}

		/// <summary>
		/// Returns null when the member has no position item or no children. Returns this same view
		/// when the member is already expanded. Otherwise returns a view whose visible result gains
		/// the member's children along the named axis.
		/// </summary>
		public ResultView ExpandTupleMember(string axisName, int tupleIndex, int memberIndex)
		{
			var pi = GetPositionItem(axisName, tupleIndex, memberIndex, VisibleResult);
			if (pi == null)
			{
				return null;
			}
			if (!pi.IsExpandable)
			{
				throw new InvalidOperationException("The position is not expandable.");
			}

            if (pi.IsExpanded)
            {
                return this;
            }

            var axis = VisibleResult.Axes.Where(a => a.Name == axisName).First();
			var axisFull = Result.Axes.Where(a => a.Name == axisName).First();

			// True when the named axis holds rows: Axis0 is the row axis when there are no
			// columns, and Axis1 is the row axis when rows exist.
			bool UseTransponsedResultView = (axisName == "Axis0" && !HasColumns) || (axisName == "Axis1" && HasRows);
			var tuple = axis.Tuples[tupleIndex];
			// tupleIndex refers to the visible axis, so it is mapped to its place in the full axis
			// before the children are looked up there.
			var tupleIndexAll = axisFull.PositionResolver.GetPositionIndex(tuple);
			var indexes  = GetChildrenPositionIndexes(axisName, tupleIndexAll, memberIndex, Result);

			if (indexes.Count == 0)
			{
				// no more children, exit
				return null;
			}

			Axis axisRow = null;
			Axis axisCols = null;

			// The children become the row axis paired with the visible column axis, or the column
			// axis paired with the visible row axis.
			if (UseTransponsedResultView)
			{
				axisRow = CreateSubAxis(axisFull, indexes, true);
				if (HasColumns)
					axisCols = VisibleResult.Axes[0]; //column axis only if columns visible
			}
			else
			{
				axisCols = CreateSubAxis(axisFull, indexes, true);
				if (HasRows)
					axisRow = VisibleResult.Axes[1]; //row axis only if rows visible
			}

			// Extend the result
			var visibleResult = GetSubResult(Result, axisRow, axisCols, HasRows, HasColumns);

			// The children's cells, cut from the full result just above, are appended after the
			// existing visible tuples; the full Result is passed on unchanged.
			var partialResult = ExtendResult(VisibleResult, visibleResult, axisFull.Name);
			var result = new ResultView(Result, partialResult, HasColumns, HasRows);

			return result;
		}

		/// <summary>
		/// Reverse of ExpandTupleMember: returns null for a missing position or no children, and
		/// this same view when already collapsed. Otherwise returns a view with the children
		/// removed from the visible axis.
		/// </summary>
		public ResultView CollapseTupleMember(string axisName, int tupleIndex, int memberIndex)
		{
			var pi = GetPositionItem(axisName, tupleIndex, memberIndex, VisibleResult);
			if (pi == null)
			{
				return null;
			}
			if (!pi.IsExpandable)
			{
				throw new InvalidOperationException("The position is not expandable.");
			}

			if (!pi.IsExpanded)
			{
				return this;
			}
			// Unlike expansion, tupleIndex is used directly here, because both the children and
			// the axis being trimmed come from the visible result.
			var indexes = GetChildrenPositionIndexes(axisName, tupleIndex, memberIndex, VisibleResult);
			if (indexes.Count == 0)
			{
				// no more children, exit
				return null;
			}
			var axis = VisibleResult.Axes.Where(a => a.Name == axisName).First();

			bool UseTransponsedResultView =         (axisName == "Axis0" && !HasColumns) ||         (axisName == "Axis1" && HasRows);
			Axis axisRow = null;
            Axis axisCols = null;
			if (UseTransponsedResultView)
			{
				// Keeps every visible tuple except the children; the indexes are requested in
				// ascending order, as CreateSubAxis needs.
				axisRow = CreateSubAxis(axis, indexes, false);
				if (HasColumns)//column axis only if columns visible
					axisCols = VisibleResult.Axes[0];
			}
			else
			{
				axisCols = CreateSubAxis(axis, indexes, false);
				if (HasRows)
                    axisRow = VisibleResult.Axes[1]; //row axis only if rows visivle
			}

			var axisFull = Result.Axes.Where(a => a.Name == axisName).First();
            var tupleFull = axisFull.Tuples[tupleIndex];
            var partialResult = new PositionInfo { AxisName = axisName, MemberIndex = memberIndex, TupleIndex = tupleIndex };
            // Clears the expanded flag for this member in the visible result, using the full
            // axis's resolver.
            ResultViewHelper.SetPositionIsExpaned(partialResult, false, axisFull.PositionResolver, VisibleResult);

			// Remaps the visible cells onto the trimmed axis; cells whose tuples the trimmed axis
			// does not resolve are dropped.
			var visibleResult = GetSubResult(VisibleResult, axisRow, axisCols, HasRows, HasColumns);
			var result = new ResultView(Result, visibleResult, HasColumns, HasRows);

			return result;
		}

		/// <summary>
		/// Merges a partial result, made of new tuples on axisName plus their cells, into both the
		/// full and the visible result, and returns a new view.
		/// </summary>
		public ResultView Extend(Result partialResult, string axisName)
		{
			var visibleResultHostAxis = VisibleResult.Axes.Where(a => a.Name == axisName).First();

			bool UseTransponsedResultView = (axisName == "Axis0" && !HasColumns) || (axisName == "Axis1" && HasRows);
			Axis visibleResultRows = null;
			Axis visibleResultCols = null;

			Axis visibleResultFullCols = null;
			Axis visibleResultFullRows = null;

			bool resultTruncated = false;
			if (UseTransponsedResultView)
			{
				visibleResultRows = visibleResultHostAxis;
				if (HasColumns)//column axis only if columns visivle
				{
					visibleResultCols = VisibleResult.Axes.Where(a => a.Name != axisName).First();
					visibleResultFullCols = Result.Axes.Where(a => a.Name != axisName).First();
					// Truncated means the visible opposite axis shows fewer tuples than the full
					// one.
					resultTruncated = visibleResultCols.Tuples.Count != visibleResultFullCols.Tuples.Count;
				}
			}
			else
			{
				visibleResultCols = visibleResultHostAxis;
				if (HasRows)//row axis only if rows visivle
				{
					visibleResultRows = VisibleResult.Axes.Where(a => a.Name != axisName).First();
					visibleResultFullRows = Result.Axes.Where(a => a.Name != axisName).First();
					resultTruncated = visibleResultRows.Tuples.Count != visibleResultFullRows.Tuples.Count;
				}
			}

			Result newResult = null;
			Result newVisibleResult = null;
			
			if ((visibleResultFullCols != null || visibleResultFullRows != null) && resultTruncated)
			{
				// visible static axis is truncated because of the sub set
				// result set: visible member and all his descendents
				var visibleSubResult = GetSubResult(Result, visibleResultRows, visibleResultCols, HasRows, HasColumns);   
			
				// In the truncated case the new visible result comes from the visible sub result,
				// while the new full result still extends the full result.
				newResult = ExtendResult(Result, partialResult, axisName);
				newVisibleResult = ExtendResult(visibleSubResult, partialResult, axisName);
			}
			else
			{
				// When nothing is truncated, the visible result is extended as it stands.
				newResult = ExtendResult(Result, partialResult, axisName);
				newVisibleResult = ExtendResult(VisibleResult, partialResult, axisName);
			}
			var result = new ResultView(newResult, newVisibleResult, HasColumns, HasRows);

			return result;
		}

		/// <summary>
		/// Appends the host-axis tuples of partialResult after those of result and puts the partial
		/// cells into the new slots. Each partial cell's opposite-axis tuple is mapped to its
		/// position on result's static axis. The static axis itself is reused without change.
		/// </summary>
		private Result ExtendResult(Result result, Result partialResult, string axisName)
		{
			var resultHostAxis = result.Axes.Where(a => a.Name == axisName).First();
			if (resultHostAxis == null)
			{
				return null;
			}

			var partialResultHostAxis = partialResult.Axes.Where(a => a.Name == axisName).First();

			bool UseTransponsedResultView =
				(axisName == "Axis0" && !HasColumns) ||
				(axisName == "Axis1" && HasRows);
			Axis resultStaticAxis = null;
			Axis partialResultStaticAxis = null;

			if (UseTransponsedResultView)
			{
				if (HasColumns)
				{
					resultStaticAxis = result.Axes.Where(a => a.Name != axisName).First();
					partialResultStaticAxis = partialResult.Axes.Where(a => a.Name != axisName).First();
				}
			}
			else
			{
				if (HasRows)
				{
					resultStaticAxis = result.Axes.Where(a => a.Name != axisName).First();
					partialResultStaticAxis = partialResult.Axes.Where(a => a.Name != axisName).First();
				}
			}

			// Existing tuples are cloned; partial tuples are added as they are.
			IList<Tuple> hostTuples = new List<Tuple>();
			foreach (var tuple in resultHostAxis.Tuples)
			{
				hostTuples.Add(tuple.Clone());
			}
			foreach (var tuple in partialResultHostAxis.Tuples)
			{
				hostTuples.Add(tuple);
			}

			int addedTuplesCount = partialResultHostAxis.Tuples.Count;

			// rowLength is the partial result's static tuple count and colLength the existing host
			// tuple count; both are at least 1.
			int rowLength = partialResultStaticAxis != null && partialResultStaticAxis.Tuples.Count > 0 ? partialResultStaticAxis.Tuples.Count : 1;
			int colLength = resultHostAxis.Tuples.Count > 0 ? resultHostAxis.Tuples.Count : 1;
			int staticAxisTuplesCount = resultStaticAxis != null ? resultStaticAxis.Tuples.Count : 1;
			if (resultStaticAxis != null && resultStaticAxis.Tuples.Count == 0)
				staticAxisTuplesCount = 1;
			// Number of ordinal slots that result already uses.
			int oldRowOrdinalsCount = colLength * staticAxisTuplesCount;

			IList<Cell> resultCellSet = new List<Cell>();
			// The host axis holds rows here, so new rows go after the old ones and existing
			// ordinals stay the same.
			if (UseTransponsedResultView)
			{
				foreach (var cell in result.Cells)
				{
					var newCell = cell.Clone();
					resultCellSet.Add(newCell);
				}

				Cell[] cells = new Cell[addedTuplesCount * staticAxisTuplesCount];

				int oldCellCount = colLength * staticAxisTuplesCount;
				foreach (var cell in partialResult.Cells)
				{
					var newCell = cell.Clone();
					int mappedColumnIndex = GetMappedCellColumnIndex(newCell.CellOrdinal, resultStaticAxis, partialResultStaticAxis);
					int rowIndex = newCell.CellOrdinal / rowLength;
					// A partial ordinal splits into a row and a static column, and the row is then
					// offset past the old slots. With 2 old host rows, 3 static columns, 2 added
					// rows and 2 partial static columns, ordinal 3 is row 1, column 1. If that
					// column maps to 2, the new ordinal is 1*3+2+6 = 11, stored at 11-6 = 5.
					newCell.CellOrdinal = rowIndex * staticAxisTuplesCount + mappedColumnIndex;
					newCell.CellOrdinal = newCell.CellOrdinal + oldRowOrdinalsCount;
					cells[newCell.CellOrdinal- oldCellCount] = newCell;
				}
				
				for (int i = 0; i < cells.Length; i++)
				{
					var cell = cells[i];
					if (cell != null)
					{
						resultCellSet.Add(cell);
					}
				}
			}
			else
			{
				// The host axis holds columns here, so each row grows wider by addedTuplesCount.
				Cell[] cells = new Cell[staticAxisTuplesCount * (colLength + addedTuplesCount)];

				foreach (var cell in result.Cells)
				{
					var newCell = cell.Clone();
					int charCountForPath = (newCell.CellOrdinal / colLength);
					// Shifts an old cell right by the columns inserted into earlier rows: with 3
					// old and 2 added columns, ordinal 4 (row 1, column 1) becomes 6, which is
					// 1*5+1.
					newCell.CellOrdinal = newCell.CellOrdinal + charCountForPath * (addedTuplesCount);
					cells[newCell.CellOrdinal] = newCell;
				}

				foreach (var cell in partialResult.Cells)
				{
					var newCell = cell.Clone();
					int mappedRowIndex = GetMappedCellRowIndex(newCell.CellOrdinal, resultStaticAxis, partialResultStaticAxis, addedTuplesCount);
					int columnIndex = newCell.CellOrdinal % addedTuplesCount;
					newCell.CellOrdinal = mappedRowIndex * addedTuplesCount + columnIndex;
					// Places the partial cell after the old columns of its mapped row: mapped row
					// 1, column 0, with 3 old and 2 added columns, gives 1*2+0+2*3 = 8, which is
					// 1*5+3.
					newCell.CellOrdinal = newCell.CellOrdinal + ((mappedRowIndex + 1) * colLength);
					cells[newCell.CellOrdinal] = newCell;
				}

				foreach (var cell in cells)
				{
					if (cell != null)
					{
						resultCellSet.Add(cell);
					}
				}
			}

			var subSetCells = new Result
			{
				Axes = new List<Axis>(),
				Cells = resultCellSet
			};

			var hostAxis = new Axis(hostTuples, resultHostAxis.TupleSize) { Name = resultHostAxis.Name };

			// Axes keep the column-first order: static columns then host rows, or host columns
			// then static rows.
			if (UseTransponsedResultView)
			{
				if (resultStaticAxis != null)
					subSetCells.Axes.Add(resultStaticAxis);
				subSetCells.Axes.Add(hostAxis);
			}
			else
			{
				subSetCells.Axes.Add(hostAxis);
				if (resultStaticAxis != null)
					subSetCells.Axes.Add(resultStaticAxis);
			}
			subSetCells.Cells = resultCellSet;
			// Empty only when there are no axes and no cells.
			subSetCells.IsEmpty = !HasColumns && !HasRows && resultCellSet.Count == 0;

			return subSetCells;
		}

		/// <summary>
		/// Takes the column part of a source ordinal, finds that tuple on the source axis and
		/// returns its position on the target axis; with no source axis, every cell goes to column
		/// 0.
		/// </summary>
		private int GetMappedCellColumnIndex(int cellOrdinal, Axis targetAxis, Axis sourceAxis)
		{
			
			if (sourceAxis == null)
			{
				return 0;
			}

			int tempColumnIndex = cellOrdinal % sourceAxis.Tuples.Count;
			var countTuple = sourceAxis.Tuples[tempColumnIndex];
			return targetAxis.PositionResolver.GetPositionIndex(countTuple);
		}

		/// <summary>
		/// Same mapping for rows, where the row part is the ordinal divided by columnsCount; with
		/// no source axis, every cell goes to row 0.
		/// </summary>
		private int GetMappedCellRowIndex(int cellOrdinal, Axis targetAxis, Axis sourceAxis, int columnsCount)
		{
			if (sourceAxis == null)
			{
				return 0;
			}

			int tempRowIndex = cellOrdinal / columnsCount;
			var countTuple = sourceAxis.Tuples[tempRowIndex];
			return targetAxis.PositionResolver.GetPositionIndex(countTuple);
		}

		/// <summary>
		/// Looks up the member at memberIndex of the given tuple and returns its child position
		/// indexes in ascending order, or null when the resolver gives none.
		/// </summary>
		private IList<int> GetChildrenPositionIndexes(string axisName, int tupleIndex, int memberIndex, Result result)
		{
			var axis = result.Axes.Where(a => a.Name == axisName).First();
			var tuple = axis.Tuples[tupleIndex];
			var hostPos = tuple[memberIndex];
			// we cannot search for children positions without populated the position resolver so lets force it now
			if (axis.PositionResolver.HasUnregisterdPositions)
			{
				axis.PositionResolver.CompleteRegisterPositions();
			}
			var indexes = axis.PositionResolver.GetChildPositionsIndexes(hostPos, System.ComponentModel.ListSortDirection.Ascending);
			return indexes == null ? null : indexes.ToList();
		}


		/// <summary>
		/// Returns the resolver's item info for the member at memberIndex, or null when the host
		/// position item info has no entry for the member's key.
		/// </summary>
		private PositionItemInfo<string, object> GetPositionItem(string axisName, int tupleIndex, int memberIndex, Result result)
		{
			var axis = result.Axes.Where(a => a.Name == axisName).First();
			var tuple = axis.Tuples[tupleIndex];
			var hostPos = tuple[memberIndex];

			// we cannot search for children positions without populated the position resolver so lets force it now
			if (axis.PositionResolver.HasUnregisterdPositions)
			{
				axis.PositionResolver.CompleteRegisterPositions();
			}

			PositionItemInfo<string, object> item;
			axis.PositionResolver.GetHostPositionItemInfo(tuple, memberIndex).TryGetValue(hostPos.Key, out item);

			return item;
		}
	}
}
