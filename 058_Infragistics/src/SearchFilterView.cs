using TorraRix;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.DbDialect.Json;
using Infragistics.ReportPlus.DataLayer;
using System;
namespace Infragistics
{
	/// Search view below filter view
	public class SearchFilterView : CPView, CPGridViewCellSetupDelegate, CPCheckedItemStateDelegate
	{
		CPTextView _searchField;
		CPTextView _dummyTextField;
		CPIconLabelButton _closeButton;
		CPIconLabelButton _searchIcon;
		CPGridViewItemCell _resultCountCell;
		FilterEditorGridDSH _dsh;
		CPGridView _resultsGridView;
		FilterInfoSnapshot _snapshot;
		CPList _results;
		ObjectBlock _heightChangedBlock;
		ExecutionBlock _closeBlock;
		CPTimer _searchTimer;
		string _currentSearch;

		/// Constructor
		public SearchFilterView( string contextId, FilterInfoSnapshot snapshot, ExecutionBlock closeBlock, ObjectBlock heightChangedBlock) : base( contextId)
		{
			_closeBlock = closeBlock;
			_snapshot = snapshot;
			_heightChangedBlock = heightChangedBlock;
			ClipToBounds = true;
			SetCornerRadius(CurrentTheme.ContainerCornerRadius);
			this.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);

			_results = new CPList();
			_dsh = new FilterEditorGridDSH(ContextId, new CPGridViewColumnDefinition(ContextId, this, (String id) => {
				return CreateNewCell(id);
			}));
			_dsh.filterInfo = _snapshot;
			_dsh.Data = CreateData();

			_dummyTextField = new CPTextView( ContextId);
			_dummyTextField.IsFocusable = false;
			this.AddSubview( _dummyTextField);

			//title icon
			_searchIcon = new CPIconLabelButton( ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.PlainStyle);
			_searchIcon.SetIcon(EMIcons.Icons().GetSearchIcon());
			_searchIcon.Disable();
			this.AddSubview( _searchIcon);

