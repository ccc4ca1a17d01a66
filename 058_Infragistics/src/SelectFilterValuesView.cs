/*
 * Content view for editing the values of a filter, stacking a title and search cell, a selection
 * count header, an "All" row and a grid of values. Its FilterInfoSnapshot is the shared state:
 * check changes write selectedFilterValues, allItemsSelected and showSelectedItemsOnly into it.
 * Each change rebuilds the rows through CreateData and UpdateFilterGrid. When the snapshot is not
 * yet loaded, the header and All row stay hidden and the search cell is disabled. A progress
 * indicator shows until DataReady reveals them, or until DataLoadingFailed only removes the
 * progress.
 */
using TorraRix;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.DbDialect.Json;
using Infragistics.ReportPlus.DataLayer;
using System.Collections.Generic;
using System;
namespace Infragistics
{
	/// content view of the popup when a filter value is being edited
	public class SelectFilterValuesView : CPViewBase, CPCheckedItemStateDelegate, CPGridViewCellSetupDelegate
	{

		public const string HEADER_CELL_ID = "HeaderCell";
		/// <summary>
		/// Compared in CellCheckedStateChanged to tell the fixed All row apart from the value rows.
		/// </summary>
		public const string ALL_VALUES_CELL_ID = "AllValuesCell";
		public const string SEARCH_CELL_ID = "SearchCell";

		FilterInfoSnapshot _snapshot;
		/// <summary>
		/// Data object of the fixed All row; SetAllCellCheckedStatus writes its state, which
		/// IsCellChecked then returns.
		/// </summary>
		FilterEditorCellInfo _allCellDataInfo;

		SearchFiltersGridCell _titleAndSearchView;
		FilterEditorGridHeaderCell _selectionInfoView;
		FilterEditorGridCell _fixedTopRow;
		FilterEditorGridDSH _dsh;

		CPGridView _filterValuesGrid;
		/// <summary>
		/// True from construction until DataReady or DataLoadingFailed runs.
		/// </summary>
		bool _loadingData;

		///constructor
		public SelectFilterValuesView( string contextId, FilterInfoSnapshot snapshot, DoubleObjectBlock loadDataBlock, string title) : base( contextId)
		{
			_snapshot = snapshot;
			_loadingData = true;

			// Runs before GetCheckedStateForAllValuesCell, which reads selectedFilterValues.Count.
			_snapshot.CreateSelectedItems();

			// Does not change allItemsSelected itself; it only mirrors the flag already set into
			// the All row as Checked or Unchecked, then refreshes the counts and rows.
			ExecutionBlock selectAllValuesBlock = delegate
			{
				if( _snapshot.allItemsSelected)
				{
					SetAllCellCheckedStatus( CPCheckedState.Checked);
				}
				else
				{
					SetAllCellCheckedStatus( CPCheckedState.Unchecked);
				}

				UpdateSelectionInfoView();
				UpdateFilterGrid();
			};

			// No-op blocks, passed only to fill the search cell's constructor arguments.
			ExecutionBlock deselectAllValuesBlock = delegate { };
			ObjectBlock animateContainerStateBlock = delegate( object relativeView) { };

			ExecutionBlock showSelectedValuesOnlyBlock = delegate
			{
				// While every value is selected the toggle is ignored, so selected-only mode
				// cannot be entered then.
				if( !_snapshot.allItemsSelected)
				{
					_snapshot.showSelectedItemsOnly = !_snapshot.showSelectedItemsOnly;
					UpdateSelectionInfoView();
					UpdateFilterGrid();
				}
			};

			//create data source for the filter editor grid view
			_dsh = new FilterEditorGridDSH( ContextId, new CPGridViewColumnDefinition(ContextId, this, delegate(string id) {
				return CreateNewCell(id);
			}));
			_dsh.filterInfo = _snapshot;

			_filterValuesGrid = new CPGridView( ContextId);
			_filterValuesGrid.HeaderHeight = 0;
			_filterValuesGrid.RowSeparatorHeight = 0;
			// Rows use the same MediumHitSize height that SizeChanged gives the fixed rows above
			// the grid.
			_filterValuesGrid.RowHeight = _filterValuesGrid.SectionHeaderHeight = CurrentTheme.MediumHitSize;
			_filterValuesGrid.RowSpacing = FilterEditorViewControllerBase.CELL_SPACING;
			_filterValuesGrid.ColumnSpacing = FilterEditorViewControllerBase.CELL_SPACING;
			_filterValuesGrid.SetScrollBarVisiblitity(false, true);
			_filterValuesGrid.AlwaysBounceHorizontal = false;
			_filterValuesGrid.AlwaysBounceVertical = true;
			_filterValuesGrid.SetDataSource(_dsh);
			AddSubview(_filterValuesGrid);

			_allCellDataInfo = new FilterEditorCellInfo();
			_allCellDataInfo.text = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.All);
			_allCellDataInfo.checkedState = GetCheckedStateForAllValuesCell();

