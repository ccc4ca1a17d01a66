/*
 * Abstract picker shown in a popup: items supplied by ResolveData appear in a multi-column grid of
 * square cells built by CreateCell. Clicking a cell passes its item index to the callback and
 * closes the popup named by PopupId. The column count starts at NumberOfColumns and shrinks when
 * the popup container is too narrow. The initial selection is applied during the first layout in
 * which its cell exists.
 */
namespace Infragistics
{
	public abstract class CPPickerBaseView : CPViewBase, CPGridViewCellSetupDelegate, CPPopupViewDelegate, CPContentPopupDynamicSizingViewDelegate
	{

		private CPGridView _gridView;
		private CPGridViewSingleFieldMultiColumnDataSourceHelper _dsh;

		private IntBlock _callback;
		
		private double _outerPadding;
		private int _selectedIndex;
		
		public string PopupId { get; set; }

		public CPPickerBaseView(string contextId, IntBlock callback, int selectedIndex) : base(contextId)
		{
			_callback = callback;
			_outerPadding = CurrentTheme.Padding20;
			
			_gridView = new CPGridView(ContextId);
			_gridView.HeaderHeight = 0;
			_gridView.RowSeparatorHeight = 0;
			_gridView.SetScrollbarsAlwaysVisible(false, true);
			_gridView.RowHeight = CurrentTheme.SmallHitSize;
			// The column width equals the row height, so cells are square.
			_gridView.ColumnWidth = CPColumnWidth.CreateWithFixedWidth(_gridView.RowHeight);
			_gridView.RowSpacing = 0;
			_gridView.ColumnSpacing = _gridView.RowSpacing;
			AddSubview(_gridView);

			_dsh = new CPGridViewSingleFieldMultiColumnDataSourceHelper(new CPGridViewColumnDefinition(ContextId, this, delegate(string i) {
				return CreateCell(i);
			}));
			
			// NumberOfColumns and ResolveData are called from this base constructor, so subclass
			// overrides run before the subclass's own constructor body.
			_dsh.NumberOfColumns = NumberOfColumns;
			
			_dsh.Data = ResolveData();

			_gridView.SetDataSource(_dsh);
			
			// Applied later in SizeChanged, because no cells exist yet.
			_selectedIndex = selectedIndex;
		}
		
		protected abstract int NumberOfColumns
		{
			get;
		}
		
		protected abstract CPList ResolveData();
		
		protected abstract CPPickerCellBase CreateCell(string i);
		
		
		public CPPopupPosition ForcedPopupPosition
		{
			get
			{
				return CPPopupPosition.Below;
			}
		}
		

		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			
			var p = _outerPadding;
			var s = _outerPadding;
			
			MeasureView(_gridView, s, p, w - _outerPadding * 2, h - _outerPadding * 2, 1);
			
			if (_selectedIndex != -1)
			{
				var childPath = new CPCellPath(_selectedIndex, 0, 0);
				// The flat item index is mapped to the grid's row and column path. The selection
				// is cleared to -1 only once the cell exists, so a layout without that cell tries
				// again next time.
				childPath = _dsh.DeNormalizePath(childPath);
				var v = _gridView.CellAtPath(childPath);
				// This is needed to make sure the initial cell is selected, otherwise weird 
				// things happen with keyboard/mouse interactions
				if (v != null)
				{
					v.SetSelected (true, false);
					_selectedIndex = -1;
				}
			}
		}

		public override double GetCalculatedHeight()
		{
			var size = _dsh.GetNumberOfRowsInSection(0);
			
			// Example: 3 rows of height 40, spacing 0 and padding 20 give 20 + 120 + 0 + 20 = 160.
			return _outerPadding + (size * _gridView.RowHeight) + (size + 1) * _gridView.RowSpacing + _outerPadding;
		}

		public override double GetCalculatedWidth()
		{
			return CalcWidthForNumberOfColumns (_dsh.NumberOfColumns);
		}

		private double CalcWidthForNumberOfColumns(int numberOfColumns)
		{
			return _outerPadding + (numberOfColumns * _gridView.ColumnWidth.Value) + (numberOfColumns + 1) * _gridView.ColumnSpacing + _outerPadding;
		}

		public void CellClicked(CPGridViewCellBase cell)
		{
			// Normalising turns the grid path back into a flat item index, which is the value the
			// callback receives.
			var path = _dsh.NormalizePath(cell.Path);
			
			if (_callback != null)
			{
				_callback (path.RowIndex);
			}
			
			CPPopupManager.Manager(ContextId).ClosePopup(PopupId, true);
		}

		public void CellDataSet(CPGridViewCellBase cell)
		{
		}

		public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
		{
			return null;
		}

		public void PopupFinishedShowing()
		{
		}

		public void PopupClosing()
		{
		}

		public void CleanupAfterPopupCloses()
		{
		}

		public void ContentPopupContainerSizeChanged(double w, double h)
		{
			var oldNum = _dsh.NumberOfColumns;
			// The theme padding is subtracted from the container width first. Then columns are
			// dropped one at a time, down to a minimum of 1, until the width fits. Example: 7
			// columns of 40 with spacing 0 and padding 20 need 320; with w = 300 the limit is 280,
			// and 6 columns need exactly 280, so 6 are used.
			w -= CurrentTheme.Padding20;
			
			var newNum = NumberOfColumns;
			var calc = CalcWidthForNumberOfColumns(newNum);
			
			while (calc > w && newNum > 1)
			{
				newNum--;
				calc = CalcWidthForNumberOfColumns(newNum);
			}
			
			_dsh.NumberOfColumns = newNum;
			
			if (oldNum != newNum)
			{	
				// The grid is reloaded only when the column count actually changed.
				_gridView.UpdateData(true);
			}
		}

		public bool CanContentPopupBeFullScreen()
		{
			return false;
		}
	}
}
