using System;
using System.Linq;
using Infragistics;
using Infragistics.Collections;
using Infragistics.Controls;
using Infragistics.Documents.Excel;
using Infragistics.Portable;

namespace Infragistics.Controls.Grids.Core
{
	/// <summary>
	/// Draws horizontal and vertical gridlines as merged segments, breaking them wherever a
	/// gridline would cross a fill, a border or a merged region.
	/// </summary>
	internal class SpreadsheetPaneGridlineLayer : SpreadsheetRendererElementLayer<SpreadsheetPane>
	{
		#region Members

		private IPropertyChangeListener _listener;

		#endregion //Members

		#region Constructor

		public SpreadsheetPaneGridlineLayer(SpreadsheetPane pane, Infragistics.Controls.Primitives.IRendererElementLayerView<SpreadsheetPane, ISpreadsheetGraphics> view)
			: base(pane, view, PredefinedSpreadsheetLayers.Gridlines)
		{
			this._listener = new PropertyChangeListener<SpreadsheetPaneGridlineLayer>(this,
				static (panel, sender, property, extraInfo) => panel.OnSubObjectPropertyChanged(sender, property, extraInfo), false);

			SpreadsheetUtilities.AddListener(pane, this._listener, true);
		}

		#endregion //Constructor

		#region Base Implementation

		internal override Infragistics.Controls.Primitives.RenderLayerType LayerType
		{
			get { return Infragistics.Controls.Primitives.RenderLayerType.Borders; }
		}

		protected override void OnUnloadedOverride()
		{
			base.OnUnloadedOverride();

			if (this.ViewModel != null)
				SpreadsheetUtilities.RemoveListener(this.ViewModel, this._listener);
		}

		internal override SpreadsheetRenderCache RenderCache
		{
			get { return this.ViewModel.Owner.RenderCache; }
		}

