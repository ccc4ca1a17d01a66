/*
 * Drives a filter-value picker: a controller stacks an optional date-rule cell, a title and search
 * bar, a selection-count header and an "All" checkbox row above the base class's grid, and keeps
 * the snapshot's selection state in step with checkbox changes. ViewDidLoad builds these views and
 * wires their click blocks back into the controller. DataReady reveals them once the snapshot has
 * loaded, and CreateData turns the snapshot into one FilterEditorCellInfo per grid row.
 * CellCheckedStateChanged edits allItemsSelected and selectedFilterValues, then refreshes either
 * the whole grid or only the apply button. The helper cell classes lay out the search bar, the
 * header with its toggle button, and rows with an optional hierarchy arrow.
 */
using Core.NetStandard;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.Reveal.DataLayer;
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.Reveal.Framework;
using System.Windows.Controls;

namespace Infragistics
{
    public class FilterEditorViewController : FilterEditorViewControllerBase
    {
        /// <summary>
        /// Raised by ShowDateRulePicker with the edited Filter after a rule type other than the
        /// localized "Select Values" entry is applied; when null, the change is applied without
        /// notification.
        /// </summary>
        public ObjectBlock DateFilterTypeChanged { get; set; }

        /// <summary>
        /// CellCheckedStateChanged compares a cell's Identifier with All_VALUES_CELL_ID to tell the
        /// fixed "All" row apart from ordinary value rows.
        /// </summary>
        public const string HEADER_CELL_ID = "HeaderCell";
        public const string All_VALUES_CELL_ID = "AllValuesCell";
        public const string SEARCH_CELL_ID = "SearchCell";

        /// <summary>
        /// The "All" checkbox row sits above the grid, outside the CreateData list; its Data is
        /// _allCellDataInfo, which SetAllCellCheckedStatus writes through.
        /// </summary>
        private FilterEditorGridCell _fixedTopRow;
        private SearchFiltersGridCell _titleAndSearchView;
        
        private FilterEditorGridHeaderCell _selectionInfoView;
        
        /// <summary>
        /// Shown only for date filters outside edit mode that are not global; see LayoutSubviews.
        /// </summary>
        private RPEditorSettingsStringCell _selectedDateCell;

        private RPEditorSettingsInfo _selectedCellInfo;

        private FilterEditorCellInfo _allCellDataInfo;


        public FilterEditorViewController(string contextId, FilterInfoSnapshot info, WidgetViewDelegate dbDelegate,
			DoubleObjectBlock loadDataBlock, DoubleObjectBlock applyBlock) :
            base(contextId, info, dbDelegate, loadDataBlock, applyBlock)
        {
        }

        /// <summary>
        /// Creates every header view and adds it to View before base.ViewDidLoad runs, then fills
        /// the header texts; UpdateSelectionInfoView needs _selectionInfoView to exist.
        /// </summary>
        public override void ViewDidLoad()
        {
            _selectedCellInfo = new RPEditorSettingsInfo();
            // Clicking the date cell opens the rule picker anchored to that cell; SetupCellAction
            // only sets the cell's display-name key.
            _selectedCellInfo.ItemClickedAction = new ObjectBlock((obj) => {
				ShowDateRulePicker((RPEditorSettingsBaseCell)obj);
			});
            _selectedCellInfo.SetupCellAction = new ObjectBlock((obj) => { ((RPEditorSettingsInfo)obj).DisplayNameLocalizationKey = EMLocalizationKeys.SelectValues; });

            _selectedDateCell = new RPEditorSettingsStringCell(ContextId, "dateCell");
            _selectedDateCell.Data = _selectedCellInfo;
            base.View.AddSubview(_selectedDateCell);
            
            // Flips the "All" row from the current Snapshot.allItemsSelected flag, so all selected
            // becomes UnChecked and anything else becomes Checked, then redraws the header and
            // grid; it is passed to the search cell, which hands it on to its search popup.
            ExecutionBlock allCellClickedBlock = new ExecutionBlock(() =>
            {
                if (Snapshot.allItemsSelected)
                    SetAllCellCheckedStatus(CPCheckedState.UnChecked);
                else
                    SetAllCellCheckedStatus(CPCheckedState.Checked);
                UpdateSelectionInfoView();
                UpdateFilterGrid();
            });
            
            ExecutionBlock backButtonClickedBlock = new ExecutionBlock(() => { NavigateBack(); });
 
            ObjectBlock nameHeaderButtonClickedBlock = new ObjectBlock((relativeView) => { ShowHierarchyPopup((CPViewBase)relativeView); });
            
            // Does nothing while every item is selected; otherwise it switches the grid between
            // all values and the selected values only.
            ExecutionBlock toggleSelectionButtonClickedBlock = new ExecutionBlock(() =>
            {
                if (!Snapshot.allItemsSelected)
                {
                    Snapshot.showSelectedItemsOnly = !Snapshot.showSelectedItemsOnly;
                    UpdateSelectionInfoView();
                    UpdateFilterGrid();
                }
            });
            
            _allCellDataInfo = new FilterEditorCellInfo();
            _allCellDataInfo.text = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.All);
            // Initial state from the snapshot: Checked when all items are selected, UnChecked when
            // none are, Mixed otherwise.
            _allCellDataInfo.checkedState = GetCheckedStateForAllValuesCell();
            
