/*
 * Animates row deletion in a CPGridView. Removed cells fade out and are shifted against the change
 * in scroll position, while cells placed during the layout start lower by the height of removed
 * rows ahead of them.
 */
using JavaScriptCore;


namespace Infragistics
{
public class CPGridViewDeleteRowAnimator : CPGridViewCellAnimator
{
    /// <summary>
    /// A new cell starts at its frame Y plus the summed heights of removed cells at or before its
    /// path, with each section_row counted once. Once any height is counted, every later removed
    /// entry is counted as well. Example: removed rows 1 and 2 of heights 40 and 50 put a row-3
    /// cell at Y 200 into place at 290.
    /// </summary>
    public override void MeasureNewCellToLocation(CPGridViewLayoutEngine engine, CPGridViewCellBase cell) 
    {
        double yDiff = cell.FrameY;
        
        
        double summedHeight = 0;
        if (CellsBeingRemoved != null) {
                
            CPDictionary existing = new CPDictionary();
            int c = CellsBeingRemoved.Count;
            for (int i = 0; i < c; i++) {
                CPGridViewCellBase removed = (CPGridViewCellBase)CellsBeingRemoved[i];
                if (summedHeight > 0 || removed.Path.SectionIndex < cell.Path.SectionIndex ||
                        (removed.Path.SectionIndex == cell.Path.SectionIndex && removed.Path.RowIndex <= cell.Path.RowIndex )) {
                    
                    string key = removed.Path.SectionIndex + "_" + removed.Path.RowIndex;
                    if (!existing.ContainsKey(key)) {
                        existing[key] = key;
                        summedHeight += removed.CurrentHeight;
                    }
                }
            }
            
            // When no removed cell precedes this one, it starts one cell height above the current
            // content offset.
            if (summedHeight == 0) {
                yDiff = cell.GridView.GetContentOffsetY() - (cell.FrameH);
            }
        }
         
        yDiff += summedHeight;
        
        engine.MeasureCell(cell, cell.FrameX, yDiff, cell.FrameW, cell.FrameH);
    }
    
    public override void AddCellBeingRemoved(CPGridViewLayoutEngine engine, CPGridViewCellBase cell) 
    {
        base.AddCellBeingRemoved(engine, cell);
        
        // Negating DifferenceInVerticalScrollPosition offsets the removed cell against the scroll
        // change before it fades to zero opacity.
        engine.MeasureCell(cell, cell.FrameX, cell.FrameY + this.DifferenceInVerticalScrollPosition*-1, cell.FrameW, cell.FrameH); 

        cell.FrameOpacity = 0;

        
    }
    
    public override void AdjustExistingCellBeingLayedOut(CPGridViewLayoutEngine engine, CPGridViewCellBase cell, double prevX, double prevY, double prevW, double prevH)
    {
        // Existing cells keep their previous frame shifted against the scroll change. Only when
        // the scroll did not change does the base adjustment apply.
        if (this.DifferenceInVerticalScrollPosition != 0) {
            engine.MeasureCell(cell, prevX, 
                    prevY + this.DifferenceInVerticalScrollPosition*-1, prevW, prevH);
        }
        else {
            base.AdjustExistingCellBeingLayedOut(engine, cell, prevX, prevY, prevW, prevH);    
        }
    }
}
}
