/*
 * Shows a modal picker for choosing one Google Analytics segment, or none. From top to bottom it
 * has a header, a "None" row, tabs for all, system and custom segments, a search bar, a one-column
 * grid of segments and a Done button. Two lists drive the grid. TabChanged narrows the full list
 * by segment type into a sorted filtered list, and SearchChanged narrows that list again by name
 * text. Done stays disabled while the selection equals the segment the picker opened with. When
 * pressed, it passes the current selection, null for none, to the completion block and closes the
 * popup.
 */
using System;

namespace Infragistics {
	public class RPGoogleAnalyticsSegmentPickerView : CPViewBase, CPPopupViewDelegate, CPGridViewCellSetupDelegate
	{
		/// <summary>
		/// These three keys name the tabs in order and are also passed as localization keys for the
		/// tab titles. TabChanged maps a tab index back to its key through _supportedGroups.
		/// </summary>
		public static string GoogleAnalyticsSegmentAll = "GA_ALL";
		public static string GoogleAnalyticsSegmentSystem = "GA_SYSTEM";
		public static string GoogleAnalyticsSegmentCustom = "GA_CUSTOM";
		
		private CPModalHeaderLabel _header;
		private ObjectBlock _completeBlock;

		private RPGoogleAnalyticsSegmentNoneCell _noneCell;
		private RPGridViewSearchCell _searchCell;
		private CPTabbedView _tabbedView;
		private CPList _supportedGroups;
		
		private double _rowHeight;
		
		private CPButtonAreaView _buttonArea;
		
		private CPGridView _gridView;
		private CPGridViewSingleFieldMultiColumnDataSourceHelper _dsh;

		private CPIconLabelButton _doneButton;
		private CPList _segmentsList;
		private CPList _filteredSegmentsList;
		private Infragistics.ReportPlus.DataLayer.Api.MetadataItem _selectedSegment;
		/// <summary>
		/// The last search text is kept so it can be reapplied after a tab switch.
		/// </summary>
		private string _currentSeachVal;
		private Infragistics.ReportPlus.DataLayer.Api.MetadataItem _selectedMetadataItem;
		
		/// <summary>
		/// segmentsList and selectedSegment are kept as given. Their order of items sets the
		/// initial grid order until a tab is chosen.
		/// </summary>
		public RPGoogleAnalyticsSegmentPickerView(string contextId , CPList segmentsList, Infragistics.ReportPlus.DataLayer.Api.MetadataItem selectedSegment, ObjectBlock completeBlock)
		: base(contextId)
		{
			_segmentsList = segmentsList;
			_completeBlock = completeBlock;
		
			_selectedSegment = selectedSegment;
		
			_supportedGroups = new CPList();
			_supportedGroups.Add(GoogleAnalyticsSegmentAll);
			_supportedGroups.Add(GoogleAnalyticsSegmentSystem);
			_supportedGroups.Add(GoogleAnalyticsSegmentCustom);
	
			_rowHeight = CurrentTheme.LargeHitSize;

                      // Header
			_header = new CPModalHeaderLabel(ContextId, "x", NativeEMLocalizeUtil.Localize(EMLocalizationKeys.GoogleAnalyticsSegments),
				NativeEMLocalizeUtil.Localize(EMLocalizationKeys.GoogleAnalyticsSelectSegments), null, null);
			_header.ShowSeparator = true;
			AddSubview(_header);
			
			// add the none option
			_noneCell = new RPGoogleAnalyticsSegmentNoneCell(ContextId, "noneCell", () => {
				NoneClicked();
			});
            _noneCell.TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.None));
			AddSubview(_noneCell);
			
			// setup the tab view
			_tabbedView = new CPTabbedView(ContextId);
			_tabbedView.HeaderHeight = _rowHeight;
			_tabbedView.SetFont(CurrentTheme.FontSizeH4, CurrentTheme.RegularFont);
			_tabbedView.AddTabNavigatedHandler((i) => {
				TabChanged(i);
			});
			
			// One empty view is added per supported group, so tab index i lines up with
			// _supportedGroups[i].
			for (int i = 0; i < _supportedGroups.Count; i++) 
			{
				string type = (string)_supportedGroups[i];
				_tabbedView.AddItem(new CPViewBase(ContextId), NativeEMLocalizeUtil.Localize(type));
			}
			
			AddSubview(_tabbedView);
			
			//Search cell.
			_searchCell = new RPGridViewSearchCell(ContextId, (o) =>
			{
				SearchChanged((string)o);
			});
			AddSubview(_searchCell);
			
			// setup the grid
			_gridView = new CPGridView(ContextId);
			_gridView.HeaderHeight = 0;
			AddSubview(_gridView);
			
			// add the button area
			_buttonArea = new CPButtonAreaView(ContextId);
			AddSubview(_buttonArea);
			
