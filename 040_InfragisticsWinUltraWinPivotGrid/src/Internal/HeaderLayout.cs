using Infragistics.Olap.Core;
using Infragistics.Olap.Core.Data;
using Infragistics.Win.UltraWinPivotGrid.Data;
using Infragistics.Win.UltraWinPivotGrid.UIElements;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinPivotGrid.Internal
{
	/// <summary>
	/// Static helpers that turn header cells into grid slots, relative rectangles and header UI
	/// elements. All bounds are relative to the header area and get shifted by the container origin
	/// and scroll offset only in PositionHeaders.
	/// </summary>
	internal static class HeaderLayout
	{
		#region GetHeaderGrid

		/// <summary>
		/// Builds a row-by-column map in which a spanned header fills every slot it covers. Null or
		/// empty input, or no header on the named axis, gives a 0x0 array. The axis name is matched
		/// ignoring case.
		/// </summary>
		public static TableViewHeaderCell[,] GetHeaderGrid(string axisName, IList<TableViewHeaderCell> headers)
		{
			int maxColIndex = -1;
			int maxRowIndex = -1;
			// Only headers on this axis set the grid size. Each header's last covered index (index
			// plus span, less one) is used, so spanned slots fit inside the array.
			for (int i = 0, count = headers != null ? headers.Count : 0; i < count; i++)
			{
				TableViewHeaderCell currentHeader = headers[i];
				if (!String.Equals(axisName, currentHeader.AxisName, StringComparison.InvariantCultureIgnoreCase))
					continue;
				maxColIndex = Math.Max(maxColIndex, Math.Max(currentHeader.ColumnIndex, currentHeader.ColumnIndex + currentHeader.ColumnSpan - 1));
				maxRowIndex = Math.Max(maxRowIndex, Math.Max(currentHeader.RowIndex, currentHeader.RowIndex + currentHeader.RowSpan - 1));
			}

			if (maxRowIndex < 0 || maxColIndex < 0)
				return new TableViewHeaderCell[0, 0];  // no headers


			// The maxima are indices, so one is added to get counts. For example, a largest
			// ColumnIndex of 2 gives 3 columns.
			maxColIndex = maxColIndex + 1;
			maxRowIndex = maxRowIndex + 1;
			TableViewHeaderCell[,] grid = new TableViewHeaderCell[maxRowIndex, maxColIndex];
			// This fill pass checks AxisName, so only headers on the named axis are written into
			// the grid.
			for (int i = 0, count = headers.Count; i < count; i++)
			{
				TableViewHeaderCell header = headers[i];
				if (!String.Equals(axisName, header.AxisName, StringComparison.InvariantCultureIgnoreCase))
					continue;
				int startRow = header.RowIndex;
				int endRow = startRow + header.RowSpan;
				int startCol = header.ColumnIndex;
				int endCol = startCol + header.ColumnSpan;

				for (int row = startRow; row < endRow; row++)
				{
					for (int col = startCol; col < endCol; col++)
					{
						// Where spans overlap, the header later in the list wins the slot.
						grid[row, col] = header;
					}
				}
			}

			return grid;
		}

		#endregion  // GetHeaderGrid

		#region CalculatePositions

		/// <summary>
		/// Maps each distinct header to its bounds. The column axis takes x and width from the
		/// shared column widths. The row axis asks the row header size manager. Extent is the total
		/// area size, and it stays empty when there are no headers.
		/// </summary>
		public static Dictionary<TableViewHeaderCell, CellPosition> CalculatePositions(
			AxisType axisType,
			string axisName,
			Metrics metrics,
			IList<TableViewHeaderCell> headers, 
			TableViewHeaderCell[,] grid, 
			out Size extent)
		{
			if (grid == null)
				grid = GetHeaderGrid(axisName, headers);

			var pGrid = metrics.Control;
			var returnValue = new Dictionary<TableViewHeaderCell, CellPosition>();
			extent = Size.Empty;


			var defaultHeaderSize = metrics.DefaultHeaderSize;
			int columnCount = grid.GetLength(1);  // 2nd dimension will always be columns
			int rowCount = grid.GetLength(0);
			if (rowCount <= 0 || columnCount <= 0)
				return returnValue;


			int rowHeight = axisType == AxisType.Columns ? metrics.ColumnHeaderHeight : metrics.RowHeaderHeight;

			// use the column info if this is the column axis
			Tuple<int, int>[] colInfo =
				axisType == AxisType.Columns
				? Metrics.GetColumnWidths(pGrid)
				: null;

			RowHeaderAreaSizeManager rhasm = pGrid.RowHeaderAreaSizeManager;

			// Loop through each row
			for (int row = 0; row < rowCount; row++)
			{
				// Every grid row has the same height, so row 3 with a height of 20 starts at y =
				// 60.
				int rowTopY = row * rowHeight;

				// loop through each column in this row
				for (int col = 0; col < columnCount; col++)
				{
					var header = grid[row, col];
					if (header == null)
						continue;

					int width = 0;
					int colXPos = 0;

					if (colInfo == null)
					{
						int colX = 0;
						width = rhasm.GetWidthStandard(header, out colX);
						colXPos = colX;
					}
					else
					{
						Metrics.GetColumnHeaderPosAndWidth(pGrid, colInfo, header.ColumnIndex, header.ColumnSpan, out colXPos, out width);
					}

					bool isFirstRow = row == 0;
					// A spanned header is met in every row it covers. Comparing with >= keeps the
					// flag correct for rows past its origin, and only the first visit is stored
					// below.
					bool isLastRow = row + header.RowSpan >= rowCount; // don't rely on equal to rowCount because of merged cells
					bool isFirstCol = col == 0;
					bool isLastCol = col + header.ColumnSpan >= columnCount; // don't rely on equal to columnCount because of merged cells


					// The width already covers the whole ColumnSpan. The height is the per-row
					// height times RowSpan.
					Size size = new Size(width, rowHeight * header.RowSpan);
					Point location = new Point(colXPos, rowTopY);
					Rectangle rect = new Rectangle(location, size);

                    
					Size span = new Size(header.ColumnSpan, header.RowSpan);

					// ignore adding mutliple headers that are merged and appear twice in grid.
					if (returnValue.ContainsKey(header) == false)
					{
						Point gridPos = new Point(col, row);
						returnValue.Add(header, new CellPosition(rect, isFirstRow, isLastRow, isFirstCol, isLastCol, gridPos, span));
					}
				}
			}


			// The row axis uses the size manager's total width. The column axis uses the right
			// edge of the last column (left plus width) when widths exist, and otherwise
			// columnCount times the default width.
			int colWidthSum = axisType == AxisType.Columns ? columnCount * defaultHeaderSize.Width : rhasm.Width;
			// Compute the width of the header area based on the last column
			if (colInfo != null && colInfo.Length > 0)
			{
				var lastInfo = colInfo[colInfo.Length-1];
				colWidthSum = lastInfo.Item1 + lastInfo.Item2;
			}

            // Set the extent based upon sum of widths of all columns, and the total number of rows
            //
            extent = new Size(colWidthSum, rowCount * rowHeight);
			return returnValue;
		}

		#endregion // CalculatePositions

		#region CalculateRowHeaderPositionsCompact

		/// <summary>
		/// Compact row layout: each hierarchy gets one column. Inside that column a header is
		/// indented by its level times the resolved indentation, and the indent is taken off its
		/// width.
		/// </summary>
		public static Dictionary<TableViewHeaderCell, CellPosition> CalculateRowHeaderPositionsCompact(
			string axisName,
			Metrics metrics,
			IList<TableViewHeaderCell> headers,
			TableViewHeaderCell[,] grid,
			int[] levelsByHierarchy,
			out Size extent)
		{
			if (grid == null)
				grid = GetHeaderGrid(axisName, headers);

			var pGrid = metrics.Control;
			var dataView = pGrid.DataView;
			var returnValue = new Dictionary<TableViewHeaderCell, CellPosition>();
            var hasm = pGrid.RowHeaderAreaSizeManager;

			extent = Size.Empty;

			var defaultHeaderSize = metrics.DefaultHeaderSize;
			int columnCount = grid.GetLength(1);  // 2nd dimension will always be columns
			int rowCount = grid.GetLength(0);
			if (rowCount <= 0 || columnCount <= 0)
				return returnValue;

			int rowHeight = metrics.RowHeaderHeight;
			int rowHeaderIndentation = pGrid.RowHeaderIndentationResolved;

			// Holds the bounds of each hierarchy's row header area
			Rectangle[] columnBounds = new Rectangle[levelsByHierarchy.Length];
			// Widths come from the user-resized width when one exists, otherwise the default, and
			// never less than 10 pixels. Hierarchy i starts where hierarchy i-1 ends.
			int defaultCachedWidth = 0;

			int totalColWidth = 0; 
			for (int i = 0; i < levelsByHierarchy.Length; i++)
			{
				defaultCachedWidth = hasm.GetDefaultColumnWidth(i);
				int minWidth = 10;
				var cachedWidth = hasm.GetColumnWidth(i);
				int width = cachedWidth.HasValue ? cachedWidth.Value : defaultCachedWidth;
				width = Math.Max(width, minWidth);

				columnBounds[i] = new Rectangle(totalColWidth, 0, width, rowCount * rowHeight);
                totalColWidth += width;
			}

			for (int row = 0; row < rowCount; row++)
			{
				int rowTopY = row * rowHeight;
				// loop through each column in this row

				for (int col = 0; col < columnCount; col++)
				{
					var cachedWidth = hasm.GetColumnWidth(col);
					// Handle compact row headers
					var header = grid[row, col];
					// A header covering several slots is handled only at its first slot. A header
					// with no axis member is skipped for that slot and is tried again at its next
					// slot.
					if (header != null && returnValue.ContainsKey(header) == false)
					{
						var member = dataView.GetAxisMember(header);
						if (member == null)
							continue;

						// Get the width of the cell 
						int level = header.LevelNumber;
						int thisHierarchyNumber = header.HierarchyNumber;
						int hrhi = levelsByHierarchy[thisHierarchyNumber];
						int indent = level * rowHeaderIndentation;
						int colXPos = indent;

						int colWidth = hasm.GetDefaultColumnWidth(col);
						// Example: an indentation of 15 at level 2 with a width of 120 gives x =
						// 30 and a width of 90. This width uses the grid column number, not
						// columnBounds, so the 10-pixel minimum does not apply here.
						colWidth = colWidth - indent;

						if (cachedWidth.HasValue)
							colWidth = cachedWidth.Value - indent;

						bool isFirstRow = row == 0;
						bool isLastRow = row + header.RowSpan >= rowCount; // don't rely on equal to rowCount because of merged cells
						bool isFirstCol = col == 0;
						bool isLastCol = col + header.ColumnSpan >= columnCount; // don't rely on equal to columnCount because of merged cells

						// The height follows HeaderSpan, with at least one row. The top comes from
						// RowOrigin rather than the row where the header was found.
						int headerSpan = Math.Max(header.HeaderSpan, 1);
						Size size = new Size(colWidth, rowHeight * headerSpan);
						Point location = new Point(colXPos, rowTopY);
						Rectangle rect = new Rectangle(location, size);
						rect.Y = rowHeight * header.RowOrigin;

						if (header.HierarchyNumber > 0)
						{
							// Adjust the left position base upon the right edge of the previous hierarchy
							rect.X += columnBounds[header.HierarchyNumber - 1].Right;
						}
						Size span = new Size(header.ColumnSpan, header.RowSpan);

						returnValue.Add(header, new CellPosition(rect, isFirstRow, isLastRow, isFirstCol, isLastCol, new Point(col, row), span));
					}
				}
			}
			extent = new Size(totalColWidth, rowCount * rowHeight);
			return returnValue;
		}

		#endregion  // CalculateRowHeaderPositionsCompact

		#region CalculateRowHeaderPositionsSuperCompact

		/// <summary>
		/// Super compact layout: all levels of a hierarchy share one column whose left edge is
		/// looked up by HierarchyNumber. Extent is known before the positions are made.
		/// </summary>
		public static Dictionary<TableViewHeaderCell, CellPosition> CalculateRowHeaderPositionsSuperCompact(
			string axisName,
			Metrics metrics,
			IList<TableViewHeaderCell> headers,
			TableViewHeaderCell[,] grid,
			int[] levelsByHierarchy,
			out Size extent)
		{
			if (grid == null)
				grid = GetHeaderGrid(axisName, headers);

			var pGrid = metrics.Control;
			var rhasm = pGrid.RowHeaderAreaSizeManager;
			var returnValue = new Dictionary<TableViewHeaderCell, CellPosition>();

			extent = Size.Empty;
			int columnCount = grid.GetLength(1);  // 2nd dimension will always be columns
			int rowCount = grid.GetLength(0);
			if (rowCount <= 0 || columnCount <= 0)
				return returnValue;

			int rowHeight = metrics.RowHeaderHeight;
			int totalColWidth = 0; 

			// Used to hold the left positions of the super compact row header areas
			int[] columnLefts = new int[columnCount];

			int rowHeaderIndentation = pGrid.RowHeaderIndentationResolved;

			// first iterator - get the column widths and positions
			int defaultWidth = 0;
			int width = 0;
			// This loop fills columnLefts only up to the hierarchy count. Any higher columns keep
			// a left of 0.
			for (int i = 0; i < levelsByHierarchy.Length; i++)
			{
				var cachedWidth = rhasm.GetColumnWidth(i);
                defaultWidth = rhasm.GetDefaultColumnWidth(i);
				int minWidth = 10;
				width = cachedWidth.HasValue ? cachedWidth.Value : defaultWidth;
				width = Math.Max(width, minWidth);

				columnLefts[i] = totalColWidth;
				totalColWidth += width;
			}

			extent = new Size(totalColWidth, rowCount * rowHeight);

			// lastly - create the positions
			for (int row = 0; row < rowCount; row++)
			{
				int rowTopY = row * rowHeight;
				// loop through each column in this row
				for (int col = 0; col < columnCount; col++)
				{
					var header = grid[row, col];
					if (header == null)
						continue;

					int leftX = 0;
					width = 0;
					int levels = levelsByHierarchy[col];

					var cachedWidth = rhasm.GetColumnWidth(col);
                    defaultWidth = rhasm.GetDefaultColumnWidth(col);
					// Unlike the first pass, this width is not raised to the 10-pixel minimum.
					width = cachedWidth.HasValue ? cachedWidth.Value : defaultWidth;
					leftX = columnLefts[header.HierarchyNumber];

					bool isFirstRow = row == 0;
					bool isLastRow = row + header.RowSpan >= rowCount; // don't rely on equal to rowCount because of merged cells
					bool isFirstCol = col == 0;
					bool isLastCol = col + header.ColumnSpan >= columnCount; // don't rely on equal to columnCount because of merged cells

					Size size = new Size(width, rowHeight * header.RowSpan);
					Point location = new Point(leftX, rowTopY);
					Rectangle rect = new Rectangle(location, size);

					Size span = new Size(header.ColumnSpan, header.RowSpan);

					// ignore adding mutliple headers that are merged and appear twice in grid.
					if (returnValue.ContainsKey(header) == false)
					{
						Point gridPos = new Point(col, row);
						returnValue.Add(header, new CellPosition(rect, isFirstRow, isLastRow, isFirstCol, isLastCol, gridPos, span));
					}
				}
			}

			return returnValue;
		}

		#endregion  // CalculateRowHeaderPositionsSuperCompact

		#region PositionHeaders

		/// <summary>
		/// Creates UIElements to display headers
		/// </summary>
		public static void PositionHeaders(UltraPivotGrid control, UIElement container, Point offset,
			UIElementsCollection recycled, IDictionary<TableViewHeaderCell, CellPosition> positions, HeaderType headerType, bool compact)
		{
			Metrics metrics = control != null ? control.Metrics : null;
			if (metrics == null)
				return;

			// Clipped headers are restored to at least this single-row height. Multi-row headers
			// keep their clipped height.
			int rowHeight = headerType == HeaderType.Column ? metrics.ColumnHeaderHeight : metrics.RowHeaderHeight;

			// Element rects are in container coordinates. Relative bounds are moved by the inner
			// origin and then by the scroll offset.
			var bounds = container.RectInsideBorders;
			var children = container.ChildElements;
			var origin = bounds.Location;

			var list = new List<Tuple<TableViewHeaderCell, CellPosition>>(positions.Count);
			foreach (var kvp in positions)
				list.Add(new Tuple<TableViewHeaderCell, CellPosition>(kvp.Key, kvp.Value));

			// sort the headers if we have compact rows.
			if (compact && headerType == HeaderType.Row)
				list.Sort(new LevelSorter());

			foreach(var item in list)
			{
				#region Prepare Header Element

				var header = item.Item1;

				var pos = item.Item2;

				var rect = pos.RelativeBounds;

				rect.X += origin.X;
				rect.Y += origin.Y;

				rect.X -= offset.X;
				rect.Y -= offset.Y;

				// Headers wholly outside the visible area get no element.
				Rectangle intersect = Rectangle.Intersect(rect, bounds);
				if (intersect.IsEmpty)
					continue;

				// Store the clipped height so that when the y and height were clipped
				// we can restore the full height and shift the rect back up if its top was clipped.
				int origHeight = rowHeight - intersect.Height;
				// When clipping cut a header below one row high, it is given a full row again. If
				// its top was cut off, it is moved up so its bottom edge stays in place.
				if (origHeight > 0)
				{
					intersect.Height = rowHeight;

					if (rect.Top < bounds.Top)
						intersect.Y -= origHeight;
				}
				

				#endregion  // Prepare Header Element

				#region Recycling

				// An element of the right header type is reused from the recycled pool when there
				// is one, and is re-initialized with the new header. Otherwise a new element is
				// made.
				HeaderUIElement headerElement = 
					headerType == HeaderType.Column ? UIElementBase.Recycle(recycled, typeof(ColumnHeaderUIElement)) as HeaderUIElement
					: UIElementBase.Recycle(recycled, typeof(RowHeaderUIElement)) as HeaderUIElement;

				if (headerElement != null)
				{
					headerElement.Initialize(pos.Flags, header, pos.GridPos, pos.Span);
				}
				else
				{
					headerElement = headerType == HeaderType.Column
					? (HeaderUIElement)new ColumnHeaderUIElement(container, header, pos.Flags, pos.GridPos, pos.Span)
					: new RowHeaderUIElement(container, header, pos.Flags, pos.GridPos, pos.Span);
				}

				#endregion  // Recycling

				#region Finish Setup and Add to Container

				headerElement.Rect = intersect;
				children.Add(headerElement);

				#endregion  // Finish Setup and Add to Container
			}
		}
		#endregion  // PositionHeaders

		#region LevelSorter

		/// <summary>
		/// Orders headers by LevelNumber only. A null tuple counts as equal to anything.
		/// </summary>
		private class LevelSorter : IComparer<Tuple<TableViewHeaderCell, CellPosition>>
		{
			int IComparer<Tuple<TableViewHeaderCell, CellPosition>>.Compare(Tuple<TableViewHeaderCell, CellPosition> x, Tuple<TableViewHeaderCell, CellPosition> y)
			{
				if (x == null || y == null)
					return 0;
				var xHeader = x.Item1;
				var yHeader = y.Item1;
				return xHeader.LevelNumber.CompareTo(yHeader.LevelNumber);
			}
		}

		#endregion  // LevelSorter
	}

	/// <summary>
	/// Relative rectangle, edge flags, grid slot and span for one header or cell. Span defaults to
	/// 1x1.
	/// </summary>
	internal class CellPosition
	{
		public CellPosition(Rectangle rect, bool firstInRow, bool lastInRow, bool firstInColumn, bool lastInColumn, Point gridPos, Size? span = null)
		{
			this.RelativeBounds = rect;
			PositionFlags flags = PositionFlags.None;
			if (firstInRow) { flags |= PositionFlags.FirstRow; }
			if (lastInRow) { flags |= PositionFlags.LastRow; }
			if (firstInColumn) { flags |= PositionFlags.FirstColumn; }
			if (lastInColumn) { flags |= PositionFlags.LastColumn; }
			this.Flags = flags;
			this.GridPos = gridPos;
			this.Span = span.HasValue ? span.Value : new Size(1, 1);
		}

		public Rectangle RelativeBounds { get; private set; }
		public PositionFlags Flags { get; private set; }
		public Point GridPos { get; private set; }
		public Size Span { get; private set; }
	}
}