            _titleAndSearchView = new SearchFiltersGridCell(ContextId, SEARCH_CELL_ID, allCellClickedBlock, backButtonClickedBlock, nameHeaderButtonClickedBlock);
            // Falls back to the filter's friendly name when no TitleText was given.
            _titleAndSearchView.SetTitleText(TitleText == null ? Snapshot.GetFilterFriendlyName() : TitleText);
            _titleAndSearchView.Data = Snapshot;
            _titleAndSearchView.IsHidden = false;
            base.View.AddSubview(_titleAndSearchView);
            
            _selectionInfoView = new FilterEditorGridHeaderCell(ContextId, CPTheme.ItemGuideStyleMedium, HEADER_CELL_ID, toggleSelectionButtonClickedBlock);
            // Until the snapshot is loaded the header stays hidden and search is disabled;
            // DataReady reverses both.
            _selectionInfoView.IsHidden = !Snapshot.isLoaded;
            _titleAndSearchView.SetEnabled(Snapshot.isLoaded);
            _selectionInfoView.IsFocusable = false;
            base.View.AddSubview(_selectionInfoView);

            _fixedTopRow = new FilterEditorGridCell(ContextId, CPTheme.ItemGuideStyleMedium, All_VALUES_CELL_ID);
            // Hidden before loading and whenever only single selection is allowed; DataReady
            // recomputes this.
            _fixedTopRow.IsHidden = !Snapshot.isLoaded || !Snapshot.allowMultipleSelection;
            // Three-state so the row can show Mixed when only some values are selected.
            _fixedTopRow.CheckBox.IsThreeStateCheckBox = Snapshot.allowMultipleSelection;
            _fixedTopRow.EditMode =  CPGridViewCheckBoxEditMode.BoundToRow;
            // Registers this controller as the row's checked-state delegate, so
            // CellCheckedStateChanged is the handler that sees the All_VALUES_CELL_ID identifier.
            _fixedTopRow.CheckedStateDelegate = this;
            _fixedTopRow.Data = _allCellDataInfo;
            _fixedTopRow.OnAttached();
            base.View.AddSubview(_fixedTopRow);

            base.ViewDidLoad();
            UpdateSelectionInfoView();
        }
        
        /// <summary>
        /// The null checks cover DataReady arriving before ViewDidLoad has built the views; the
        /// final layout pass is needed because rows that were hidden until now become visible.
        /// </summary>
        public override void DataReady()
        {
            base.DataReady();
            
            if (_selectionInfoView != null)
            {
                _selectionInfoView.IsHidden = false;
                _titleAndSearchView.SetEnabled(true);
            }
            
            if (_fixedTopRow != null)
            {
                _fixedTopRow.IsHidden = !Snapshot.allowMultipleSelection;
                
                // Resyncs the "All" check state only when the row is shown, since selection may
                // have changed while loading.
                if(!_fixedTopRow.IsHidden)
                    SetAllCellCheckedStatus(GetCheckedStateForAllValuesCell());
            }
             
            UpdateSelectionInfoView();
            LayoutSubviews((int)View.CurrentWidth, (int)View.CurrentHeight);
        }
        public override void DataLoadingFailed(ReportPlusError error)
        {
            base.DataLoadingFailed(error);
        }
        