			//title
			_searchField = new CPTextView( ContextId);
			_searchField.SetHintText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SearchValues));
			_searchField.SetTextColor(CurrentTheme.ForegroundColor.Native);
			_searchField.SetHintTextColor(CurrentTheme.HintTextColor.Native);
			_searchField.SetFont((float)CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
			UIUtility.SetAccessibilityName(_searchField, "searchTextInput");
			_searchField.RegisterTextChanged(delegate() {
				HandleTextChanged();
			});
			if( _closeBlock != null)
				_searchField.RegisterEscapeKeyPressed( _closeBlock);

			this.AddSubview( _searchField);

			//close button
			_closeButton = new CPIconLabelButton( ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.TextStyle);
			_closeButton.SetIcon(UIPathIcons.Icons().GetBackButtonArrowIcon());
			_closeButton.AddClickHandler(delegate(double x, double y)
			{
				if( _closeBlock != null)
					_closeBlock();
			});
			this.AddSubview( _closeButton);

			_resultCountCell = new CPGridViewItemCell( ContextId, CPTheme.ItemGuideStyleMedium, "resultCount");
			_resultCountCell.IsHidden = true;
			_resultCountCell.Data = _snapshot;
			_resultCountCell.IsFocusable = false;
			this.AddSubview( _resultCountCell);

			_resultsGridView = new CPGridView( ContextId);
			_resultsGridView.SetDataSource(_dsh);
			_resultsGridView.IsHidden = true;
			_resultsGridView.HeaderHeight = 0;
			_resultsGridView.RowSeparatorHeight = 0;
			_resultsGridView.RowHeight = _resultsGridView.SectionHeaderHeight = CurrentTheme.MediumHitSize;
			_resultsGridView.RowSpacing = FilterEditorViewControllerBase.CELL_SPACING;
			_resultsGridView.ColumnSpacing = FilterEditorViewControllerBase.CELL_SPACING;
			_resultsGridView.SetScrollBarVisiblitity( false, true);
			_resultsGridView.AlwaysBounceHorizontal = false;
			_resultsGridView.AlwaysBounceVertical = true;
			this.AddSubview(_resultsGridView);

			_searchTimer = new CPTimer( ContextId);
		}

		/// Cleans memory
		public override void Unload()
		{
			// The close block runs on unload, so tearing the view down behaves like a user close.
			// The timer is stopped afterwards so that no pending search fires on an unloaded view.
			if( _closeBlock != null)
				_closeBlock.Invoke();

			if( _searchTimer != null)
				_searchTimer.Stop();

			base.Unload();
		}

		// MARK: Public

		/// set focus to search field
		public void SetFocus()
		{
			_searchField.SetFocus();
		}

		/// Updates layout
		public override void SizeChanged( double w, double h)
		{
			base.SizeChanged(w, h);
			var mhs = CurrentTheme.MediumHitSize;
			MeasureView(_closeButton, 0, 0, mhs, mhs);

			var cx = mhs;
			MeasureView(_searchField,cx, 0,
				w - cx, mhs);

			// The count row sits one hit size plus the cell spacing below the top. The grid starts
			// one hit size after that and fills the remaining height.
			double cy = FilterEditorViewControllerBase.CELL_SPACING + mhs;
			MeasureView(_resultCountCell, 0, cy, w, mhs);
			cy += mhs;

			if( !_resultsGridView.IsHidden)
			{
				MeasureView(_resultsGridView, 0, cy, w, h - cy);
			}

			UpdateContainerBounds();
		}

		#region Helpers

		void HandleTextChanged()
		{
			string txt = _searchField.GetText();
			// Previous matches are dropped right away, because the local filtering path appends to
			// this list rather than replacing it.
			_results.Clear();
			// Each keystroke restarts the half-second timer, so only the text present when typing
			// pauses is searched. The text is captured now, so the search uses this value even if
			// the field changes again before the timer fires.
			_searchTimer.StartAndFireOnce(0.5, delegate()
			{
				PerformSearch( txt);
				_searchTimer.Stop();
			});
		}

		private void PerformSearch( string text)
		{
			// Recorded before any request is sent, so a callback from an older search can tell
			// that it is stale by comparing its own text against this value.
			_currentSearch = text;
			if( text.Length == 0)
			{
				HandleTextChangedHelper(null, text, false, false);
				ProgressHelper.HideProgress( this, false);
			}
			else if (_snapshot.hasHierarchy || _snapshot.isTruncated)
			{
				ProgressHelper.ShowProgress(this);

				if (_snapshot.isGlobalFilter)
				{
					GlobalFilter filter = (GlobalFilter)_snapshot.GetFilter();
					FiltersUtility.Utility(ContextId).GetGlobalFilterData(
						_snapshot.dashboard,
						null, //widget
						filter, //filterRef: must be referenced in UpdateFilterStatus() to reflect the loaded values. Needs comparing identity
						text,
						null, //selectionHierarchy
						false, //includeNotDefinedMembers
						delegate(object result)
						{
							//need to compare the strings because of the quick filter is navigated back and forth quickly and the results from the previous requests are returned. Tableau gets lost
							if (_currentSearch == text)
							{
								ProgressHelper.HideProgress(this, false);
								var r = (GlobalFilterValuesResult)result;
								CPList values = new CPList();
								for (int i = 0; i < r.Values.Count; i++)
									values.Add(r.Values[i]);
								HandleTextChangedHelper(values, text, false, r.IsDataTruncated);
							}
						},
						delegate(ReportPlusError e)
						{
							// On failure only the progress indicator is removed. The previous
							// results and the count stay as they were.
							ProgressHelper.HideProgress(this, false);
						}
					);
				}
				else
				{
					QuickFilter filterRef;

					// Pick the quick filter to query. A hierarchical snapshot carries its own
					// filter, and a tabular widget with a filter field gets a new filter built
					// from that field name. If none of these apply, the method returns without a
					// search, and the progress shown above stays visible.
					if (_snapshot is QuickHierarchicalFilterSnapshot)
						filterRef = ((QuickHierarchicalFilterSnapshot)_snapshot).filterRef;
					else if (_snapshot.GetFilterField() != null && _snapshot.widget.DataSpec.IsTabular)
						filterRef = new QuickFilter()
						{
							FieldName = _snapshot.GetFilterField().FieldName,
							IsDynamic = _snapshot.isDynamic
						};
					else if (_snapshot is QuickFilterSnapshot)
						filterRef = ((QuickFilterSnapshot)_snapshot).filterRef;
					else
						return; //no filter field name

					FiltersUtility.Utility(ContextId).GetQuickFilterData(
						_snapshot.dashboard,
						_snapshot.widget,
						filterRef,
						text, //search
						null, //selectionHierarchy
						null, //asOfTimeInstant
						delegate(object result)
						{
							//need to compare the strings because of the quick filter is navigated back and forth quickly and the results from the previous requests are returned. Tableau gets lost
							if (_currentSearch == text)
							{
								ProgressHelper.HideProgress(this, false);
								var r = (ValuesResult)result;
								CPList values = new CPList();
								for (int i = 0; i < r.Values.Count; i++)
									values.Add(r.Values[i]);
								HandleTextChangedHelper(values, text, false, r.IsDataTruncated);
							}
						},

						delegate(ReportPlusError e)
						{
							ProgressHelper.HideProgress(this, false);
						}
					);
				}
			}
			else
			{
				// Local path: the whole value list is passed, with needsFiltering set to true so
				// HandleTextChangedHelper does the substring match.
				HandleTextChangedHelper(_snapshot.values, text, true, false);
			}
		}

		/// <summary>
		/// Shows the results of one search. values is only read when searchText is not empty. With
		/// needsFiltering it is matched case-insensitively against the snapshot's value strings.
		/// Otherwise it is taken as already filtered, and moreValues marks the count as partial.
		/// </summary>
		private void HandleTextChangedHelper(CPList values, string searchText, bool needsFiltering, bool moreValues)
		{
			if (searchText.Length == 0)
			{
				_resultCountCell.IsHidden = true;
				_resultsGridView.IsHidden = true;
			}
			else
			{
				int count = 0;
				if (needsFiltering)
				{
					for (int i = 0; i < values.Count; i++)
					{
						// The text is read by index from the snapshot, so values must line up
						// index-for-index with the snapshot's value list, as _snapshot.values
						// does.
						string val = _snapshot.GetFilterValueStringAt(i);
						if (val != null && val.ToLowerInvariant().Contains(searchText.ToLowerInvariant()))
						{
							_results.Add(values[i]);
							count++;
						}
					}
				}
				else
				{
					// Replaces _results with a copy, so later changes to the caller's list don't
					// alter what is shown.
					_results = ArrayUtility.CopyCPList(values);
					count = values.Count;
				}

				_resultCountCell.IsHidden = false;
				_resultCountCell.TextLabel.SetText( FiltersUtility.Utility(ContextId).GetHeaderCellValueCountString(count, moreValues, true));
				_resultCountCell.TriggerSizeChanged();

				if (count > 0)
				{
					_resultsGridView.IsHidden = false;
					UpdateFilterGrid();
				}
				else
					_resultsGridView.IsHidden = true;
			}

			UpdateContainerBounds();
		}

		/// Update container bounds height. Our parent container view is observing changes and will adapt accordingly.
		/// If the `heightChangedBlock` isn't specified, this method is doing nothing.
		private void UpdateContainerBounds()
		{
			double containerViewHeight = CurrentHeight;
			double mhs = CurrentTheme.MediumHitSize;
			if (_resultCountCell.IsHidden)
			{
				containerViewHeight = mhs;
			}
			else if(_resultsGridView.IsHidden)
			{
				containerViewHeight = mhs * 2 + FilterEditorViewControllerBase.CELL_SPACING;
			}
			else
			{
				// Experimental
				// Dynamic height doesn't work well because the code that calculates the new height doesn't know how many results will be returned.
				// If obtaining the number of results before the actual results is possible, we can start using the dynamic height here.
				containerViewHeight = -1; // no height changes
			}

			if (_heightChangedBlock != null)
				_heightChangedBlock( containerViewHeight);
		}

		#endregion

		#region Table content

		///creates data source for the filter editor grid view
		public CPList CreateData()
		{
			CPList data = new CPList();

			// Builds rows from the current search results. If there are no results yet, the list
			// is empty.
			int num = _results.Count;
			for( int i=0; i< num; ++i)
			{
				FilterEditorCellInfo cellInfo = new FilterEditorCellInfo();

				cellInfo.displayedItem = _results[i];
				cellInfo.hasHierarchy = _snapshot.hasHierarchy;
				cellInfo.text = _snapshot.GetFilterValueString(cellInfo.displayedItem);
				cellInfo.checkedState = _snapshot.GetCheckedState(cellInfo.displayedItem);
				cellInfo.allowMultipleSelection = _snapshot.allowMultipleSelection;
				data.Add(cellInfo);
			}

			return data;
		}

		///creates new grid view cell
		protected virtual FilterEditorGridCell CreateNewCell(string id)
		{
			FilterEditorGridCell cell = new FilterEditorGridCell(ContextId, CPTheme.ItemGuideStyleMedium, id);
			// Search results use radio edit mode even for hierarchical filters. Selection changes
			// still go through the snapshot, in CellCheckedStateChanged.
			cell.EditMode = CPGridViewCheckBoxEditMode.EDIT_MODE_RADIO;
			cell.CheckedStateDelegate = this;
			return cell;
		}
		#endregion

		#region Actions

		///notifies the delegate that the filter has to be updated
		public virtual void UpdateFilterGrid()
		{
			_dsh.Data = CreateData();
			_resultsGridView.UpdateData(true);
		}
		#endregion

		#region CPGridViewCellSetupDelegate

		// MARK: CPGridViewCellSetupDelegate

		public void CellClicked(CPGridViewCellBase cell)
		{
		}

		public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
		{
			return null;
		}

		public void CellDataSet(CPGridViewCellBase cell)
		{
		}

		#endregion

		#region CPCheckedItemStateDelegate

		// MARK: CPCheckedItemStateDelegate

		/// tells delegate that the list item state was changed
		public void CellCheckedStateChanged(CPGridViewItemCheckBoxCell cell, CPCheckedState isSelected)
		{
			FilterEditorCellInfo cellInfo = (FilterEditorCellInfo)cell.Data;
			_snapshot.UpdateSelectedItem(cellInfo.displayedItem, cellInfo, isSelected);
			// Rebuilds the rows so every checked state is read again from the snapshot, since
			// selecting one value may change others.
			UpdateFilterGrid();
		}

		/// A method which asks the checked item state delegate which kind of state the item should display based on its state
		public CPCheckedState IsCellChecked( CPGridViewItemCheckBoxCell cell)
		{
			return ((FilterEditorCellInfo)cell.Data).checkedState;
		}

		#endregion
	}
}
