/*
 * Shows a header screen with a single-column grid of radio-button rows, one per
 * LabelIdentifierPair given to SetItems. The grid uses this class as its cell-setup delegate, so
 * cell creation, label text and click handling all come back here. A click forwards the row's data
 * through ItemSelected. LoadSubviews must run before SetItems or LayoutSubviews, since both use
 * the grid and the data source helper created there.
 */
using System.Collections.Generic;
using Infragistics.Reveal;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public class CredentialsSelectorView : RPHeaderViewControllerBase, CPGridViewCellSetupDelegate, ICredentialsSelectorView, IBaseHeaderView
    {
        public ExecutionBlock WhenUnload { private get; set; }
        private CPGridView _grid;
        private CPGridViewSingleFieldMultiColumnDataSourceHelper _dsh;
        public CredentialsSelectorView(string contextId) : base(contextId)
        {
        }
        public ObjectBlock ItemSelected { private get; set; }
        public override void LoadSubviews()
        {
            base.LoadSubviews();

            _grid = new CPGridView(this.ContextId);
            _grid.HeaderHeight = 0;
            _grid.RowSeparatorHeight = NativeUIUtility.Utility().Densify(1);
            _grid.RowHeight = CurrentTheme.ResolveItemGuide(RPEditorSettingsBaseCell.DefaultItemSizingGuide).Height;
            _grid.SelectionType = CPGridViewSelectionType.None;
            _grid.SetScrollBarVisiblitity(false, true);
            // The column definition calls back into this object as its delegate and builds every
            // cell through CreateCell.
            _dsh = new CPGridViewSingleFieldMultiColumnDataSourceHelper(ContextId, new CPGridViewColumnDefinition(ContextId, this, (string identifier) => CreateCell(identifier)), 1);
            _grid.SetDataSource(_dsh);
            InnerView.AddSubview(_grid);
        }
        public override void LayoutSubviews(double w, double h)
        {
            base.LayoutSubviews(w, h);

            // The grid fills the whole inner view, which the base class already places between the
            // header and the button area.
            InnerView.MeasureView(_grid, 0, 0, InnerView.CurrentWidth, InnerView.CurrentHeight);
        }
        public void SetItems(List<LabelIdentifierPair> items)
        {
            // Replaces the entire data set and reloads every row, so each call fully overwrites
            // the previous list.
            _dsh.Data = NativeDataLayerUtility.NativeListToCPList(items);
            _grid.ReloadData();
        }
        void CPGridViewCellSetupDelegate.CellClicked(CPGridViewCellBase cell)
        {
            // ItemSelected must be assigned before the first click, because it is invoked
            // directly.
            ItemSelected(cell.Data);
        }
        void CPGridViewCellSetupDelegate.CellDataSet(CPGridViewCellBase cell)
        {
            var lip = (LabelIdentifierPair)cell.Data;
            ((RPGridViewRadioButtonCell)cell).TextLabel.SetText(lip.Label);
        }
        CPList CPGridViewCellSetupDelegate.CellResolveOverflowItems(CPGridViewCellBase cell)
        {
            // Rows offer no overflow items.
            return null;
        }
        CPGridViewCellBase CreateCell(string identifier)
        {
            return new RPGridViewRadioButtonCell(this.ContextId, identifier);
        }
    }
}