			_titleAndSearchView = new SearchFiltersGridCell( ContextId, SEARCH_CELL_ID, selectAllValuesBlock, deselectAllValuesBlock, animateContainerStateBlock);
			// A null title falls back to the filter's friendly name.
			_titleAndSearchView.SetTitleText(title == null ? _snapshot.GetFilterFriendlyName() : title);
			_titleAndSearchView.Data = _snapshot;
			_titleAndSearchView.IsHidden = false;
			AddSubview(_titleAndSearchView);

			//selection info cell
			_selectionInfoView = new FilterEditorGridHeaderCell( ContextId, CPTheme.ItemGuideStyleMedium, HEADER_CELL_ID, showSelectedValuesOnlyBlock);
			_selectionInfoView.Disable();
			// Both the header and the search cell stay inactive until the snapshot is loaded;
			// DataReady reverses this.
			_selectionInfoView.IsHidden = !_snapshot.isLoaded;
			_titleAndSearchView.SetEnabled(_snapshot.isLoaded);
			UpdateSelectionInfoView();
			_selectionInfoView.IsFocusable = false;
			AddSubview(_selectionInfoView);

			//row above the grid which is a checkbox which selects all values
			_fixedTopRow = new FilterEditorGridCell( ContextId, CPTheme.ItemGuideStyleMedium, ALL_VALUES_CELL_ID);
		
			// The All row needs both a loaded snapshot and multiple selection; its three-state box
			// lets it show Undefined for a partial selection.
			_fixedTopRow.IsHidden = !_snapshot.isLoaded || !_snapshot.allowMultipleSelection;
			_fixedTopRow.CheckBox.IsThreeStateCheckBox = _snapshot.allowMultipleSelection;
			_fixedTopRow.EditMode = CPGridViewCheckBoxEditMode.EDIT_MODE_RADIO;
			_fixedTopRow.CheckedStateDelegate = this;
			_fixedTopRow.Data = _allCellDataInfo;
			// The row is added directly rather than created by the grid's data source, so
			// OnAttached is called here.
			_fixedTopRow.OnAttached();
			AddSubview(_fixedTopRow);

			//filter values grid
			// If the snapshot is already loaded, or there is no loader, rows are built at once.
			// Otherwise loadDataBlock is expected to call DataReady or DataLoadingFailed later.
			// The progress indicator is shown only in the asynchronous case.
			if( _snapshot.isLoaded || loadDataBlock == null)
				_dsh.Data = CreateData();
			else
			{
				ProgressHelper.ShowProgress( this);
				loadDataBlock(this, _snapshot);
			}
		}

		/// Updates layout
		public override void SizeChanged( double w, double h)
		{
			base.SizeChanged(w, h);
			// Rows stack from the top: with a hit size of 40 and spacing of 4, the header sits at
			// 44, and with the All row hidden the grid starts at 88, getting 212 of a height of
			// 300.
			double cy = 0;

			double ih = CurrentTheme.MediumHitSize;
			MeasureView(_titleAndSearchView, 0, cy, w, ih);
			cy += ih + FilterEditorViewControllerBase.CELL_SPACING;

			MeasureView(_selectionInfoView, 0, cy, w, ih);
			cy += ih + FilterEditorViewControllerBase.CELL_SPACING;

			if( !_fixedTopRow.IsHidden)
			{
				MeasureView(_fixedTopRow, 0, cy, w, ih);
				// When shown, the All row is followed by Padding10 instead of cell spacing.
				cy += ih + CurrentTheme.Padding10;
			}

			MeasureView(_filterValuesGrid, 0, cy, w, h - cy);
		}

		#region Table content

