// Compile-only stand-in for the outside WPF pivot grid (Infragistics.Controls.Grids: XamPivotGrid,
// XamPivotDataSelector, pivot rows/columns/cells and their events): the members 002's UC_Pivot and
// FSmartViewsForXamPivotGrid set or call. WPF does not run under Mono.
using System;
using System.Collections.ObjectModel;
using System.Windows.Controls;
using Infragistics.Olap;

namespace Infragistics.Controls.Grids
{
    public class XamPivotGrid : Control
    {
        public DataSourceBase DataSource { get; set; }
        public ObservableCollection<PivotDataColumn> DataColumns { get; } = new ObservableCollection<PivotDataColumn>();
        public ObservableCollection<PivotDataRow> DataRows { get; } = new ObservableCollection<PivotDataRow>();
        public bool AllowSuperCompactLayout { get; set; }
        public bool ParentInFrontForColumns { get; set; }
        public bool ParentInFrontForRows { get; set; }
        public event EventHandler<PivotCellControlAttachedEventArgs> CellControlAttached;
        public event EventHandler<PivotSortedColumnEventArgs> ColumnSorted;
        public void ArrangeLayout() { }
    }

    public class XamPivotDataSelector : Control
    {
        public DataSourceBase DataSource { get; set; }
    }

    public class PivotDataColumn
    {
        public bool IsTotal { get; set; }
        public bool IsVisible { get; set; }
        public string HeaderText { get; set; }
    }

    public class PivotDataRow
    {
        public bool IsTotal { get; set; }
        public bool IsVisible { get; set; }
    }

    public class PivotCellControl : Control
    {
        public PivotDataColumn DataColumn { get; set; }
        public PivotDataRow DataRow { get; set; }
    }

    public class PivotCellControlAttachedEventArgs : EventArgs
    {
        public PivotCellControl Cell { get; set; }
        public bool IsDirty { get; set; }
    }

    public class PivotSortedColumnEventArgs : EventArgs
    {
    }
}
