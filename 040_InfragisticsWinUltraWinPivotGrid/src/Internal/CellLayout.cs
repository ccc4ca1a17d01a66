/*
 * Lays out the pivot grid's data cells as a row-by-column table and then turns the visible ones
 * into UI elements. CalculatePositions puts each cell in its slot with GetCellGrid. It takes each
 * column's left edge and width from Metrics.GetColumnWidths, and each row's top from a fixed row
 * height. It returns, per slot, the cell paired with its relative bounds and edge flags.
 * PositionCells takes that array, with the same row and column counts, and places each visible
 * entry inside a container, reusing recycled elements.
 */
using Infragistics.Olap.Core;
using Infragistics.Win.UltraWinPivotGrid.Data;
using Infragistics.Win.UltraWinPivotGrid.UIElements;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinPivotGrid.Internal
{
	internal static class CellLayout
	{
		/// <summary>
		/// Orders cells by CellOrdinal; if either cell is null, the pair counts as equal.
		/// </summary>
		class Comparer : IComparer<TableViewResultCell>
		{
			int IComparer<TableViewResultCell>.Compare(TableViewResultCell x, TableViewResultCell y)
			{
				if (x != null && y != null)
				{
					return x.CellOrdinal.CompareTo(y.CellOrdinal);
				}
				return 0;
			}
		}

		public static Tuple<TableViewResultCell,CellPosition>[,] CalculatePositions(IList<TableViewResultCell> cells, 
			Metrics metrics,
			int columnCount, 
			int rowCount,
			int borderWidth = 1)
		{
			var grid = metrics.Control;
			int rowHeight = metrics.RowHeaderHeight;

			if (cells == null)
				cells = new List<TableViewResultCell>(0);

			int count = cells.Count;
			List<TableViewResultCell> sortedCells = new List<TableViewResultCell>(count);

			foreach (var cell in cells)
				sortedCells.Add(cell);

			sortedCells.Sort(new Comparer());

			// Slots that no cell fills stay null here, and PositionCells later draws them as empty
			// cells.
			var cellGrid = GetCellGrid(cells, rowCount, columnCount);

			// get the column widths
			var cachedCellColumnWidths = Metrics.GetColumnWidths(metrics.Control);

			// create a 2D list to keep the structure of the cells
			Tuple<TableViewResultCell, CellPosition>[,] cellPositions = new Tuple<TableViewResultCell, CellPosition>[rowCount, columnCount];

			for (int row = 0; row < rowCount; row++)
			{
				// Every row has the same height, so with a height of 20 the row at index 3 starts
				// at y = 60.
				int rowTopY = row * rowHeight;

				for (int col = 0; col < columnCount; col++)
				{
					// Item1 is the column's left edge and Item2 its width, indexed by column.
					int left = cachedCellColumnWidths[col].Item1;
					int width = cachedCellColumnWidths[col].Item2;

					var cell = cellGrid[row, col];
					// prep flags
					bool firstInRow = (row == 0);
					bool firstInCol = (col == 0);
					bool lastInRow = row == (rowCount - 1);
					bool lastInCol = col == (columnCount - 1);

					int top = rowTopY;
					Size size = new Size(width, rowHeight);
					Point location = new Point(left, top);
					Rectangle rect = new Rectangle(location, size);

					Point gridPos = new Point(col, row);
					// These bounds are relative to the cell area; PositionCells later adds the
					// container origin and subtracts the scroll offset.
					var tuple = new Tuple<TableViewResultCell, CellPosition>(cell, new CellPosition(rect, firstInRow, lastInRow, firstInCol, lastInCol, gridPos));
					cellPositions[row, col] = tuple;
				}
			}
			return cellPositions;
		}


		public static void PositionCells(Metrics metrics, UIElement container, Point offset,
			int rowCount, int columnCount, UIElementsCollection recycled, Tuple<TableViewResultCell, CellPosition>[,] positions)
		{
			// If there are no rows or no columns, then there is nothing to do.
			if (rowCount == 0 || columnCount == 0)
				return;

			var bounds = container.RectInsideBorders;
			var children = container.ChildElements;
			var origin = bounds.Location;

			int rowStart, rowEnd, colStart, colEnd;
			// Narrows the loops to the rows and columns that may be visible; rowEnd and colEnd are
			// inclusive.
			metrics.GetCellAreaExtents(bounds.Size, offset, rowCount, columnCount,
				out rowStart, out rowEnd, out colStart, out colEnd);

			for (int row = rowStart; row <= rowEnd; row++)
			{
				for (int col = colStart; col <= colEnd; col++)
				{

					var pos = positions[row, col];
					var cell = pos.Item1;
					var cellPos = pos.Item2;

					// A missing cell and a cell with a null value are both shown as an
					// EmptyCellUIElement.
					bool isEmpty = cell == null || cell.Value == null;

					var rect = cellPos.RelativeBounds;

					// With relative X 300, origin X 5 and offset X 120, the cell lands at X 185.
					rect.X += origin.X;
					rect.Y += origin.Y;

					rect.X -= offset.X;
					rect.Y -= offset.Y;

					// This will exclude any that are not visible.
					Rectangle intersect = Rectangle.Intersect(rect, bounds);
					if (intersect.IsEmpty)
						continue;

					#region Reuse and Recycling

					// Looks for a spare element of the exact type needed; if none is found, a new
					// element is built below instead.
					CellUIElement cellElement = isEmpty
						? UIElementBase.Recycle(recycled, typeof(EmptyCellUIElement)) as EmptyCellUIElement
						: UIElementBase.Recycle(recycled, typeof(CellUIElement)) as CellUIElement;

					if (cellElement != null)
					{
						cellElement.Initialize(cellPos.Flags, cellPos.GridPos, cell);
					}
					else
					{
						cellElement = isEmpty

							? new EmptyCellUIElement(container, cellPos.GridPos, cellPos.Flags)
							: new CellUIElement(container, cell, cellPos.GridPos, cellPos.Flags);
					}
					#endregion  // Reuse and Recycling

					cellElement.Rect = rect;
					children.Add(cellElement);
				}
			}
		}

		internal static TableViewResultCell[,] GetCellGrid(IList<TableViewResultCell> cells, int rowCount, int columnCount)
		{
			// If either count is zero, no cell can be placed, so an empty array is returned.
			if (rowCount == 0 || columnCount == 0)
				return new TableViewResultCell[0, 0];

			TableViewResultCell[,] returnValue = new TableViewResultCell[rowCount, columnCount];
			int count = cells == null ? 0 : cells.Count;
			for (int i = 0, len = count; i < len; i++)
			{
				TableViewResultCell cell = cells[i];
				int index = cell.CellOrdinal;

				int rowIndex = 0;
				int colIndex = 0;

				// Ordinals run row by row: with 4 columns, ordinal 9 gives row 2, column 1. If two
				// cells share an ordinal, the later one in the list wins.
				rowIndex = Math.DivRem(index, columnCount, out colIndex);
				returnValue[rowIndex, colIndex] = cell;
			}

			return returnValue;
		}
	}
}
