/*
 * Cell animator for removing a bucket column. Every cell is shifted by the negated change in
 * horizontal scroll position. The removed cell's stored frame is placed at content offset Y plus
 * content height, which is below the content.
 */
using Infragistics;

namespace Infragistics
{
	public class CPBucketRemoveCellAnimator : CPGridViewCellAnimator
	{
		public override void AddCellBeingRemoved(CPGridViewLayoutEngine engine, CPGridViewCellBase cell)
		{
			base.AddCellBeingRemoved(engine, cell);
			engine.MeasureCell(cell, cell.FrameX + DifferenceInHorizontalScrollPosition * -1.0, cell.FrameY, cell.FrameW, cell.FrameH);
			cell.StoreFrame(cell.FrameX + DifferenceInHorizontalScrollPosition * -1.0, cell.GridView.GetContentOffsetY() + cell.GridView.GetContentHeight(), cell.FrameW, cell.FrameH);
		}

		public override void AdjustExistingCellBeingLayedOut(CPGridViewLayoutEngine engine, CPGridViewCellBase cell, double prevX, double prevY, double prevW, double prevH)
		{
			engine.MeasureCell(cell, prevX + DifferenceInHorizontalScrollPosition * -1.0, prevY, prevW, prevH);
		}
	}
}
