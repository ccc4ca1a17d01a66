/*
 * Abstract card cell with an expandable header cell on top and a nested CPGridView below, which
 * lists DSHData through a single-column data source helper whose cells come from CreateCell.
 * Subclasses supply the header, the row cells and the expansion state. A header toggle calls
 * UpdateExpandedState and then asks the outer grid to update this cell's row. The height covers
 * the header row, plus the nested rows only when expanded. Attach, detach and unload are passed on
 * to the header and grid.
 */
using System.Windows;
using Size = System.Windows.Size;

using JavaScriptCore;


namespace Infragistics
{
public abstract class CPGridViewExpandableCardCell : CPGridViewItemCellBase, CPGridViewCellSetupDelegate
{
    private CPGridViewSingleFieldMultiColumnDataSourceHelper _dsh;
    private CPGridView _gridView;
    private CPGridViewItemExpandableCell _expandableCell;

    protected abstract void UpdateExpandedState(bool expanded);
    public abstract bool IsExpanded {
        get;
    }
    protected abstract CPGridViewItemExpandableCell CreateExpandableHeaderCell(string sizingGuide);
    protected abstract CPGridViewCellBase CreateCell(string i);
    
    /// <summary>
    /// The abstract CreateExpandableHeaderCell runs here, before any subclass constructor body. The
    /// nested grid is set up with no header, no separators and no scroll bars, and SetupGrid runs
    /// before the data source is attached.
    /// </summary>
    public CPGridViewExpandableCardCell(string contextId, string itemGuideStyle, string identifier)
        : base(contextId, itemGuideStyle, identifier)
    {
        _expandableCell = this.CreateExpandableHeaderCell(itemGuideStyle);
        // Expansion changes from the header are always animated.
        _expandableCell.AddExpansionChangedListener(delegate (object o, bool b){ ExpansionChanged(b, true); });
        _expandableCell.ExpansionType = Infragistics.CPGridViewItemExpandableType.Tree;
        _expandableCell.HasSeparator = false;
        _expandableCell.SetCornerRadius(0); 
        this.ContentContainer.AddSubview(_expandableCell);

        _gridView = new CPGridView(contextId);
        this._gridView.HeaderHeight = 0;
        _gridView.RowSeparatorHeight = 0;
        _gridView.AlwaysBounceVertical = false;
        _gridView.SetScrollBarVisiblitity(false, false);
        _gridView.RowHeight = RowHeight;
        
        this.SetupGrid(_gridView);
        this.ContentContainer.AddSubview(_gridView);
        
        _dsh = this.CreateDSH(delegate(string i) {return CreateCell(i);});

        this._gridView.SetDataSource(_dsh);
        if (this.ShouldApplyShadow) {
            this.CurrentTheme.ApplyLevel1Shadow(this.ShadowView);
        }
        
        Disable();
    }
    
    /// <summary>
    /// When true, UpdateGrid skips reloading the nested grid.
    /// </summary>
    public bool IsNonVisualCell { get; set; }

    protected CPGridViewItemExpandableCell ExpandableCell {
        get {
            return _expandableCell;
        }
    }
    
    public CPGridView Grid {
        get {
            return _gridView;
        }
    }
    
    protected virtual bool ShouldApplyShadow {
        get {
            return this.SupportsShadow;
        }
    }
    
    protected virtual void SetRowHeight(double rowHeight) {
        this._gridView.RowHeight = rowHeight;
    }
    
    protected virtual void SetupGrid(CPGridView gridView) {

    }
    
    /// <summary>
    /// Assigning a new list triggers the helper's own invalidation through its Data setter before
    /// the grid reloads.
    /// </summary>
    protected void SetDataList(CPList data) {
        this._dsh.Data = data;
        this.UpdateGrid();
    }
    
    protected CPGridView ExpandedGridView {
        get {
            return _gridView;
        }
    }
    
    protected void UpdateGrid() {
        if (!IsNonVisualCell) {
            this._gridView.UpdateData(true);
        }
    }
    
    protected CPList DSHData {
        get {
            return this._dsh.Data;
        }
    }
 
    public void SetExpansionState(bool expanded, bool animate) 
    {
        this.ExpansionChanged(expanded, animate);   
    }

    private void ExpansionChanged(bool expanded, bool animate)
    {
        this.UpdateExpandedState(expanded);
        this.UpdateRow(animate);
    }

    /// <summary>
    /// Does nothing until the cell is attached to a grid. It updates the cell's own row so the
    /// outer grid can remeasure it.
    /// </summary>
    public void UpdateRow(bool animate)
    {
        if (GridView != null)
        {
            this.GridView.UpdateRowAtIndex(Path.SectionIndex, Path.RowIndex, animate);
        }
    }

    protected virtual CPGridViewSingleFieldMultiColumnDataSourceHelper CreateDSH(CreateNewCellBlock createCellBlock) {
        return new CPGridViewSingleFieldMultiColumnDataSourceHelper( new CPGridViewColumnDefinition(this.ContextId, this, createCellBlock));
    }
    
    protected override bool SupportsShadow {
        get {
            return true;
        }
    }
    
    public override void SizeChanged(double w, double h)
    {
        base.SizeChanged(w, h);
        this.LayoutCard(w, h);
    }

    
    public virtual double RowHeight {
        get {
            return this.SizingGuide.Height;
        }
    }
    
    
    /// <summary>
    /// The header takes the first RowHeight, and the grid is sized for every row plus spacing
    /// before, between and after the rows. Example: row height 48, 3 rows and spacing 8 give 144 +
    /// 32 = 176. Expansion state is not checked here.
    /// </summary>
    protected virtual void LayoutCard(double w, double h)
    {
        double rh = this.RowHeight;

        double y = 0;
        ContentContainer.MeasureView(_expandableCell, 0, y, w, rh, 1);
        y += rh;
        
        if (this._dsh.Data != null) {
            int count = this._dsh.Data.Count;
            double gridViewHeight = rh * count + this._gridView.RowSpacing * (count+1);
            MeasureGrid(0, y, w, gridViewHeight);
        }
    }
    
    protected virtual void MeasureGrid(double x, double y, double w, double h) {
        ContentContainer.MeasureView(_gridView, x, y, w, h, 1);
    }

    /// <summary>
    /// A collapsed card, or one with no data, is only one row tall.
    /// </summary>
    public override double GetCalculatedHeight()
    {
        double rh = RowHeight;
        double h = rh;
        if (this._dsh.Data != null && this.IsExpanded) {
            int count = this._dsh.Data.Count;
            double gridViewHeight = rh * count + this._gridView.RowSpacing * (count+1);
            h+= gridViewHeight;
        }
        return h;
    }

    /// <summary>
    /// The header is not placed by the outer grid, so it gets this cell's GridView and Path before
    /// its own OnAttached.
    /// </summary>
    public override void OnAttached()
    {
        base.OnAttached();
        
        this._expandableCell.GridView = this.GridView;
        this._expandableCell.Path = this.Path;
        this._expandableCell.OnAttached();
    }
    
    public override void OnDetached() {
        base.OnDetached();
        this._expandableCell.OnDetached();
    }
    
    public override void Unload() {
        base.Unload();
        
        _expandableCell.Unload();
        _gridView.Unload();
    }

    /// <summary>
    /// Delegate callbacks required by CPGridViewCellSetupDelegate: a click and a data-set notice do
    /// nothing, and no overflow items are offered.
    /// </summary>
    public void CellClicked(CPGridViewCellBase cell)
    {
    }
    
    public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
    {
        return null;
    }
    
    public virtual void CellDataSet(CPGridViewCellBase cell)
    {
    }


}
}
