/*
 * Shows popup list items in a grid of one or more columns through a single-column data source
 * helper, with rows sized from each item's CalculatedHeight times Scale. InternalSetData unloads
 * the previous items and, when there are several columns, computes where stretch items span a full
 * row. It then installs the helper as the data source. Row height lookups note any item with
 * HasFocus, and the next ForceRender moves keyboard focus to the first such item.
 * CalculateSizeToFit totals the row heights for the manager to read back.
 */
namespace Infragistics
{
	public class CPPopupListView : CPGridView
	{
		CPGridViewSingleFieldMultiColumnDataSourceHelper _dsh;
		double _calcHeight;
		public double Scale;

		ObjectBlock _focusCellMoved;

		bool _checkForFocus;

		public CPPopupListView (string contextId, int numberOfColumns) :  base (contextId)
		{
			Scale = 1.0;
			HeaderHeight = 0.0;
			UIUtility.SetAccessibilityName (this, "CPPopupListView");
			SelectionType = CPGridViewSelectionType.Cell;
			RowSeparatorHeight = 0.0;
			RowSeparatorColor = CurrentTheme.MainBackgroundColor.Native;
			RowHeight = CurrentTheme.PopupListSizingGuide.Height;
			AlwaysBounceVertical = true;

			_dsh = new CPGridViewSingleFieldMultiColumnDataSourceHelper (new CPPopupListViewColumn (ContextId, "col"));
			_dsh.NumberOfColumns = numberOfColumns;
			// Only multi-column lists can have rows that stretch across all columns.
			if (numberOfColumns > 1) {
				_dsh.SupportsStretchRows = true;
			}

			_dsh.RowHeightListener = new CPGridViewRowHeightBlock ((r, s) => {
				return ResolveHeightForRow (r);
			});

			ShouldSteaFocusFromTextEditors = false;

			SetBackgroundColor (CurrentTheme.MainBackgroundColor.Native);
		}

		public void SetData (CPPopupContainerView popup, CPList data)
		{
			((CPPopupListViewColumn)_dsh.Column).Popup = popup;
			InternalSetData (data);
		}

		public void ReplaceData (CPList data)
		{
			InternalSetData (data);
			UpdateData (true);
		}

		void InternalSetData (CPList data)
		{
			UnloadCurrentItems ();
			// Reset so a focus request from the old data does not carry over; row height lookups
			// set it again.
			_checkForFocus = false;
			if (_dsh.NumberOfColumns > 1) {
				// need to setup stretch paths
				var stretchPaths = new CPList ();
				var stretchPathsData = new CPList ();
				for (int n = 0; n < data.Count; ++n) {
					if (((CPPopupListItemBase) data[n]).ShouldStretch) {
						// so get a row Path for this row
						var numberInStrechCells = stretchPaths.Count;
						var realRow = n;

						// this is the offset into the list of items to find where
						// we should lay out the stretch cell 
						var x = (float) (realRow - numberInStrechCells) / (float)_dsh.NumberOfColumns;
						if (x > (int) x) { 
							x = (int)x + 1;
						}
						var cellRow = (int)(numberInStrechCells + x);
						stretchPaths.Add (new CPRowPath (cellRow, 0));
						stretchPathsData.Add (new CPCellPath (realRow, 0, 0));
					}
				}

				if (stretchPaths.Count > 0) {
					SetBackgroundColor (CurrentTheme.MainBackgroundColor.Native);
					_dsh.SetStretchPaths (stretchPaths, stretchPathsData);
				} else {
					SetBackgroundColor (CurrentTheme.ItemBackgroundColor.Native);
					_dsh.SetStretchPaths (null, null);
				}
			}
			_dsh.Data = data;
			SetDataSource (_dsh);
		}

		public override void ForceRender ()
		{
			base.ForceRender ();
			// On touch-first platforms the pending focus request is dropped.
			if (PlatformInfo.IsPrimaryInputTouch) {
				_checkForFocus = false;
			}
			if (_checkForFocus) {
				var data = _dsh.Data;
				if (data != null && data.Count > 0) {
					for (int n = 0; n < data.Count; ++n) {
						CPPopupListItemBase p = (CPPopupListItemBase) data[n];
						if (p.HasFocus) {
							// HasFocus is cleared so the focus is applied only once per request.
							_checkForFocus = false;
							p.HasFocus = false;
							var cellPath = new CPCellPath (n, 0, 0);
							SetFocusToCell (cellPath);
							break;
						}
					}
				}
			}
		}

		protected override bool CanFocusCycle ()
		{
			return true;
		}

		double ResolveHeightForRow (int row)
		{
			var item = (CPPopupListItemBase) _dsh.ResolveDataObjectForRow (new CPCellPath (row, 0, 0));
			if (item.HasFocus) {
				_checkForFocus = true;
			}
			return (item.CalculatedHeight * Scale);
		}

		public override void CalculateSizeToFit ()
		{
			base.CalculateSizeToFit ();
			if (_dsh.Data != null) {
				_calcHeight = 0.0; 
				for (int n = 0, o = _dsh.GetNumberOfRowsInSection (0); n < o; ++n) {
					// Each row adds its scaled item height plus the separator height and row
					// spacing.
					_calcHeight += ResolveHeightForRow (n) + RowSeparatorHeight + RowSpacing;
				}
			} else {
				_calcHeight = 0.0;
			}
		}

		public void RegisterFocusCellMoved (ObjectBlock focusCellMoved)
		{
			_focusCellMoved = focusCellMoved;
		}

		protected override void FocusCellMoved (CPCellPath currentFocusCellPath, CPKeyCombo keyCombo)
		{
			base.FocusCellMoved (currentFocusCellPath, keyCombo);
			if (_focusCellMoved != null) {
				var cell = CellAtPath (currentFocusCellPath);
				if (cell != null && cell.IsFocusable && cell.CapturesFocus ()) {
					_focusCellMoved(cell);
				}
			}
		}

		public override double GetCalculatedWidth ()
		{
			// Width is reported as zero; the manager works out the list width itself from the
			// measured items.
			return 0;

		}

		public override double GetCalculatedHeight ()
		{
			return _calcHeight;
		}

		/// <summary>
		/// Lets each current item release its resources before the data is replaced or the view
		/// unloads.
		/// </summary>
		void UnloadCurrentItems ()
		{
			if (_dsh != null) {
				var data = _dsh.Data;
				if (data != null)
				{
					for (int n = 0; n < data.Count; ++n)
					{
						((CPPopupListItemBase)data[n]).Unload();
					}
				}

			}
		}

		public override void Unload ()
		{
			base.Unload ();
			UnloadCurrentItems ();
		}
	}
}
