/*
 * Cell animator for inserting a bucket column into a single-row grid. A new cell starts at the
 * centre of the add-button cell, or just past the visible right edge when there is none, with a
 * 1x1 size. Existing and removed cells are shifted by the negated change in horizontal scroll
 * position. After layout the grid is scrolled to its right end.
 */
using Infragistics;

namespace Infragistics
{
	public class CPBucketAddCellAnimator : CPGridViewCellAnimator
	{
		private bool _hasAddButton;

		public CPBucketAddCellAnimator(bool hasAddButton)
		{
			_hasAddButton = hasAddButton;
		}

		/// <summary>
		/// The add-button cell is taken to be the cell at path (0, 0, last column index). Its
		/// centre is corrected by the scroll change so the start point matches where that cell was
		/// on screen.
		/// </summary>
		public override void MeasureNewCellToLocation(CPGridViewLayoutEngine engine, CPGridViewCellBase cell)
		{
			int index = cell.GridView.GetDataSource().GetNumberOfColumnsInGrid() - 1;
			CPGridViewCellBase addButtonCell = _hasAddButton ? cell.GridView.CellAtPath(new CPCellPath(0, 0, index)) : null;
			double startX = (addButtonCell != null) ? (addButtonCell.FrameX + addButtonCell.FrameW / 2.0 + DifferenceInHorizontalScrollPosition * -1.0) : (cell.GridView.CurrentWidth + cell.GridView.GetContentOffsetX());
			double x = startX;
			engine.MeasureCell(cell, x, cell.FrameY + cell.FrameH / 2.0, 1.0, 1.0);
		}

		public override void AddCellBeingRemoved(CPGridViewLayoutEngine engine, CPGridViewCellBase cell)
		{
			base.AddCellBeingRemoved(engine, cell);
			if (base.DifferenceInHorizontalScrollPosition != 0.0)
			{
				engine.MeasureCell(cell, cell.FrameX + DifferenceInHorizontalScrollPosition * -1.0, cell.FrameY, cell.FrameW, cell.FrameH);
			}
		}

		public override void AdjustExistingCellBeingLayedOut(CPGridViewLayoutEngine engine, CPGridViewCellBase cell, double prevX, double prevY, double prevW, double prevH)
		{
			if (DifferenceInHorizontalScrollPosition != 0.0)
			{
				engine.MeasureCell(cell, prevX + DifferenceInHorizontalScrollPosition * -1.0, prevY, prevW, prevH);
			}
			else
			{
				base.AdjustExistingCellBeingLayedOut(engine, cell, prevX, prevY, prevW, prevH);
			}
		}

		/// <summary>
		/// Ignores the previous offset and scrolls to content width minus view width plus right
		/// inset, clamped at 0. Content 1000, width 400 and inset 20 give 620; content narrower
		/// than the view gives 0.
		/// </summary>
		public override double AdjustHorizontalScrollPosition(CPGridViewLayoutEngine engine, CPGridView grid, double prevContentOffsetX)
		{
			double offsetX = prevContentOffsetX;
			offsetX = grid.ActualContentWidth - grid.CurrentWidth + grid.RightInset;
			offsetX = System.Math.Max(offsetX, 0.0);
			grid.ScrollTo(offsetX, grid.GetContentOffsetY());
			return offsetX;
		}
	}
}