		/// <summary>
		/// allItemsSelected takes priority even over an empty list; for example, 3 of 5 values
		/// selected gives Mixed, and 0 selected gives UnChecked.
		/// </summary>
		public virtual CPCheckedState GetCheckedStateForAllValuesCell()
		{
			if (Snapshot.allItemsSelected)
				return CPCheckedState.Checked;
            
			if (Snapshot.selectedFilterValues.Count == 0)
				return CPCheckedState.UnChecked;
			
			return CPCheckedState.Mixed;
		}
        
        /// <summary>
        /// Builds one FilterEditorCellInfo per visible row, either from the full values list or, in
        /// "selected only" mode, from selectedFilterValues; the apply button state is refreshed on
        /// every rebuild.
        /// </summary>
        public override CPList CreateData()
        {
            CPList retVal = new CPList();
                
            // The selection is processed separately from the unselected items, so this method may be
            // called before the data is available. In that case, just return an empty list.
            if (Snapshot.selectedFilterValues == null || Snapshot.values == null)
                return retVal;

            UpdateApplyButtonState();

            // For example, with 5 values, 2 selected and showSelectedItemsOnly set, only 2 rows
            // are produced.
            int count = Snapshot.showSelectedItemsOnly ? Snapshot.selectedFilterValues.Count : Snapshot.values.Count;
			
            for (int unselectedIndex = 0; unselectedIndex < count; unselectedIndex++)
            {
                FilterEditorCellInfo cellInfo = new FilterEditorCellInfo();

                // The flag tells GetSelectedItem whether the index refers to the selected list or
                // to the full values list.
                cellInfo.displayedItem = Snapshot.GetSelectedItem(unselectedIndex, Snapshot.showSelectedItemsOnly);
                cellInfo.hasHierarchy = Snapshot.hasHierarchy;
                
                // Selected-only rows are always Checked, and their valueIndex is looked up from
                // the item because list position no longer matches the values list.
                if (Snapshot.showSelectedItemsOnly)
                {
                    cellInfo.text = Snapshot.GetSelectedItemName(unselectedIndex);
                    cellInfo.checkedState = CPCheckedState.Checked;
        
	                cellInfo.valueIndex = GetValueIndexForSelectedItem(cellInfo.displayedItem);
                }
                else
                {
                    cellInfo.text = Snapshot.GetFilterValueStringAt(unselectedIndex);
                    cellInfo.checkedState = Snapshot.GetCheckedStateAt(unselectedIndex);
	                // In the full list, the row position is the index into Snapshot.values.
	                cellInfo.valueIndex = unselectedIndex;
                }

                cellInfo.allowMultipleSelection = Snapshot.allowMultipleSelection;
                
                retVal.Add(cellInfo);
            }

            return retVal;
        }
        
        /// <summary>
        /// Apply is disabled only when an empty selection is forbidden and nothing is selected; in
        /// every other case it is enabled.
        /// </summary>
        private void UpdateApplyButtonState()
        {
            if (!Snapshot.allowEmptySelection && Snapshot.selectedFilterValues.Count == 0)
            {
                SetApplyButtonEnabledState(false);
            }
            else
            {
                SetApplyButtonEnabledState(true);
            }
        }

		/// <summary>
		/// Builds the rule-type list for the current filter and shows it as a popup on the given
		/// cell; choosing the localized "Select Values" entry leaves the filter unchanged, and the
		/// last argument passes whether the snapshot is not in edit mode.
		/// </summary>
		public void ShowDateRulePicker(RPEditorSettingsBaseCell cell)
 		{
            Filter filter = (Filter)Snapshot.GetFilter();
            
			CPList ruleList = FiltersUtility.Utility(ContextId).GetRuleByPopupItemsForFilter((object)filter, new CancellableObjectBlock((obj) =>
            {
                string ruleByType = (string)obj;
                if (!ruleByType.Equals(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectValues)))
                {
                    FiltersUtility.Utility(ContextId).SetRuleTypeToFilter(filter, ruleByType);
					if (DateFilterTypeChanged != null)
					{
						DateFilterTypeChanged(filter);
					}
                }
                return true; // Always dismiss the dropdown list
            }), !Snapshot.isInEditMode);