		internal override void Render(ISpreadsheetGraphics g, PixelConverter dpi, Rect renderRect, Point elementDpiOffset)
		{
			var pane = this.ViewModel;
			// The value and fill arrays are indexed with a one-cell margin, so row r and column c
			// of the visible area are found at [r + 1, c] here.
			var values = pane.CellValueArray;
			var pen = pane.GridlinePen;
			var fill = pane.CellFillArray;
			// If we haven't rendered the pane yet or not zoomed enough, don't draw the gridlines
			//
			var rowOffsets = pane.RowScrollRegion.GetRelativeItemPositions(true, false);
			var columnOffsets = pane.ColumnScrollRegion.GetRelativeItemPositions(true, false);
			// The offset arrays hold one more edge than there are items, so their length minus one
			// is the number of visible rows or columns.
			int rowCount = rowOffsets.Length - 1;
			int columnCount = columnOffsets.Length - 1;

			// Don't draw gridlines until the user has zoomed in far enough to see them.
			if (values == null || pen == null || rowCount <= 0 || columnCount <= 0 || pane.RowScrollRegion.ZoomLevel < 0.4)
				return;

			var pixelSizeX = pane.RowScrollRegion.PixelSizeX;

			var thickness = SpreadsheetUtilities.GetPenThickness(CellBorderPen.Thin, pixelSizeX);
			var halfThickness = thickness / 2;

			double x, y;
			double left = elementDpiOffset.X;
			double top = elementDpiOffset.Y;
			var d = dpi.LogicalToDevicePixelFactor;
			var doubleD = d * 2;
			x = -left;
			// The half-thickness shift centres horizontal lines on the snapped row edge.
			y = halfThickness - top;

			for (int row = 0; row < rowCount; row++)
			{
				// A gridline should extend through the whole row, even if the row is partial. 
				// Use a snapping algorithm that will show this extra pixel if there is any fraction of the row visible.
				double rowBottom = dpi.SnapUp(rowOffsets[row + 1] + renderRect.Y) - y;

				// Start with -1 to indicate that there is no current segment
				int startColumn = -1;
				double startOffset = 0;

				// Horizontal line under row r compares the cell above, [row + 1, col], with the
				// cell below, [row + 2, col].
				for (int col = 1; col <= columnCount; col++)
				{
					// any gridline that touches a filled cell should be omitted, so we need to check whether either touching
					// cells will be drawn using a background
					//
					bool hasFill =
						fill[row + 1, col].Background != null ||
						fill[row + 2, col].Background != null;

					// DrawBottomBorder
					//
					bool hasTopBorder = fill[row + 2, col].TopBorderStyle != CellBorderLineStyle.None;

					// DrawLeftBorder
					//
					bool hasLeftBorder =
						fill[row + 1, col].LeftBorderStyle != CellBorderLineStyle.None ||
						fill[row + 2, col].LeftBorderStyle != CellBorderLineStyle.None;

					// check if they are in the same merged cell region
					bool mergedTogether = values[row + 1, col] != null && values[row + 1, col] == values[row + 2, col];

					// if any of these conditions are met, then we need to omit the line, and draw the segment if there is one being rendered
					//
					if (hasFill || hasTopBorder || (startColumn >= 0 && hasLeftBorder) || mergedTogether)
					{
						// A left border ends the segment one device pixel before it, or two when
						// the border is thicker than 1, so the gridline doesn't poke past the
						// border.
						if (startColumn >= 0)
						{
							var offset = 0d;
							var startHalfOffset = 0d;
							if (hasLeftBorder)
							{
								startHalfOffset = Math.Max(
									SpreadsheetUtilities.GetBorderThickness(fill[row + 1, col].LeftBorderStyle),
									SpreadsheetUtilities.GetBorderThickness(fill[row + 2, col].LeftBorderStyle));

								if (startHalfOffset > 1)
									offset = -doubleD;
								else
									offset = -d;
							}
							else if (hasFill || hasTopBorder)
							{
								// make sure to keep the pixel factor above so we can make sure it doesn't get
								// covered below
								offset = -d;
							}

							g.DrawLine(pen, pixelSizeX,
								dpi.SnapUp(columnOffsets[startColumn] + startOffset + renderRect.X) - x, rowBottom,
								dpi.SnapUp(columnOffsets[col - 1] + offset + renderRect.X) - x, rowBottom
								);

							// Start a new segment if there is a left border but nothing else that omits the line
							if (hasLeftBorder && !hasTopBorder && !mergedTogether && !hasFill)
							{
								startColumn = col - 1;
								startOffset = startHalfOffset > 2 ? 1 : 0;
							}
							else
							{
								startColumn = -1;
								startOffset = 0;
							}
						}
					}
					else if (startColumn < 0)
					{
						// no segment, start one now
						startColumn = col - 1;

						startOffset = hasLeftBorder && Math.Max(
							SpreadsheetUtilities.GetBorderThickness(fill[row + 1, col].LeftBorderStyle),
							SpreadsheetUtilities.GetBorderThickness(fill[row + 2, col].LeftBorderStyle)) > 2
							? 1 : 0;
					}
				}

				// seal up the segment if there is one
				if (startColumn >= 0)
				{
					g.DrawLine(pen, pixelSizeX,
						dpi.SnapUp(columnOffsets[startColumn] + startOffset + renderRect.X) - x, rowBottom,
						dpi.SnapUp(columnOffsets[columnCount] + renderRect.X) - x, rowBottom
						);
				}
			}

			// Vertical pass: lines run down the right edge of each column and are shifted by half
			// the thickness instead of rows.
			x = halfThickness - left;
			y = -top;

			for (int col = 1; col <= columnCount; col++)
			{
				// A gridline should extend through the whole col, even if the col is partial. 
				// Use a snapping algorithm that will show this extra pixel if there is any fraction of the col visible.
				double colRight = dpi.SnapUp(columnOffsets[col] + renderRect.X) - x;

				// Start with -1 to indicate that there is no current segment
				int startRow = -1;
				double startOffset = 0;

				for (int row = 0; row < rowCount; row++)
				{
					// any gridline that touches a filled cell should be omitted, so we need to check whether either touching
					// cells will be drawn using a background
					//
					bool hasFill =
						fill[row + 1, col].Background != null ||
						fill[row + 1, col + 1].Background != null;

					// DrawRightBorder
					//
					bool hasLeftBorder = fill[row + 1, col + 1].LeftBorderStyle != CellBorderLineStyle.None;

					// DrawTopBorder
					//
					bool hasTopBorder =
						fill[row + 1, col].TopBorderStyle != CellBorderLineStyle.None ||
						fill[row + 1, col + 1].TopBorderStyle != CellBorderLineStyle.None;

					// check if they are in the same merged cell region
					bool mergedTogether = values[row + 1, col] != null && values[row + 1, col] == values[row + 1, col + 1];

					// if any of these conditions are met, then we need to omit the line, and draw the segment if there is one being rendered
					//
					if (hasFill || hasLeftBorder || (startRow >= 0 && hasTopBorder) || mergedTogether)
					{
						if (startRow >= 0)
						{
							var offset = 0d;
							var startHalfOffset = 0d;
							if (hasTopBorder)
							{
								startHalfOffset = Math.Max(
									SpreadsheetUtilities.GetBorderThickness(fill[row + 1, col].TopBorderStyle),
									SpreadsheetUtilities.GetBorderThickness(fill[row + 1, col + 1].TopBorderStyle));

								if (startHalfOffset > 1)
									offset = -doubleD;
								else
									offset = -d;
							}
							else if (hasFill || hasLeftBorder)
							{
								// extend through it
								offset = -d;
							}

							g.DrawLine(pen, pixelSizeX,
								colRight, dpi.SnapUp(rowOffsets[startRow] + startOffset + renderRect.Y) - y,
								colRight, dpi.SnapUp(rowOffsets[row] + offset + renderRect.Y) - y
								);

							// Start a new segment if there is a top border but nothing else that omits the line
							if (hasTopBorder && !hasLeftBorder && !mergedTogether && !hasFill && fill[row + 1, col + 1].LeftBorderStyle == CellBorderLineStyle.None)
							{
								startRow = row;
								startOffset = startHalfOffset > 2 ? 1 : 0;
							}
							else
							{
								startRow = -1;
								startOffset = 0;
							}
						}
					}
					else if (startRow < 0)
					{
						// no segment, start one now
						startRow = row;
						startOffset = hasTopBorder && Math.Max(
							SpreadsheetUtilities.GetBorderThickness(fill[row + 1, col].TopBorderStyle),
							SpreadsheetUtilities.GetBorderThickness(fill[row + 1, col + 1].TopBorderStyle)) > 2
							? 1 : 0;
					}
				}

				// seal up the segment if there is one
				if (startRow >= 0)
				{
					g.DrawLine(pen, pixelSizeX,
						colRight, dpi.SnapUp(rowOffsets[startRow] + startOffset  + renderRect.Y) - y,
						colRight, dpi.SnapUp(rowOffsets[rowCount] + renderRect.Y) - y
						);
				}
			}
		}
		#endregion



		#region Methods

		private void OnSubObjectPropertyChanged(object sender, string property, object extraInfo)
		{
			bool invalidate = false;

			// Other changes, including scrolling, do not trigger a redraw from this layer.
			switch (property)
			{
				case "CellValueArray":
				case "CellFillArray":
				case "GridlinePen":
					if (sender == this.ViewModel)
						invalidate = true;

					break;
			}

			if (invalidate)
				this.InvalidateRender();
		}

		#endregion //Methods
	}
}