			// Grid view
			_dsh = new CPGridViewSingleFieldMultiColumnDataSourceHelper(ContextId, new CPGridViewColumnDefinition(ContextId, this,
					(string identifier) => {
						return CreateCell(identifier);
					}
				), 1);	
			
			// add the buttons
			_doneButton = _buttonArea.AddCenterButton(null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Modify), (x, y) => {
					DoneClicked();
				}, CPIconButtonStyle.Primary);
			
			// Segments are loaded last because LoadSegments uses the grid, the helper and the Done
			// button that were created above.
			LoadSegments();
		}

		public Infragistics.ReportPlus.DataLayer.Api.MetadataItem SelectedMetadataItem {
			get { return _selectedMetadataItem; }
			// Setting the selection also checks the "None" row exactly when the selection is null.
			// Done is enabled only when the selection differs from the opening segment, so
			// choosing the opening segment again disables it.
			set { 
				_selectedMetadataItem = value;
				_noneCell.SetSelected(_selectedMetadataItem == null, false);
			
				if (_selectedMetadataItem == _selectedSegment) {
					DisableDone();
				} else {
					EnableDone();
				}
			}
		}

		public void DisableDone()
		{
			_doneButton.Disable();
		}

		public void EnableDone()
		{
			_doneButton.Enable();
		}

		/// <summary>
		/// Shows the full list unfiltered until a tab is chosen; SearchChanged filters that
		/// full list until TabChanged sets _filteredSegmentsList.
		/// </summary>
		public void LoadSegments()
		{
			// Grid view
			_dsh.InvalidateData();
			_dsh.Data = _segmentsList;
			_filteredSegmentsList = _segmentsList;
			_dsh.AlwaysDisplaySectionHeaders = false;
			_gridView.SetDataSource(_dsh);
			_gridView.UpdateData();
			
			// take note of the selected variable
			SelectedMetadataItem = _selectedSegment;
		
			if (SelectedMetadataItem != null) 
			{
				CPCellPath path = _dsh.ResolveCellPathForData(SelectedMetadataItem);
				_gridView.SelectCellAtPath(path, false);
				_gridView.ReloadData();
			}
			
		}

		/// <summary>
		/// The completion block gets the selection before the popup closes. A null selection means
		/// "None" was chosen.
		/// </summary>
		private void DoneClicked()
		{
			if (_completeBlock != null) 
			{
				_completeBlock.Invoke(SelectedMetadataItem);
			}
			
			CPPopupManager.Manager(ContextId).ClosePopup(PopupId, true);
		}

		/// <summary>
		/// The all tab reuses the full list. The system and custom tabs keep items whose
		/// "segmenttype" parameter equals "BUILT_IN" or "CUSTOM" respectively. The result is sorted
		/// by DisplayName, and the saved search text is reapplied, so a search stays in force
		/// across tab switches.
		/// </summary>
		private void TabChanged(int index) 
		{
			string newGroup = (string)_supportedGroups[index];
			if (newGroup.Equals(GoogleAnalyticsSegmentAll)) {
				_filteredSegmentsList = _segmentsList;
			} else {
				_filteredSegmentsList = new CPList();
				for (int i = 0; i < _segmentsList.Count; i++) {
					Infragistics.ReportPlus.DataLayer.Api.MetadataItem item = (Infragistics.ReportPlus.DataLayer.Api.MetadataItem)_segmentsList[i];

				      if (newGroup.Equals(GoogleAnalyticsSegmentSystem)) {
					   if (item.DataSourceItem.Parameters.GetObjectValue("segmenttype").Equals("BUILT_IN")) {
						_filteredSegmentsList.Add(item);
					   }
				      } else if (newGroup.Equals(GoogleAnalyticsSegmentCustom)) {
					   if (item.DataSourceItem.Parameters.GetObjectValue("segmenttype").Equals("CUSTOM")) {
						_filteredSegmentsList.Add(item);
					   }
				      }
				}
			}
			
			_filteredSegmentsList = NativeSortUtility.SortListAlpha(new CPPropertySortConverter("DisplayName"), _filteredSegmentsList, true);
			SearchChanged(_currentSeachVal);
		}

		/// <summary>
		/// Matching is a case-insensitive substring test on DisplayName. For example, "org" matches
		/// "Organic Traffic". Null or empty text shows the whole filtered list. The grid is updated
		/// only when both the grid and the helper exist.
		/// </summary>
		private void SearchChanged(string searchVal)
		{
			_currentSeachVal = searchVal;
			
			CPList newList = new CPList();
			if (searchVal != null && searchVal.Length > 0) {
				for (int i = 0; i < _filteredSegmentsList.Count; i++) {
					Infragistics.ReportPlus.DataLayer.Api.MetadataItem item = (Infragistics.ReportPlus.DataLayer.Api.MetadataItem)_filteredSegmentsList[i];
					if (item.DisplayName.ToLower().Contains(searchVal.ToLower()))
                    {
						newList.Add(item);
					}
				}
			} else {
				newList = _filteredSegmentsList;
			}
			
			if (_gridView != null && _dsh != null) {
				_dsh.InvalidateData();
				_dsh.Data = newList;
				
				_gridView.UpdateData();
			}
		}
		
		
		/// <summary>
		/// Stacks the header at its fitted height, then the none row, the tabs and the search bar,
		/// each _rowHeight tall and inset by the modal padding. The button area is pinned to the
		/// bottom. The grid takes what is left: with h 600, header 60, rows 48 and buttons 70, y is
		/// 204 and the grid height is 326.
		/// </summary>
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			
			double y = 0;
			
			// header
			_header.CalculateSizeToFit(w);
			double hHeight = _header.GetCalculatedHeight();

			MeasureView(_header, 0, y, w, hHeight, 1);
			y += hHeight;
			
			// body
			double rowPadding = CurrentTheme.ResolvePaddingForModal(w);
			double bodyWidth = w - (rowPadding * 2);
				
			// none cell
			MeasureView(_noneCell, rowPadding, y, bodyWidth, _rowHeight, 1);
			y += _rowHeight;
			
			// tabbed view
			MeasureView(_tabbedView, rowPadding, y, bodyWidth, _rowHeight, 1);
			y += _rowHeight;
			
			//Search bar.
			MeasureView(_searchCell, rowPadding, y, bodyWidth, _rowHeight, 1);
			y += _rowHeight;
			
			//Button area
			double buttonAreaHeight = _buttonArea.GetCalculatedHeight(w);
			MeasureView(_buttonArea, 0, h - buttonAreaHeight, w, buttonAreaHeight, 1);
			
			// grid
			MeasureView(_gridView, rowPadding, y, bodyWidth, h - y - buttonAreaHeight, 1);
		}
		
		/// <summary>
		/// Builds a picker and shows it as a modal dialog on the context's root view, with a
		/// localized data-filter title and a filter icon.
		/// </summary>
		public static void Show(string contextId, CPList segmentList, Infragistics.ReportPlus.DataLayer.Api.MetadataItem selectedSegment, ObjectBlock completeBlock)
		{
            RPGoogleAnalyticsSegmentPickerView picker = new RPGoogleAnalyticsSegmentPickerView(contextId, segmentList, selectedSegment, completeBlock);
			
            CPPopupManager.ShowModalDialogWithView(RVUtility.RootView(contextId), picker, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DataFilter),
		   	EMIcons.Icons().GetFilterOutlineIcon(), true);
		}
		
		// CPPopupViewDelegate
		
		public string PopupId { get; set; }
		
		public void CleanupAfterPopupCloses()
		{
		}

		public void PopupClosing()
		{
		}

		public void PopupFinishedShowing()
		{
		}

		public override double GetCalculatedHeight()
		{
			return 0;
		}
		
		public override double GetCalculatedWidth()
		{
			return CurrentTheme.MediumDialogWidth;
		}
		
		// CPGridViewSetupDelegate
		private RPGridViewRadioButtonCell CreateCell(string identifier)
		{
			return new RPGridViewRadioButtonCell(ContextId, identifier);
		}

		/// <summary>
		/// The clicked cell's data becomes the selection, and the visible cells are refreshed so
		/// only that radio button shows as checked.
		/// </summary>
		public void CellClicked(CPGridViewCellBase cell)
		{
			object data = cell.Data;
            SelectedMetadataItem = (Infragistics.ReportPlus.DataLayer.Api.MetadataItem) data;
			RefreshSelection();
		}
		
		/// <summary>
		/// Clearing the selection checks the "None" row through the setter. Refreshing the grid
		/// then unchecks any segment row.
		/// </summary>
		private void NoneClicked()
		{
			SelectedMetadataItem = null;
			RefreshSelection();
		}

		private void RefreshSelection()
		{
			_gridView.RefreshVisibleCells();
		}

		public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
		{
			return null;
		}
		
		/// <summary>
		/// A row shows as selected only when its item is the same reference as the current
		/// selection.
		/// </summary>
		public void CellDataSet(CPGridViewCellBase cell)
		{
            Infragistics.ReportPlus.DataLayer.Api.MetadataItem data = (Infragistics.ReportPlus.DataLayer.Api.MetadataItem)cell.Data;
			CPGridViewItemIconCell c = (CPGridViewItemIconCell)cell;
			
			c.TextLabel.SetText(data.DisplayName);
			c.SetSelected(data == _selectedMetadataItem, false);
		}
	}
}