		///creates data source for the filter editor grid view
		public CPList CreateData()
		{
			CPList data = new CPList();

			// Either list being null yields no rows rather than an exception.
			if( _snapshot.selectedFilterValues == null || _snapshot.values == null)
			{
				return data;
			}

			// The row count comes from the selection in selected-only mode, otherwise from all
			// values.
			int num = _snapshot.showSelectedItemsOnly ? _snapshot.selectedFilterValues.Count : _snapshot.values.Count;
			for( int i=0; i< num; ++i)
			{
				FilterEditorCellInfo cellInfo = new FilterEditorCellInfo();

				cellInfo.displayedItem = _snapshot.GetSelectedItem( i, _snapshot.showSelectedItemsOnly);
				cellInfo.hasHierarchy = _snapshot.hasHierarchy;
				if( _snapshot.showSelectedItemsOnly)
				{
					cellInfo.text = _snapshot.GetSelectedItemName( i);
					cellInfo.checkedState = CPCheckedState.Checked;
					// Here i indexes selectedFilterValues, not values, so no value index is
					// recorded.
					cellInfo.valueIndex = -1;
				}
				else
				{
					cellInfo.text = _snapshot.GetFilterValueStringAt( i);
					cellInfo.checkedState = _snapshot.GetCheckedStateAt(i);
					cellInfo.valueIndex = i;
				}

				cellInfo.allowMultipleSelection = _snapshot.allowMultipleSelection;
				data.Add( cellInfo);
			}

			return data;
		}
		#endregion

		#region Additional grid layout

		///updates the counter below the selection switch
		public void UpdateSelectionInfoView()
		{
			// Total count uses values.Count and isTruncated; the second line counts the snapshot's
			// current selection.
			_selectionInfoView.SetTitleText( FiltersUtility.Utility(ContextId).GetHeaderCellValueCountString(_snapshot.values.Count, _snapshot.isTruncated));
			_selectionInfoView.SetSelectionText( FiltersUtility.Utility(ContextId).GetHeaderCellSelectedItemsCountString(_snapshot) );
		}

		///changes the icon state of the "All Values" cell
		protected void SetAllCellCheckedStatus(CPCheckedState state)
		{
			_allCellDataInfo.checkedState = state;
			// The row is asked to re-apply the state just stored in its data object.
			_fixedTopRow.EnsureChecked( CPGridViewCheckBoxEditMode.EDIT_MODE_RADIO);
		}

		///retrieves the proper state of the "All Values" cell
		public CPCheckedState GetCheckedStateForAllValuesCell()
		{
			// For example, with 2 of 5 values selected the result is Undefined; with 0 it is
			// Unchecked.
			if( _snapshot.allItemsSelected)
			{
				return CPCheckedState.Checked;
			}
			else if( _snapshot.selectedFilterValues.Count == 0)
			{
				return CPCheckedState.Unchecked;
			}
			else
			{
				return CPCheckedState.Undefined;
			}
		}
		#endregion

		#region Actions

		//tells delegate that the grid cell state has changed
		public void CellCheckedStateChanged( CPGridViewItemCheckBoxCell cell, CPCheckedState isSelected)
		{
			FilterEditorGridCell editorGridCell = (FilterEditorGridCell)cell;
			FilterEditorCellInfo cellInfo = (FilterEditorCellInfo)cell.Data;
			// Kept so the grid is rebuilt only when the all-selected flag actually changes.
			var oldAllVal = _snapshot.allItemsSelected;
			if( cell.Identifier == ALL_VALUES_CELL_ID)
			{
				// Using the All row always leaves selected-only mode, so the full list is shown
				// again.
				_snapshot.showSelectedItemsOnly = false;
				if( isSelected ==CPCheckedState.Checked)
				{
					_snapshot.allItemsSelected = true;
					_snapshot.selectedFilterValues = ArrayUtility.CopyCPList(_snapshot.values);
				}
				else
				{
					_snapshot.allItemsSelected = false;
					_snapshot.selectedFilterValues.Clear();
				}
			}
			else
			{
				//record the new state and the new selected items in the snapshot
				cellInfo.checkedState = isSelected;
				// Example: 3 values all selected, uncheck one; the flag drops, the All row becomes
				// Undefined and 2 stay selected, and removing the last one makes it Unchecked.
				if( isSelected== CPCheckedState.Unchecked)
				{
					if( _snapshot.allItemsSelected)
					{
						_snapshot.allItemsSelected = false;
						SetAllCellCheckedStatus( CPCheckedState.Undefined);
					}

					_snapshot.selectedFilterValues.Remove( cellInfo.displayedItem);
					if( _snapshot.selectedFilterValues.Count == 0)
					{
						SetAllCellCheckedStatus( CPCheckedState.Unchecked);
					}
				}
				else
				{
					object selectedItem = _snapshot.CreateSelectedItem(cellInfo);
					// With single selection the new item replaces the previous one.
					if (!_snapshot.allowMultipleSelection)
						_snapshot.selectedFilterValues.Clear();

					_snapshot.selectedFilterValues.Add(selectedItem);
					_snapshot.previouslySelectedItem = selectedItem;

					// Example: 3 values with 2 selected; checking the third gives 3 == 3, so
					// everything counts as selected.
					if( _snapshot.selectedFilterValues.Count == _snapshot.values.Count)
					{
						_snapshot.allItemsSelected = true;
						SetAllCellCheckedStatus( CPCheckedState.Checked);
					}
					else
					{
						SetAllCellCheckedStatus( CPCheckedState.Undefined);
					}
				}
			}
			UpdateSelectionInfoView();
			// In single-selection mode other rows' stored states are stale after a new pick, so
			// the grid is always rebuilt.
			if( oldAllVal != _snapshot.allItemsSelected || !_snapshot.allowMultipleSelection)
				UpdateFilterGrid();
		}