            cell.ShowCellPopup(ruleList);
 		}
        
        /// <summary>
        /// Does nothing in this class; it is what the title label and title button clicks reach
        /// through nameHeaderButtonClickedBlock.
        /// </summary>
        public virtual void ShowHierarchyPopup(CPViewBase relativeView)
        {
        }

        /// <summary>
        /// Passes the id of the focus manager's current section to the view after the base
        /// registration.
        /// </summary>
        public override void FocusManagerRegistered()
        {
            base.FocusManagerRegistered();
            string sectionId = CPKeyboardEventManager.Manager(ContextId).GetCurrentFocusManager().CurrentSection.SectionId;
            View.FocusManagerRegistered(sectionId);
        }

        /// <summary>
        /// Stacks the fixed cells top-down from y, each one MediumHitSize tall. With hit size 40
        /// and no date cell, search sits at y, the header at y+40+spacing and "All" at
        /// y+80+2×spacing, and the grid starts after that plus Padding10.
        /// </summary>
        public override void LayoutSubviews(double x, double y, double w, double h)
        {
            double offsetY = y;
            double cellHeight = base.CurrentTheme.MediumHitSize;
            
            // Same visibility rule as the date cell; when it is not met, no space is reserved for
            // it.
            if (!Snapshot.isInEditMode && Snapshot.isDateFilter && !Snapshot.isGlobalFilter)
            {
                View.MeasureView(_selectedDateCell, 0, offsetY, w, cellHeight);
                offsetY += cellHeight + FilterEditorViewControllerBase.CELL_SPACING;
            }
            
            View.MeasureView(_titleAndSearchView, 0, offsetY, w, cellHeight);
            offsetY += cellHeight + FilterEditorViewControllerBase.CELL_SPACING;

            View.MeasureView(_selectionInfoView, 0, offsetY, w, cellHeight);
            offsetY += cellHeight + FilterEditorViewControllerBase.CELL_SPACING;

            // A hidden "All" row takes no space, so the grid moves up.
            if (!_fixedTopRow.IsHidden)
            {
                View.MeasureView(_fixedTopRow, 0, offsetY, w, cellHeight);
                offsetY += cellHeight + CurrentTheme.Padding10;
            }
            
            
            // The base lays out the grid starting at the accumulated offset.
            base.LayoutSubviews(x, offsetY, w, h);
        }
		
	    // ************ CPCheckedItemStateDelegate implementation ************
 
	    // Called when a cell is checked or unchecked.
	    public override void CellCheckedStateChanged(CPGridViewItemCheckBoxCell cell, CPCheckedState isSelected)
	    {
		    // The previous allItemsSelected value is kept to decide at the end whether a full grid
		    // refresh is needed.
		    FilterEditorGridCell filterEditorCell = (FilterEditorGridCell)cell;
	        FilterEditorCellInfo cellData = (FilterEditorCellInfo) cell.Data;
	        bool previousallItemsSelected = Snapshot.allItemsSelected;
	        // Selection of "ALL" cell
	        if (cell.Identifier == All_VALUES_CELL_ID)
	        {
		        // Any state other than Checked on the "All" row, Mixed included, clears the
		        // selection; it also leaves "selected only" mode.
		        Snapshot.showSelectedItemsOnly = false;
	            if (isSelected == CPCheckedState.Checked)
	            {
		            Snapshot.allItemsSelected = true;
		            // selectedFilterValues is replaced with the list returned by
		            // ArrayUtility.CopyCPList for values.
		            Snapshot.selectedFilterValues = ArrayUtility.CopyCPList(Snapshot.values);
                }
	            else
	            {
		            Snapshot.allItemsSelected = false;
                    Snapshot.selectedFilterValues.Clear();
	            }
	        }
	        // Selection of "Normal" cell
	        else
	        {
	            // The new state is stored in the row's own data so later redraws show it.
	            cellData.checkedState = isSelected;
	            
	            // For example, with 3 values all selected, unchecking one drops allItemsSelected,
	            // shows Mixed and leaves 2 selected; unchecking the last selected value shows
	            // UnChecked.
	            if (isSelected == CPCheckedState.UnChecked)
	            {
	                if (Snapshot.allItemsSelected)
	                {
	                    Snapshot.allItemsSelected = false;
	                    SetAllCellCheckedStatus(CPCheckedState.Mixed);
	                }
	                Snapshot.selectedFilterValues.Remove(cellData.displayedItem);

	                if (Snapshot.selectedFilterValues.Count == 0)
	                    SetAllCellCheckedStatus(CPCheckedState.UnChecked);
	            }
	            else
	            {
		            // Any state other than UnChecked, Mixed included, counts as a check here.
		            var newSelectedItem = Snapshot.CreateSelectedItem(cellData);

		            // Clear current selection if multiple selection is not allowed
		            if (!Snapshot.allowMultipleSelection)
			            Snapshot.selectedFilterValues.Clear();
					
		            Snapshot.selectedFilterValues.Add(newSelectedItem);
		            Snapshot.previouslySelectedItem = newSelectedItem;
					
					// Full selection is detected by count only; for example, with 4 values,
					// checking the 4th sets allItemsSelected, and in single selection with one
					// value the first check already matches.
					if (Snapshot.selectedFilterValues.Count == Snapshot.values.Count)
		            {
			            Snapshot.allItemsSelected = true;
			            SetAllCellCheckedStatus(CPCheckedState.Checked);
							
		            }
			        else 
						SetAllCellCheckedStatus(CPCheckedState.Mixed);
	            }
	        }
	        
	        // The grid is rebuilt in single-selection mode too, so the previously checked row
	        // visibly clears.
	        UpdateSelectionInfoView();
	        // The grid is refreshed when the checked state of the "ALL" item changed or only single selection is allowed;
	        // otherwise only the apply button is refreshed, because refreshing the grid causes losing focus.
	        if (previousallItemsSelected != Snapshot.allItemsSelected || !Snapshot.allowMultipleSelection)
	        	UpdateFilterGrid();
	        else UpdateApplyButtonState();
	    }
		
		/// <summary>
		/// Writes the state into the "All" row's data and asks the row to resync its checkbox;
		/// Snapshot.allItemsSelected is left alone, so callers set it themselves.
		/// </summary>
		protected virtual void SetAllCellCheckedStatus(CPCheckedState state)
		{
			((FilterEditorCellInfo)_fixedTopRow.Data).checkedState = state;
			_fixedTopRow.EnsureChecked(CPGridViewCheckBoxEditMode.BoundToRow);
		}
		
		/// <summary>
		/// Empty in this class; being virtual, a subclass can supply behaviour.
		/// </summary>
		public virtual void LoadNewGridData(int FilterValueIndex)
		{
			
		}
		
        /// <summary>
        /// The title shows the total value count, taking the truncation flag into account, and the
        /// button shows the selection count; it is called after every selection or mode change.
        /// </summary>
        public virtual void UpdateSelectionInfoView()
        {
            _selectionInfoView.SetTitleText(FiltersUtility.Utility(ContextId).
	            GetHeaderCellValueCountString(Snapshot.values.Count, Snapshot.isTruncated));
                        
            _selectionInfoView.SetSelectionText(FiltersUtility.Utility(ContextId).
	            GetHeaderCellSelectedItemsCountString(Snapshot));
        }
    }

	// ************************ FilterEditorCellInfo START ************************
    public class FilterEditorCellInfo
    {
        public string text;
        public string subText;
        public CPCheckedState checkedState;
        /// <summary>
        /// The snapshot item this row stands for; removing a selection uses it with
        /// selectedFilterValues.Remove.
        /// </summary>
        public object displayedItem;
        /// <summary>
        /// Index into Snapshot.values, also when the row comes from the selected-only list.
        /// </summary>
        public int valueIndex;
        public bool hasHierarchy;
        public bool isLastHierarchyLevel;
        public bool allowMultipleSelection;

        /// <summary>
        /// Defaults to multiple selection, so _allCellDataInfo, which never sets the flag, reports
        /// true.
        /// </summary>
        public FilterEditorCellInfo()
        {
	        allowMultipleSelection = true;
        }
    }
	// ************************ FilterEditorCellInfo END ************************
    
	// ************************ FilterEditorGridDSH START ************************
	public class FilterEditorGridDSH : CPGridViewSingleFieldMultiColumnDataSourceHelper
	{
		public FilterInfoSnapshot filterInfo;

		public FilterEditorGridDSH(string contextId, CPGridViewColumnDefinition def) : base(contextId, def, 1)
        {
        }
        
        /// <summary>
        /// Every section of the grid shows a header.
        /// </summary>
        public override bool DisplayHeaderForSection(CPGridView gridView, int section)
        {
            return true;
        }
	}
	// ************************ FilterEditorGridDSH END ************************
	
	// ************************ SearchFiltersGridCell START ************************

    public class SearchFiltersGridCell : CPGridViewCellBase
    {
        private CPIconLabelButton _titleButton;
        private CPIconLabelButton _searchButton;
        private CPIconLabelButton _backButton;
        /// <summary>
        /// Created on the first search click and reused after that.
        /// </summary>
        private FilterSearchPopupManager _searchPopup;
        private CPOverflowLabel _titleLabel;

        /// <summary>
        /// Both the title label and the title button pass _titleButton to the title callback, so
        /// either click anchors to the button.
        /// </summary>
        public SearchFiltersGridCell(string contextId, string id, 
            ExecutionBlock searchDismissedBlock, ExecutionBlock backButtonPressedBlock,
            ObjectBlock titleButtonPressedBlock) : base(contextId, id)
        {
            _backButton = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.IconOnly, false);
            _backButton.SetIcon(UIPathIcons.Icons().GetBackButtonArrowIcon());
            _backButton.AddClickHandler(new PointExecutionBlock((x, y) => { backButtonPressedBlock?.Invoke(); }));
            AddSubview(_backButton);

            _titleLabel = new CPOverflowLabel(ContextId);
            _titleLabel.SetTextColor(CurrentTheme.ForegroundColorOverMainAtDisabled.Native);
            _titleLabel.SetFont(CurrentTheme.FontSizeBody, CurrentTheme.BoldFont);
            _titleLabel.IsFocusable = false;
            _titleLabel.AddClickHandler(new PointExecutionBlock((x, y) => { titleButtonPressedBlock?.Invoke(_titleButton); }));
            AddSubview(_titleLabel);

            _titleButton = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.IconOnly, true);
            _titleButton.SetColor(NativeColorUtility.ConvertIntToNativeColor(0));
            _titleButton.IsFocusable = false;
            _titleButton.AddClickHandler(new PointExecutionBlock((x, y) => { titleButtonPressedBlock?.Invoke(_titleButton); }));
            AddSubview(_titleButton);

            _searchButton = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.PathOnly, false);
            UIUtility.SetAccessibilityName(_searchButton, "Search");
            _searchButton.SetIcon(EMIcons.Icons().GetSearchIcon());
            _searchButton.AddClickHandler(new PointExecutionBlock((x, y) =>
            {
                if (_searchPopup == null)
                {
                    // The popup captures Data as it is at the first click, so Data must already
                    // hold a FilterInfoSnapshot by then.
                    _searchPopup = new FilterSearchPopupManager(GetParent(), (FilterInfoSnapshot)Data, searchDismissedBlock);
                }
                CPPopupManager.ShowPopup(this, _searchPopup);
            }));
            AddSubview(_searchButton);
        }
        
        public void SetEnabled(bool enabled)
        {
	        if (enabled)
		        _searchButton.Enable();
	        else 
             	_searchButton.Disable();
        }
        
        /// <summary>
        /// Moves keyboard focus straight on to the next element, so this cell is skipped when
        /// tabbing.
        /// </summary>
        public override void ElementGotFocus()
        {
            CPKeyboardEventManager.Manager(ContextId).GetCurrentFocusManager().MoveFocusForward();
        }

        /// <summary>
        /// The label and button carry the same text; the size trigger re-runs SizeChanged so the
        /// title width follows the new text.
        /// </summary>
        public void SetTitleText(string text)
        {
            _titleLabel.SetText(text);
            _titleButton.SetText(text);
            TriggerSizeChanged();
        }

        /// <summary>
        /// Positions the back button, title and search button across the width. For example, with
        /// w=300, h=40 at hierarchy level 1, the title starts at x=40 and its width is clamped to
        /// 300−40−40=220, never less than 40; search is always an h×h square at the right edge.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            
            FilterInfoSnapshot snapshot = (FilterInfoSnapshot)Data;
            
            double padding = CurrentTheme.Padding10;
            double dropDownButtonX = 0;
            bool hideDropDownButton = true;
            
            // A snapshot with hasHierarchy must be a HierarchicalFilterSnapshot or the cast fails;
            // at level 0 there is nothing to go back to.
            if (snapshot.hasHierarchy)
            {
                if (((HierarchicalFilterSnapshot)snapshot).hierarchyLevel == 0)
                {
                    _backButton.IsHidden = true;
                }
                else
                {
                    _backButton.CalculateSizeToFit();
                    double width = _backButton.GetCalculatedWidth();
                    double height = _backButton.GetCalculatedHeight();

                    _backButton.IsHidden = false;
                    MeasureView(_backButton, 0, h / 2 - height / 2, width, height);
                    
                    // The title is shifted right by one cell height to leave room for the back
                    // button.
                    dropDownButtonX = h;
                    hideDropDownButton = false;
                }
            }
            else
            {
                _backButton.IsHidden = true;  
            }
            
            if (hideDropDownButton)
                _titleButton.HideDropDownButton();
            else
                _titleButton.ShowDropDownButton();
            
            _titleButton.CalculateSizeToFit();
            
            double buttonWidth = Math.Min(_titleButton.GetCalculatedWidth(), w - h - dropDownButtonX);
            buttonWidth = Math.Max(buttonWidth, h);
            _titleLabel.CalculateSize(buttonWidth);
            double height1 = _titleLabel.GetCalculatedHeight();
            
            string title = _titleLabel.GetText();
            // The label is inset by padding, and it is also narrowed by padding when the drop-down
            // arrow is shown.
            MeasureView(_titleLabel, dropDownButtonX + padding, h / 2 - height1 / 2, buttonWidth - (hideDropDownButton ? 0 : padding), height1, CurrentTheme.RestOpacity);
            MeasureView(_titleButton, dropDownButtonX, 0, buttonWidth, h);
            MeasureView(_searchButton, w - h, 0, h, h);
        }
    }

	// ************************ SearchFiltersGridCell END ************************
	
    // ************************ FilterEditorGridHeaderCell START ************************

    /// <summary>
    /// This cell shows the value count as its title and, in the right content area, a button with the
    /// selection count (e.g. "2 of 3 items selected") that toggles showing the selected items only.
    /// </summary>
    public class FilterEditorGridHeaderCell : CPGridViewItemCell
    {
        private CPIconLabelButton _toggleSelectionButton;
        /// <summary>
        /// Invoked on each toggle-button click; a null block is skipped.
        /// </summary>
        private ExecutionBlock _buttonClicked;
        
        public FilterEditorGridHeaderCell(string contextId, string sizingGuide, string id, ExecutionBlock buttonClickBlock) : base (contextId, sizingGuide, id)
        {
            _buttonClicked = buttonClickBlock;
            
            _toggleSelectionButton = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.LabelOnly);
            _toggleSelectionButton.SetColor(CurrentTheme.AccentColor.Native);
            
            _toggleSelectionButton.AddClickHandler(new PointExecutionBlock((x, y) => { _buttonClicked?.Invoke(); }));
            
            ContentContainer.AddSubview(_toggleSelectionButton);
        }

        public void SetTitleText(string text)
        {
            TextLabel.SetText(text);
        }

        /// <summary>
        /// The button width depends on the text, so the cell is re-laid out at its current size
        /// right away.
        /// </summary>
        public void SetSelectionText(string text)
        {
	        _toggleSelectionButton.SetText(text);
	        UIUtility.SetAccessibilityName(_toggleSelectionButton, "label_SelectedItemsCount_", text);
            SizeChanged(CurrentWidth, CurrentHeight);
        }
        
        public override bool HasRightContent { get { return true; } }

        /// <summary>
        /// Centres the button on x and then moves it left by 8 converted with Dedensify; for
        /// example, with x=200 and width 100 it starts at 150 minus that padding.
        /// </summary>
        protected override void LayoutRightContentArea(int index, double x, CPItemLayoutGuide guide)
        {
            _toggleSelectionButton.CalculateSizeToFit();
            
            var width = _toggleSelectionButton.GetCalculatedWidth();
            var height = _toggleSelectionButton.GetCalculatedHeight();
            
            var padding = NativeUIUtility.Utility().Dedensify(8);
            var x1 = x - width / 2 - padding;
            
            ContentContainer.MeasureView(_toggleSelectionButton, x1, 0, width, height, ResolveOpacity(CurrentTheme.RestOpacity, _toggleSelectionButton.SupportsInteractionOpacity));
        }
    }

    // ************************ FilterEditorGridHeaderCell END ************************

    // ************************ FilterEditorGridCell START ************************
   
    /// <summary>
    /// This grid view cell is built to work with a single field multi column grid (i.e. its not a multi field cell).
    /// It consists of a label for the name and sub name, a right arrow shown for hierarchy levels that can be
    /// expanded, and a checkbox.
    /// </summary>
    public class FilterEditorGridCell : CPGridViewItemCheckBoxCell
    {
        /// <summary>
        /// The right-arrow icon, hidden unless the row has a deeper hierarchy level.
        /// </summary>
        private PathIconView _arrow;

        public FilterEditorGridCell(string contextid, string sizingGuide, string id) : base (contextid, sizingGuide, id)
        {
            _arrow = new PathIconView(ContextId);
            _arrow.SetIcon(UIPathIcons.Icons().GetRightArrowIcon());
            _arrow.SetIntColor(CurrentTheme.ForegroundColor.Color);
            AddSubview(_arrow);
        }
        
        /// <summary>
        /// The arrow takes an extra slot in the right content area when visible, which is why
        /// CheckBoxLayoutIndex moves with it.
        /// </summary>
        public override int NumberOfItemsInRightContentArea
        {
            get 
            {
                if (IsRightArrowButtonVisible())
                    return 2;
                
                return 1;
            }
        }
        
        public override bool HasRightContent { get { return true; } }
        
        protected override int CheckBoxLayoutIndex
        {
            get
            {
                // We need to displace checkbox index if arrow button is visible.
                // Index 0 is the arrow button in this case, checkbox will go to index 1
                if (IsRightArrowButtonVisible())
                    return 1;
                
                return 0;
            }
        } 
        
        /// <summary>
        /// Refreshes text, accessibility name and arrow visibility each time new row data is
        /// assigned.
        /// </summary>
        protected override void DataSet()
        {
            base.DataSet();
            FilterEditorCellInfo cellData = (FilterEditorCellInfo)Data;
            TextLabel.SetText(cellData.text);
            SubTextLabel.SetText(cellData.subText);
            UIUtility.SetAccessibilityName(this, "dataFilterByValue_Value_", cellData.text);
            // Toggle arrow visibility
            _arrow.IsHidden = !IsRightArrowButtonVisible();
        }

        /// <summary>
        /// No data means no arrow; otherwise the arrow shows for hierarchical rows that are not at
        /// the last level.
        /// </summary>
        public virtual bool IsRightArrowButtonVisible()
        {
            if (Data == null)
                return false;
            
            FilterEditorCellInfo cellData = (FilterEditorCellInfo)Data; 
            return cellData.hasHierarchy && !cellData.isLastHierarchyLevel;
        }
        
        /// <summary>
        /// No data counts as multiple selection allowed, matching the FilterEditorCellInfo default.
        /// </summary>
        public bool IsMultipleSelectionAllowed()
        {
	        if (Data == null)
		        return true;
	        
	        return ((FilterEditorCellInfo) Data).allowMultipleSelection;
        }

        /// <summary>
        /// The arrow is drawn in slot 0 first, and the base class then lays out the rest of the
        /// right area.
        /// </summary>
        protected override void LayoutRightContentArea(int index, double x, CPItemLayoutGuide guide)
        {
            LayoutIcon(_arrow, 0, index, x, guide);
            base.LayoutRightContentArea(index, x, guide);
        }
    }

    // ************************ FilterEditorGridCell END ************************
}
