/*
 * Sizes the panel to the grid's whole content area and places it against the grid's current scroll
 * position, the first time a cell is added while the panel is hidden.
 */
namespace Infragistics
{
    public class CPGridViewCellsPanel : CPGridViewCellsPanelBase
    {
        public CPGridViewCellsPanel(string contextId) : base(contextId)
        {
        }

        /* virtual protected */
        protected override void EnsureIsMeasured() 
        {
            CPGridView grid = (CPGridView)this.GetParent();
            // The offsets are negated so the panel moves opposite to the scroll: with content
            // scrolled down by 100, the panel sits at y = -100.
            grid.MeasureView(this, 
                -grid.GetContentOffsetX(),
                -grid.GetContentOffsetY(),
                grid.GetContentWidth(),
                grid.GetContentHeight());
        }
    }
}