		//A method which asks the checked item state delegate which kind of state the item should display based on its state
		public CPCheckedState IsCellChecked( CPGridViewItemCheckBoxCell cell)
		{
			FilterEditorGridCell editorGridCell = (FilterEditorGridCell)cell;
			FilterEditorCellInfo cellInfo = (FilterEditorCellInfo)cell.Data;
			// Returns the state stored on the row's data object, which CreateData or a click last
			// set.
			return cellInfo.checkedState;
		}

		///creates new grid view cell
		protected virtual FilterEditorGridCell CreateNewCell(string identifier)
		{
			FilterEditorGridCell cell = new FilterEditorGridCell(ContextId, CPTheme.ItemGuideStyleMedium, identifier);
			// Hierarchical filters use checkbox mode and flat ones radio mode.
			if( _snapshot.hasHierarchy)
				cell.EditMode = CPGridViewCheckBoxEditMode.EDIT_MODE_CHECKBOX;
			else
				cell.EditMode = CPGridViewCheckBoxEditMode.EDIT_MODE_RADIO;
			cell.CheckedStateDelegate = this;
			return cell;
		}

		public void DataReady()
		{
			_loadingData = false;
			ProgressHelper.HideProgress(this, false);

			// Selected items are rebuilt from the freshly loaded values before rows are created.
			_snapshot.CreateSelectedItems();
			UpdateFilterGrid();
			if (_selectionInfoView != null)
			{
				_selectionInfoView.IsHidden = false;
				_titleAndSearchView.SetEnabled(true);
			}
			if (_fixedTopRow != null)
			{
				// Unlike the constructor, only multiple selection is checked here, since the data
				// is now loaded.
				_fixedTopRow.IsHidden = !_snapshot.allowMultipleSelection;
				if (!_fixedTopRow.IsHidden)
					SetAllCellCheckedStatus(GetCheckedStateForAllValuesCell());
			}

			UpdateSelectionInfoView();
			// Relayout is needed because the All row may have just become visible.
			TriggerSizeChanged();
		}

		public void DataLoadingFailed(ReportPlusError error)
		{
			// On failure only the progress indicator goes away; the header and All row stay
			// hidden.
			_loadingData = false;
			ProgressHelper.HideProgress(this, false);
		}

		///notifies the delegate that the filter has to be updated
		public void UpdateFilterGrid()
		{
			// Rows are rebuilt from the snapshot, the grid reloads them, and the layout is redone.
			_dsh.Data = CreateData();
			_filterValuesGrid.UpdateData(true);
			TriggerSizeChanged();
		}
		#endregion

		#region CPGridViewCellSetupDelegate

		// MARK: CPGridViewCellSetupDelegate

		public void CellClicked(CPGridViewCellBase cell)
		{
		}

		public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
		{
			// No overflow items are offered for any cell.
			return null;
		}

		public void CellDataSet(CPGridViewCellBase cell)
		{
		}

		#endregion

	}

}
