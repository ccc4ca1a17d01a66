using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DashboardModel;
using System;
using System.Collections;
using System.Collections.Generic;

namespace Infragistics
{
	/// <summary>
	/// Global filters grid view.
	/// </summary>
	public class GlobalFiltersView : FiltersGridViewBase
	{
		/// <summary>
		/// Maps a grid position to an index in Dashboard.GlobalFilters and _allSnapshots. For
		/// example, if only filters 0, 2 and 5 are bound to the maximized widget, this holds [0, 2,
		/// 5], so grid item 1 is global filter 2.
		/// </summary>
		private CPList _visibleFilterMapping;        // associates grid item indexes to global filters actual index
		private int _visibleFilterCount;
		/// <summary>
		/// Holds one snapshot for every global filter, in dashboard order, whether or not it is
		/// shown. FilterSnapshotList holds only the visible ones.
		/// </summary>
		private CPList _allSnapshots;
		private String _addAccountPopupId;
		private String _popupId;
		private Object _oauthorizeHelper;

		[Weak]
		private CPViewBase _progressRelativeView;

		private Boolean _displayWidgetBoundFiltersOnly = false;

		/// <summary>
		/// Creates new instance of <see cref="GlobalFiltersView"/> class.
		/// </summary>
		public GlobalFiltersView(IDataClientFactory dataClientFactory, String contextId, IDashboardDocument dashboard,
				ApplyFiltersBlock filterAppliedBlock, WidgetEditorDelegate editorDelegate,
				WidgetViewDelegate dbDelegate, WidgetViewFeaturesDelegate ftDelegate, Boolean inEditMode, Boolean insideEditor, Boolean useApplicationTheme, Boolean useDashboardBackground, CPViewBase progressRelativeView, Boolean isInsideWidget ) :

			base(dataClientFactory, contextId, dashboard, null, null, editorDelegate, dbDelegate, ftDelegate, filterAppliedBlock, inEditMode, insideEditor, useApplicationTheme, useDashboardBackground, isInsideWidget )
		{
			_progressRelativeView = progressRelativeView;
		}

		/// <summary>
		/// Gets or sets whether this grid view is in edit mode.
		/// </summary>
		public Boolean IsEditing
		{
			get
			{
				return IsInEditMode;
			}
			set
			{
				if ( value )
					EnterEditMode();
				else
					EndEditMode();
			}
		}

		/// <summary>
		/// Gets the number of items to be displayed in the grid.
		/// </summary>
		public override int NumberOfItemsInGrid
		{
			get
			{
				// The extra last item is the "add filter" cell. It appears in edit mode, but not
				// when the grid is hosted inside an editor.
				if ( IsInEditMode && !IsInsideEditor )
				{
					// Special grid item for adding new filter
					return _visibleFilterCount + 1;
				}
				return _visibleFilterCount;
			}
		}

		private void UpdateVisibleFilters()
		{
			int filtersCount = Dashboard.GlobalFilters.Count;
			int visibleCount = 0;
			_visibleFilterMapping = new CPList();
			// The widget-bound view applies only outside edit mode. In edit mode every filter is
			// shown, so the whole list can be edited.
			if ( DisplayWidgetBoundFiltersOnly && !IsInEditMode )
			{
				Widget maxWidget = DashboardDelegate.GetMaximizedWidget();
				for ( int i = 0; i < filtersCount; ++i )
				{
					GlobalFilter globalFilter = (GlobalFilter)Dashboard.GlobalFilters[i];
					if ( DashboardModelUtils.IsWidgetBoundToGlobalFilter( maxWidget, globalFilter ) )
					{
						_visibleFilterMapping.Add( i );
						visibleCount++;
					}
				}
			}
			else
			{
				for ( int i = 0; i < filtersCount; ++i )
					_visibleFilterMapping.Add( i );
				visibleCount = filtersCount;
			}
			_visibleFilterCount = visibleCount;
		}

		/// <summary>
		/// Updates views from the current dashboard
		/// </summary>
		public void UpdateSnapshotsAndRefresh()
		{
			// The list is cleared first, so CreateFilterSnapshotList rebuilds it from the
			// dashboard instead of reusing the cache.
			FilterSnapshotList = null;
			CreateFilterSnapshotList(false);
			Refresh();
		}

		/// <summary>
		/// Populates the list of <see cref="FilterInfoSnapshot"/> based on the current project/wdiget.
		/// </summary>
		/// <param name="refresh">The refresh.</param>
		override public void CreateFilterSnapshotList(Boolean refresh)
		{
			// we prepare visible filters first
			UpdateVisibleFilters();
			// A full rebuild happens only when there is no list or a refresh is asked for.
			// Otherwise the cached snapshots are filtered down to the visible ones.
			if ( FilterSnapshotList == null || refresh )
			{
				base.CreateFilterSnapshotList( refresh );
				_allSnapshots = FilterSnapshotList;
			}
			else { UpdateVisibleSnapshots(); }

			// Custom date filters copy their range into every snapshot, including hidden ones, so
			// that the range text and the editor see the stored range.
			int count = _allSnapshots == null ? 0 : _allSnapshots.Count;
			for ( int i = 0; i < count; ++i )
			{
				FilterInfoSnapshot si = (FilterInfoSnapshot)_allSnapshots[i];
				Object filter = si.GetFilter();
				if ( filter is DateGlobalFilter )
				{
					DateGlobalFilter f = (DateGlobalFilter)filter;
					if ( f.RuleType == DashboardDateRuleType.Custom )
					{
						si.dateRange = f.CustomDateRange;
					}
				}
			}
		}

		override protected void DashboardChanged()
		{
			base.DashboardChanged();
			// Clearing the list makes the next CreateFilterSnapshotList or Refresh rebuild it from
			// the new dashboard.
			FilterSnapshotList = null;
		}

		private void UpdateVisibleSnapshots()
		{
			// quick exit
			if ( _visibleFilterCount == Dashboard.GlobalFilters.Count )
			{
				FilterSnapshotList = _allSnapshots;
				return;
			}

			// we need to rebuild the visible snapshots list
			FilterSnapshotList = new CPList();
			for ( int i = 0; i < _visibleFilterCount; ++i )
			{
				int pos = (int) _visibleFilterMapping[i];
				FilterInfoSnapshot snapshot = (FilterInfoSnapshot)_allSnapshots[pos];
				FilterSnapshotList.Add( snapshot );
				// filterIndex is set to the grid position, not the dashboard position. When only
				// some filters are shown, this overrides the value UpdateSnapshots assigned.
				snapshot.filterIndex = i;
			}
		}

		override protected int ReplaceSnapshot( FilterInfoSnapshot newSnapshot )
		{
			// The base class returns the position in the visible list. The full list must be
			// updated at the mapped dashboard position, or the two lists drift apart.
			int index = base.ReplaceSnapshot( newSnapshot );
			int originalIndex = (int)_visibleFilterMapping[index];
			_allSnapshots[originalIndex] = newSnapshot;
			newSnapshot.filterIndex = index;
			return index;
		}

		/// <summary>
		/// Removes the specified filter snapshot from the model and its corresponding view from the list.
		/// </summary>
		/// <param name="snapshot">The snapshot.</param>
		override public void RemoveSnapshot( FilterInfoSnapshot snapshot )
		{
			GlobalFilter filter = (GlobalFilter)snapshot.GetFilter();
			if ( filter == null )
				return;
			// delete from Dashboard
			DashboardDocumentUtils.RemoveGlobalFilter( Dashboard, filter.Id );

			// delete from grid views list
			int index = FiltersUtility.Utility( ContextId ).RemoveSnapshot( snapshot, _allSnapshots );
			// The removed snapshot's position is no longer in the list, so the scan must start at
			// the filter that now sits in that slot. GetCascadingSnapshots starts at index + 1, so
			// index - 1 is passed. Math.Max keeps the value from going below -1.
			ResetCascadingSnapshots( Math.Max( -1, index - 1 ), (GlobalFilter)snapshot.GetFilter() );

			UpdateSnapshots();

			if ( DashboardDelegate != null )
			{
				DashboardDelegate.GlobalFilterDeleted( filter, index );
			}
		}

		override public void UpdateSnapshot(FilterInfoSnapshot snapshot, ObjectBlock continuationBlock)
		{
			GlobalFilter filter = (GlobalFilter)snapshot.GetFilter();

			// update dashboard
			Dashboard.GlobalFilters[snapshot.originalIndex] = filter;

			// update grid view list
			_allSnapshots[snapshot.originalIndex] = snapshot;

			// reset cascading global filters
			CPList modifiedWidgets = ResetCascadingSnapshots( snapshot.originalIndex, filter );
			snapshot.ResetValues();

			// A data-source filter that cannot have an empty selection is fetched first. The fetch
			// lets FilterDataReady pick a default value before the filter is applied.
			if ( filter is DataSourceBasedGlobalFilter && !( (DataSourceBasedGlobalFilter)filter ).AllowEmptySelection )
			{
				GetFilterDataAsync(
					snapshot,
					  false,
					  new ObjectBlock(


					  delegate ( Object o )
					  {
						  CompleteUpdateSnapshot( filter, snapshot, modifiedWidgets, continuationBlock );

					  }
						)
					);
			}
			else
			{
				CompleteUpdateSnapshot( filter, snapshot, modifiedWidgets, continuationBlock );
			}
		}

		private void CompleteUpdateSnapshot( GlobalFilter filter, FilterInfoSnapshot snapshot, CPList modifiedWidgets, ObjectBlock continuationBlock )
		{
			CPList modifiedInFilter = OnApplyFilter( snapshot );
			FiltersGridViewBase.AddWidgets( modifiedWidgets, modifiedInFilter );

			UpdateSnapshots();
			if ( DashboardDelegate != null )
			{
				DashboardDelegate.GlobalFilterUpdated( filter, snapshot.originalIndex );
			}

			// notify to update widgets

			continuationBlock.Invoke( modifiedWidgets );
		}

		override public void AddSnapshot(FilterInfoSnapshot snapshot, ObjectBlock continuationBlock)
		{
			GlobalFilter filter = (GlobalFilter)snapshot.GetFilter();
			// An untitled date filter gets the localized date filter title. Any other untitled
			// filter is cast to TabularGlobalFilter and gets its selected field name as the title.
			if ( snapshot.filterName == null || snapshot.filterName.Equals( "" ) )
			{
				if ( snapshot.isDateFilter )
					filter.Title = NativeEMLocalizeUtil.Localize( EMLocalizationKeys.DateFilter );
				else
					filter.Title = ( (TabularGlobalFilter)filter ).SelectedFieldName;
				snapshot.filterName = filter.Title;
			}
			int index = DashboardDocumentUtils.AddGlobalFilter( Dashboard, filter );
			// The snapshot goes in at the index the dashboard used, so that _allSnapshots stays
			// parallel to Dashboard.GlobalFilters.
			_allSnapshots.Insert( index, snapshot );

			if ( DashboardDelegate != null )
			{
				DashboardDelegate.GlobalFilterAdded( filter, index );
			}

			// for date filters we dont need to have more information, we all ready know what date range selected.
			if ( !( filter is DateGlobalFilter ) )
			{
				GetFilterDataAsync(
					snapshot,
					  false,
					  new ObjectBlock(


					  delegate ( Object o )
					  {

						  CPList modifiedWidgets = OnApplyFilter( snapshot );
						  
						  // notify to update widgets
						  continuationBlock.Invoke( modifiedWidgets );
					  }
						)
					);
			}

			// This is called after the data request is started, not from its callback. The grid is
			// renumbered without waiting for data.
			UpdateSnapshots();
		}

		override public void InsertSnapshot( int index, FilterInfoSnapshot snapshot )
		{
			// A grid position past the visible filters maps to -1. That value is passed as the
			// position to DashboardDocumentUtils.AddGlobalFilter, and the index it returns is used
			// for the snapshot list.
			int realIndex = index < _visibleFilterMapping.Count ? (int)_visibleFilterMapping[index] : -1;
			GlobalFilter filter = (GlobalFilter)snapshot.GetFilter();
			int addedindex = DashboardDocumentUtils.AddGlobalFilter( Dashboard, filter, realIndex );
			_allSnapshots.Insert( addedindex, snapshot );

			// The new filter is inserted before the filters after it, so dynamic filters after it
			// that are affected by it are reset.
			ResetCascadingSnapshots( addedindex, filter );

			UpdateSnapshots();

			if ( DashboardDelegate != null )
			{
				DashboardDelegate.GlobalFilterAdded( filter, addedindex );
			}
		}

		private void UpdateSnapshots()
		{
			// After any add, insert or remove, originalIndex is renumbered to match the position
			// in _allSnapshots. Code that indexes Dashboard.GlobalFilters through originalIndex
			// relies on this.
			int count = _allSnapshots.Count;
			for ( int i = 0; i < count; ++i )
			{
				FilterInfoSnapshot si = (FilterInfoSnapshot)_allSnapshots[i];
				si.originalIndex = i;
				si.filterIndex = i;
			}

			// update visible filters
			UpdateVisibleFilters();
			// This must run after the renumbering, because the visible list copies snapshots from
			// _allSnapshots by their mapped indices.
			UpdateVisibleSnapshots();
		}

		//    
		// Sets all snapshots, which are after the supplied index and are dynamic, to null.
		// For example if all snapshots are A-F and supplied index is C, the method will 
		// find D and E, check if they are dynamic -> set them to null
		//
		private CPList ResetCascadingSnapshots( int index, GlobalFilter globalFilter )
		{
			// just update snapshots here.
			CPList toUpdateSnapshots = GetCascadingSnapshots( index, globalFilter );
			int count = toUpdateSnapshots.Count;
			CPList modifiedWidgets = new CPList();
			for ( int i = 0; i < count; ++i )
			{
				FilterInfoSnapshot snapshot = (FilterInfoSnapshot)toUpdateSnapshots[i];
				snapshot.ResetValues();
				CPList modifiedInFilter = OnApplyFilter( snapshot );
				FiltersGridViewBase.AddWidgets( modifiedWidgets, modifiedInFilter );
			}

			return modifiedWidgets;
		}

		/// <summary>
		/// Gets/sets whether to display only filters bound to the widget that's being maximized.
		/// </summary>
		public Boolean DisplayWidgetBoundFiltersOnly
		{
			get
			{
				return _displayWidgetBoundFiltersOnly;
			}

			set
			{
				_displayWidgetBoundFiltersOnly = value;
			}
		}

		override protected FilterInfoSnapshot CreateSnapshot( int index )
		{
			FilterInfoSnapshot snapshot;
			if ( DashboardModelUtils.IsHierarchicalGlobalFilter( (GlobalFilter)Dashboard.GlobalFilters[index] ) )
			{
				snapshot = new GlobalHierarchicalFilterSnapshot
				{
					hasHierarchy = true,
					hierarchyLevel = 0
				};
			}
			else
			{
				snapshot = new GlobalFilterSnapshot();
			}

			snapshot.originalIndex = index;

			return snapshot;
		}

		/// <summary>
		/// Returns <c>true</c> if this view displays a list of global filters.
		/// </summary>
		override public Boolean IsGlobalFilter()
		{
			return true;
		}

		override protected Boolean LoadsDataOnCreation( FilterInfoSnapshot snapshot )
		{
			// Only date filters are treated as loaded when created, because their values come from
			// the rule type and not from a data source.
			return Dashboard.GlobalFilters[snapshot.originalIndex] is DateGlobalFilter;
		}

		override protected void SetupSnapshot( FilterInfoSnapshot snapshot )
		{
			GlobalFilter filter = (GlobalFilter)Dashboard.GlobalFilters[snapshot.originalIndex];
			// A null title on a date filter falls back to the localized date filter name. An empty
			// title is kept as it is.
			snapshot.filterName = filter.Title;
			if ( snapshot.filterName == null && filter is DateGlobalFilter )
				snapshot.filterName = NativeEMLocalizeUtil.Localize( EMLocalizationKeys.DateFilter );

			if ( filter is DataSourceBasedGlobalFilter )
			{
				DataSourceBasedGlobalFilter dsFilter = (DataSourceBasedGlobalFilter)filter;
				snapshot.allowEmptySelection = dsFilter.AllowEmptySelection;
				snapshot.allowMultipleSelection = dsFilter.AllowMultipleSelection;

				// Hierarchical snapshots get their selection from the selected-paths request, not
				// from SelectedItems.
				if ( !snapshot.hasHierarchy )
				{
					int count = dsFilter.SelectedItems.Count;
					for ( int i = 0; i < count; ++i )
					{
						NativeTypedDictionary fieldValues = dsFilter.SelectedItems[i].FieldValues;
						GlobalFilterValue value = new GlobalFilterValue();
						value.Label = snapshot.filterName;
						value.Values = fieldValues;
						snapshot.selectedFilterValues.Add( value );
					}
				}
			}

			snapshot.isGlobalFilter = true;
			snapshot.SetFilter( filter );
			snapshot.isLoaded = false;
		}

		override protected void GetFilterDataAsync(FilterInfoSnapshot snapshot, Boolean refresh, ObjectBlock continuation)
		{
			GlobalFilter filter = (GlobalFilter)snapshot.GetFilter();

			// Each request adds to FilterDataRequestCounter, and each ready or error callback
			// subtracts from it. AllFiltersReady fires only when the count reaches zero. A date
			// filter adds and removes one synchronously.
			FilterDataRequestCounter++;

			if ( filter is DateGlobalFilter )
			{
				snapshot.isDateFilter = true;
				snapshot.isTimeFilter = false;
				FilterDataReady( null, snapshot );

				if ( continuation != null )
					continuation.Invoke( null );
			}
			else if ( filter is DataSourceBasedGlobalFilter )
			{
				DataSourceBasedGlobalFilter dsFilter = (DataSourceBasedGlobalFilter)filter;
				int numOfSelectedItems = dsFilter.SelectedItems.Count;

				snapshot.isDynamic = dsFilter.IsDynamic;
				snapshot.hasHierarchy = DashboardModelUtils.IsHierarchicalGlobalFilter( dsFilter );
				snapshot.allowMultipleSelection = dsFilter.AllowMultipleSelection;
				snapshot.allowEmptySelection = dsFilter.AllowEmptySelection;

				FiltersUtility.Utility( ContextId ).GetGlobalFilterData(
					Dashboard, 
					GetGlobalFilterList( FilterSnapshotList ), 
					dsFilter,
					null, 
					null, 
					refresh,
					new ObjectBlock(
						delegate ( Object result )
						{
							FilterDataReady((BaseDataResult)result, snapshot);
							// The selected paths are requested only after the values arrive. The
							// caller's continuation therefore runs after both requests for a
							// hierarchical filter.
							RequestSelectedPathsIfNeeded( snapshot, dsFilter, continuation );
						}),
					new DataLayerErrorBlock(
						delegate( ReportPlusError error )
						{
							FilterDataError( error );
							if ( continuation != null )
								continuation.Invoke( error );

						}
						)
					);

			}
		}

		private void RequestSelectedPathsIfNeeded( FilterInfoSnapshot snapshot, DataSourceBasedGlobalFilter dsFilter, ObjectBlock continuation )
		{
			if ( snapshot.hasHierarchy )
			{
				// Hierarchical filters make a second request for the selected paths. This is
				// counted separately, so AllFiltersReady waits for both requests.
				FilterDataRequestCounter++;
				FiltersUtility.Utility( ContextId ).GetGlobalFilterSelectedPaths(
					Dashboard,
					dsFilter,
					null,
					new ObjectBlock(
						delegate ( Object selectedPathsResult )
						{
							FilterSelectedPathsReady( selectedPathsResult, snapshot );
							if ( continuation != null )
								continuation.Invoke( null );
						}
						),
					new DataLayerErrorBlock(
						delegate( ReportPlusError error )
						{
							FilterSelectedPathsError( error );
							if ( continuation != null )
								continuation.Invoke( error );
						}
						)
					);
			}
			else
			{
				if ( continuation != null )
					continuation.Invoke( null );
			}
		}

		private CPList GetGlobalFilterList( CPList snapshots )
		{
			int count = snapshots.Count; 
			CPList list = new CPList();
			for ( int i = 0; i < count; ++i )
			{
				list.Add( (GlobalFilter)( (FilterInfoSnapshot)snapshots[i] ).GetFilter() );
			}
			return list;
		}

		/// <summary>
		/// Triggers an UI update.
		/// </summary>
		override public void Refresh()
		{
			// Without a list, the base refresh builds one. Otherwise only the visibility mapping
			// is rebuilt, without fetching data.
			if ( FilterSnapshotList == null )
			{
				base.Refresh();
				return;
			}
			UpdateVisibleFilters();
			UpdateVisibleSnapshots();
			UpdateGrid();
		}

		//    
		// Finds all global filters that are defined after globalFilter and are dynamic, and which
		// depend ( cascades ) to globalFilter -> returns a list of index filters.
		//
		private CPList GetCascadingSnapshots( int index, GlobalFilter globalFilter )
		{
			int size = _allSnapshots.Count;
			CPList toUpdateSnapshots = new CPList();
			for ( int i = index + 1; i < size; ++i )
			{
				FilterInfoSnapshot toCheck = (FilterInfoSnapshot)_allSnapshots[i];
				GlobalFilter gToCheck = (GlobalFilter)toCheck.GetFilter();

				if ( DashboardModelUtils.IsDynamicGlobalFilter( gToCheck )
						&& DashboardModelUtils.IsAffectedGlobalFilter( globalFilter, gToCheck ) )
				{
					toUpdateSnapshots.Add( toCheck );
				}
			}

			return toUpdateSnapshots;
		}

		//    
		// We need to update all snapshots after the modified filter if they are dynamic and
		// cascading from the modified global filter. There if there is more than one cascaded
		// filter, and we notify all options view we start cascading process, we need to signal
		// back all options views, what they should signal AGF when they are done, that way
		// AGF will update only views once, and not for each of the cascaded filters
		//
		override protected void ProcessCascadingChange( int modifiedFilterIndex, ObjectBlock continuationBlock )
		{
			Boolean taskCancelled;
			Boolean waitForData;

			// currently the filters won't auto cascade ... easier fix is to auto
			// cascade after we select something. Slight problem: user may have
			// gone further in the hierarchy already, so it may void her selections
			// solution is to allow only one level, if something is already selected, and
			// it would be a big message, but that's the way it is.
			FilterInfoSnapshot snapshot = (FilterInfoSnapshot)FilterSnapshotList[modifiedFilterIndex];
			GlobalFilter globalFilter = (GlobalFilter)snapshot.GetFilter();

			// update data in all other global filters after this one

			int count = _allSnapshots.Count;
			// modifiedFilterIndex is a grid position. It is mapped to the dashboard index, because
			// cascading is worked out over _allSnapshots, including filters that are hidden.
			int index = (int) _visibleFilterMapping[modifiedFilterIndex];

			// as part of editor flow user just updated grid view data
			// now we update all grid views after this one
			// filters are updated in a sequential manner (serialized requests)
			CPList toUpdateSnapshots = GetCascadingSnapshots( index, globalFilter );
			// Only dynamic filters that come after the modified one and are affected by it are
			// refreshed. A filter placed before it never cascades from it.
			if ( toUpdateSnapshots.Count > 0 )
			{
				taskCancelled = false;
				// The spinner is shown, and widgets are held back until data arrives, only when at
				// least one downstream filter already has a selection. A selection that data could
				// invalidate is worth waiting for.
				waitForData = SomethingSelectedInSnapshots( toUpdateSnapshots );

				if ( waitForData && _progressRelativeView != null )
					ProgressHelper.ShowProgress(
						_progressRelativeView,
						NativeEMLocalizeUtil.Localize( EMLocalizationKeys.UpdatingFilters ),
						new ExecutionBlock(
						delegate()
						{
							// cancel task
							taskCancelled = true;
						}
						),
						false,
						// a slight delay is added before showing the progress as the requests start immediatelly
						// after the user made the selection and the progress is not cancellable
						true );

				// we need to update widgets now as to not get broken data, same call
				// will be made by the tasks controller, but after the data is loaded which may take
				// some time
				OnApplyFilter( snapshot );

				// start cascading, notify all snapshots, downstream, that we will need to update data,
				// and we don't want to update the UI until we are done
				for ( int i = 0; i < toUpdateSnapshots.Count; ++i )
				{
					( (FilterInfoSnapshot)toUpdateSnapshots[i] ).isProcessingCascade = true;
				}

				// we also need to adjust the data, because it changed in the upstream
				// it's not necessary to update the visuals at this point.
				GetFilterDataForGlobalFilters( toUpdateSnapshots, 0,
						new ObjectBlock(
						delegate( Object o )
						{
							// When nothing was selected, the widgets were already notified
							// synchronously below, so this completion only clears the cascade flags.
							if ( !waitForData )
							{
								for ( int i = 0; i < toUpdateSnapshots.Count; ++i )
								{
									( (FilterInfoSnapshot)toUpdateSnapshots[i] ).isProcessingCascade = false;
								}
								return;
							}
							if ( _progressRelativeView != null )
								ProgressHelper.HideProgress( _progressRelativeView, false );
							// taskCancelled is captured by the progress cancel block. After a
							// cancel, the widgets are not notified, but the cascade flags are
							// still cleared.
							if ( !taskCancelled )
								continuationBlock.Invoke( o );
							for ( int i = 0; i < toUpdateSnapshots.Count; ++i )
							{
								( (FilterInfoSnapshot)toUpdateSnapshots[i] ).isProcessingCascade = false;
							}
						}
				));

				// This runs right after the sequential fetch is started. It does not wait for that
				// fetch, so widgets refresh at once with the downstream snapshots as they are.
				if ( !waitForData )
				{
					// update widgets now. New data will eventually be loaded if needed
					// - this is needed for cases for date filters or filters that
					//   have something selected
					continuationBlock.Invoke( toUpdateSnapshots );
				}
			}
			else
			{
				continuationBlock.Invoke( null );
			}
		}

		//    
		// Determines whether selected items are needed before deciding to show a spinner
		// of before deciding to notify of changes to update the widgets
		//
		private Boolean SomethingSelectedInSnapshots( CPList snapshots )
		{
			int count = snapshots.Count;
			for ( int i = 0; i < count; ++i )
			{
				FilterInfoSnapshot si = (FilterInfoSnapshot)snapshots[i];
				if ( si.selectedFilterValues == null || si.selectedFilterValues.Count == 0 )
				{
					si.CreateSelectedItems();
				}
				if ( si.selectedFilterValues != null && si.selectedFilterValues.Count > 0 )
					return true;
			}

			return false;
		}

		private void GetFilterDataForGlobalFilters( CPList snapshots, int pos, ObjectBlock continuationBlock )
		{
			// snapshots must not be empty, because item pos is read without a check.
			// ProcessCascadingChange calls this only when the count is greater than 0.
			FilterInfoSnapshot snapshot = (FilterInfoSnapshot)snapshots[pos];
			// Requests run one after another: the next filter is fetched only inside this
			// callback. A downstream filter's values can depend on the selection that was just
			// reconciled upstream.
			GetFilterDataAsync(
				snapshot,
				  false,
				  new ObjectBlock(
				delegate( Object e )
				{
					// we must ensure that selected items are created.
					// An item's selection depends on its upstreams values
					if ( snapshot.selectedFilterValues == null || snapshot.selectedFilterValues.Count == 0 )
					{
						snapshot.CreateSelectedItems();
					}
					// now that we have data, we must adjust what was selected because it may not
					// exist with the new state of the filter
					OnApplyFilter( snapshot );
					// Selected items are rebuilt after OnApplyFilter, because applying can change
					// the filter's selection. For example, an empty selection that is not allowed
					// gets the first value.
					snapshot.CreateSelectedItems();

					int next = pos + 1;
					// The continuation also runs when a fetch failed, since GetFilterDataAsync
					// passes the error on to this callback. A failure does not stop the chain.
					if ( next == snapshots.Count )
						continuationBlock.Invoke( snapshots );
					else
						GetFilterDataForGlobalFilters( snapshots, next, continuationBlock );
				}
					)
				);
		}

		/// <summary>
		/// Updates the range text for global filters with the appropriate text.
		/// </summary>
		/// <param name="snapshot">Snapshot representing the filter whose range text will be updated.</param>
		override public void UpdateFiltersRangeText( FilterInfoSnapshot snapshot )
		{
			Object filter = snapshot.GetFilter();

			if ( filter is DateGlobalFilter )
			{
				// custom has specific UI and its range is handled in the editor.
				DateGlobalFilter f = (DateGlobalFilter)filter;
				if ( f.RuleType == DashboardDateRuleType.Custom )
				{
					String subtitleFormat = NativeEMLocalizeUtil.Localize( EMLocalizationKeys.DateFilterSubtitleFormat );
					Boolean fromWasEumerated = snapshot.dateRange != null && !NativeDateUtility.DateIsNull( snapshot.dateRange.From );
					Boolean toWasEnumerated = snapshot.dateRange != null && !NativeDateUtility.DateIsNull( snapshot.dateRange.To );

					if ( fromWasEumerated && toWasEnumerated )
					{
						String fromStr = DateUtility.GetStringForUTCDate( snapshot.dateRange.From.Value, subtitleFormat );
						String toStr = DateUtility.GetStringForUTCDate( snapshot.dateRange.To.Value, subtitleFormat );

						String rangeTemplate = NativeEMLocalizeUtil.Localize( EMLocalizationKeys.DateFilterCustomRangeSubtitle );

						snapshot.filterRangeText = NativeStringUtility.Replace( NativeStringUtility.Replace( rangeTemplate, "{0}", fromStr ), "{1}", toStr );
					}
					else if ( fromWasEumerated || toWasEnumerated )
					{
						String rangeType = FiltersUtility.Utility( ContextId ).GetLocalizedTextForDateRuleType(
							DashboardDateRuleType.Custom, snapshot.dateRange.From, snapshot.dateRange.To );
						snapshot.filterRangeText = rangeType;
					}
					else
					{
						snapshot.filterRangeText = NativeEMLocalizeUtil.Localize( EMLocalizationKeys.NotSet );
					}
				}
				else
				{
					snapshot.filterRangeText = FiltersUtility.Utility( ContextId ).ConvertDateRuleTypeToString( f.RuleType );
				}
			}
			else if ( filter is DataSourceBasedGlobalFilter )
			{
				// check all-items first then preview dont need value set in both places check BUG 158002
				DataSourceBasedGlobalFilter f = (DataSourceBasedGlobalFilter)filter;
				int numOfSelectedItems = f.SelectedItems.Count;

				// An all-items state takes priority over the stored selected items when the text
				// is built.
				if ( snapshot.allItemsSelected )
				{
					snapshot.filterRangeText = NativeEMLocalizeUtil.Localize( EMLocalizationKeys.All );
				}
				else if ( numOfSelectedItems == 0 )
				{
					// No selection reads as "All" when multiple selection is allowed, and as "No
					// selection" otherwise.
					if ( f.AllowMultipleSelection )
					{
						snapshot.filterRangeText = NativeEMLocalizeUtil.Localize( EMLocalizationKeys.All );
					}
					else
					{
						snapshot.filterRangeText = NativeEMLocalizeUtil.Localize( EMLocalizationKeys.NoSelection );
					}
				}
				else if ( numOfSelectedItems == 1 )
				{
					String selectedFieldName = FiltersUtility.Utility( ContextId ).GetDisplayFieldName( f );
					Object val = f.SelectedItems[0].FieldValues.GetObjectValue( selectedFieldName );
					snapshot.filterRangeText = FiltersUtility.Utility( ContextId ).GetFilterValueText( f, selectedFieldName, val );
				}
				else
				{
					// More than one item shows a count. For example, 3 items give "3 " followed by
					// the localized word for "selected".
					snapshot.filterRangeText = numOfSelectedItems + " " + NativeEMLocalizeUtil.Localize( EMLocalizationKeys.LowerSelected );
				}
			}
		}

		#region Provider callbacks
		override protected void FilterDataReady(BaseDataResult resultBase, FilterInfoSnapshot snapshot)
		{
			--FilterDataRequestCounter;

			snapshot.isLoaded = true;

			if ( resultBase != null )
			{
				snapshot.isTruncated = resultBase.IsDataTruncated;
			}

			Object filter = snapshot.GetFilter();
			if ( filter != null )
			{
				if ( filter is DateGlobalFilter )
				{
					DateGlobalFilter dateFilter = (DateGlobalFilter)filter;

					String ruleText = FiltersUtility.Utility( ContextId ).ConvertDateRuleTypeToString( dateFilter.RuleType );

					// A date filter's only selected value is its rule text. Any earlier selection
					// is cleared first.
					snapshot.selectedFilterValues.Clear();

					// add the rule type as the only selected value.
					snapshot.selectedFilterValues.Add( ruleText );
					snapshot.dateRange = dateFilter.CustomDateRange;
				}
				else if ( filter is DataSourceBasedGlobalFilter )
				{
					DataSourceBasedGlobalFilter dsFilter = (DataSourceBasedGlobalFilter)filter;
					GlobalFilterValuesResult result = (GlobalFilterValuesResult)resultBase;

					snapshot.values.Clear();

					if ( snapshot.hasHierarchy )
					{
						// special treatment for hierarchical global filters
						GlobalHierarchicalFilterSnapshot hierarchicalSnapshot = (GlobalHierarchicalFilterSnapshot)snapshot;

						GlobalFilterHierarchyDataModel root = new GlobalFilterHierarchyDataModel( null, null );
						root.isLastHierarchyLevel = result.IsHierarchyLastLevel;
						hierarchicalSnapshot.values.Add( root );
						hierarchicalSnapshot.hierarchyNode = root;

						CPList selectedRootItems = new CPList();
						// build list with root selected items
						for ( int i = 0; i < dsFilter.SelectedItems.Count; ++i )
						{
							selectedRootItems.Add( dsFilter.SelectedItems[i] );
						}

						// determine if all selected
						Int32 selectedCount = 0;
						for ( int i = 0; i < result.Values.Count; ++i )
						{
							if ( FiltersUtility.IsHierarchicalGlobalFilterValueSelected( dsFilter, result.Values[i], selectedRootItems ) )
								selectedCount++;
						}

						// All items count as selected when every returned root value is selected.
						// An empty result (0 == 0) also counts as all selected.
						hierarchicalSnapshot.allItemsSelected = result.Values.Count == selectedCount;

						// create root items
						for ( int i = 0; i < result.Values.Count; ++i )
						{
							GlobalFilterHierarchyDataModel next = new GlobalFilterHierarchyDataModel( (HierarchicalGlobalFilterValue)result.Values[i], root );
							root.children.Add( next );
						}

						root.isLoaded = true;
					}
					else
					{
						int selectedCount = dsFilter.SelectedItems.Count;
						// Selected items are checked against the returned values only when the
						// data is not truncated. A truncated result could lack a selected value
						// that still exists.
						if ( selectedCount > 0 && !snapshot.isTruncated )
						{

							String displayFieldName = FiltersUtility.Utility( ContextId ).GetDisplayFieldName( dsFilter );

							// The loop runs backwards so that RemoveAt does not shift items that
							// have not been visited yet. Selected items missing from the result
							// are dropped, and found ones are replaced with the result's item.
							for ( int i = selectedCount - 1; i >= 0; i-- )
							{
								Object value = dsFilter.SelectedItems[i];
								GlobalFilterSelectedItem itemResult = FiltersUtility.Utility( ContextId ).GetSelectedItemFromFilterResults( dsFilter, value, result );

								if ( itemResult != null )
								{
									dsFilter.SelectedItems[i] = itemResult;
								}
								else
								{
									dsFilter.SelectedItems.RemoveAt( i );
								}
							}

							selectedCount = dsFilter.SelectedItems.Count;
						}

						// special treatment when no selection. Data source not required
						// for now
						if ( selectedCount == 0 )
						{
							// With no selection, and an empty selection not allowed, the first
							// returned value is selected. If no values came back, the selection
							// stays empty.
							if ( !dsFilter.AllowEmptySelection )
							{
								if ( result.Values.Count > 0 )
								{
									GlobalFilterSelectedItem item = new GlobalFilterSelectedItem();
									item.FieldValues = result.Values[0].Values;
									dsFilter.SelectedItems.Add( item );
									// set this to false because all selected only valid if allowMultipleDataSources is true.
									snapshot.allItemsSelected = false;
								}
							}
							else
							{
								// BUG 165953 set all items only if supports multiple selection - empty means all.
								snapshot.allItemsSelected = snapshot.allowMultipleSelection;
							}
						}
						else
						{
							snapshot.allItemsSelected = false;
						}

						for ( int i = 0; i < result.Values.Count; ++i )
						{
							snapshot.values.Add( result.Values[i] );
						}
					}
				}
			}
			if ( FilterDataRequestCounter == 0 )
				AllFiltersReady();
		}

		override protected void FilterDataError( Object error )
		{
			--FilterDataRequestCounter;

			if ( FilterDataRequestCounter == 0 )
				AllFiltersReady();
		}

		override protected void FilterSelectedPathsReady( Object result, FilterInfoSnapshot snapshotBase )
		{
			--FilterDataRequestCounter;

			snapshotBase.selectedFilterValues = new CPList();

			GlobalFilterValuesResult values = (GlobalFilterValuesResult)result;
			for ( int i = 0; i < values.Values.Count; ++i )
			{
				HierarchicalGlobalFilterValue value = (HierarchicalGlobalFilterValue)values.Values[i];
				snapshotBase.selectedFilterValues.Add( value );
			}

			if ( FilterDataRequestCounter == 0 )
				AllFiltersReady();
		}

		override protected void FilterSelectedPathsError( Object error )
		{
			--FilterDataRequestCounter;

			if ( FilterDataRequestCounter == 0 )
				AllFiltersReady();
		}
		#endregion

		/// <summary>
		/// Sets the click action for the <see cref="FiltersGridCell"/>.
		/// When user clicks the <see cref="FiltersGridCell"/> the corresponding filter editor is shown.
		/// </summary>
		/// <param name="snapshot">Snapshot corresponding to the <see cref="FiltersGridCell"/>.</param>
		/// <param name="cell">Cell that needs to execute the click action.</param>
		override public void SetCellClickAction(FilterInfoSnapshot snapshot, FiltersGridCell cell)
		{
			// edit global filter (date, tabular)
			RVOnboardingUtility.Utility( ContextId ).TurnOffBubble( RVOnboardingBubbleType.DashboardFilter );
			GlobalFilter filter = null;
			// In edit mode the snapshot's own filter object is edited. Outside edit mode the
			// dashboard's filter at originalIndex is edited.
			if ( IsInEditMode )
			{
				filter = (GlobalFilter)snapshot.GetFilter();
			}
			else
			{
				filter = (GlobalFilter)Dashboard.GlobalFilters[snapshot.originalIndex];
			}

			snapshot.isInEditMode = IsInEditMode;
			// The hierarchy check comes before the data-source check, so a hierarchical filter
			// opens the hierarchy editor, not the list editor.
			if ( filter is DateGlobalFilter )
			{
				// show date filter editor here
				ShowDateFilterEditor( snapshot, cell );
			}
			else if ( snapshot.hasHierarchy )
			{
				ShowHierarchicalFilterEditor( snapshot, cell );
			}
			else if ( filter is DataSourceBasedGlobalFilter )
			{
				// show tabular filter editors here
				ShowGlobalFilterEditor( snapshot, cell );
			}
		}

		/// <summary>
		/// Shows filter editor for the <see cref="DateGlobalFilter"/>.
		/// </summary>
		/// <param name="snapshot">Snapshot corresponding to the date filter.</param>
		/// <param name="cell"><see cref="FiltersGridCell"/> that is clicked</param>
		private void ShowDateFilterEditor( FilterInfoSnapshot snapshot, FiltersGridCell cell )
		{
			DateFilterEditorView editorView = new DateFilterEditorView( ContextId, snapshot, null, new DoubleObjectBlock( delegate( Object oldSnapshot, Object newSnapshot )
				{
					// update date range text
					UpdateFiltersRangeText( (FilterInfoSnapshot)newSnapshot );

					// apply and update widgets from the project
					ApplyFilters( (FilterInfoSnapshot)oldSnapshot, (FilterInfoSnapshot)newSnapshot );

					// The popup closes only after the filter has been applied.
					CPPopupManager.Manager( ContextId ).ClosePopup( _popupId, false );
				}),
				null
			);

			_popupId = CPPopupManager.ShowContentPopup( cell, null, editorView, -1, -1, CPPopupPosition.Bottom );
		}

		/// <summary>
		/// Shows filter editor for data-source based global filter.
		/// </summary>
		/// <param name="snapshot"><see cref="FilterInfoSnapshot"/> corresponding to the data-source based global filter</param>
		/// <param name="cell"><see cref="FiltersGridCell"/> that is clicked.</param>
		private void ShowGlobalFilterEditor( FilterInfoSnapshot snapshot, FiltersGridCell cell )
		{
			GlobalFilterEditorViewController viewController = new GlobalFilterEditorViewController( ContextId, snapshot, DashboardDelegate, new DoubleObjectBlock( delegate(Object gvc, Object snp) 
			{
				FilterInfoSnapshot loadedSnapshot = (FilterInfoSnapshot) snp;
				GetFilterDataAsync(loadedSnapshot, false, new ObjectBlock(
					delegate(Object e) 
					{
						if (e == null)
						{
							// On success, the loaded values are copied onto the snapshot the grid
							// holds. The editor may have loaded data into a different snapshot
							// instance.
							snapshot.values = ArrayUtility.CopyCPList( loadedSnapshot.values );
							snapshot.isLoaded = true;
							snapshot.allItemsSelected = loadedSnapshot.allItemsSelected;
							snapshot.isTruncated = loadedSnapshot.isTruncated;
							((GlobalFilterEditorViewController) gvc).DataReady();
						}
						else
						{
							((GlobalFilterEditorViewController) gvc).DataLoadingFailed((ReportPlusError) e);
						}
					})
				);
			}),
			new DoubleObjectBlock( delegate(Object oldSnapshot, Object newSnapshot) 
			{
				ApplyFilters((FilterInfoSnapshot) oldSnapshot, (FilterInfoSnapshot) newSnapshot );
			}	 
			) );

			viewController.addAccountBlock = new DoubleObjectBlock(
				delegate( Object ds, Object e )
				{
					AddAccount( (BaseDataSource) ds, (ReportPlusError) e );
				}
				);

			CPPopupManager.ShowNavigationControllerPopup( cell, null, new CPNavigationViewController( ContextId, viewController ), FilterEditorViewControllerBase.POPUP_WIDTH, FilterEditorViewControllerBase.POPUP_HEIGHT, CPPopupPosition.AutomaticSelection );
		}

		private void AddAccount( BaseDataSource ds, ReportPlusError error )
		{
			// A cloud error about missing scopes starts re-authorization for those scopes. The
			// other credential flow is not reached in that case.
			if ( RPUIUtility.ShouldShowIncrementScopes( error, ContextId ) )
			{
				// cloud, need to autorize again to add new scopes
				String providerId = error.GetAdditionalInfo( ReportPlusError.ADDITIONAL_INFO_CLOUD_PROVIDER_ID );
				String missingScopesStr = error.GetAdditionalInfo( ReportPlusError.ADDITIONAL_INFO_CLOUD_PROVIDER_MISSING_SCOPES );
				// Missing scopes arrive as one space-separated string. For example, "read write"
				// becomes ["read", "write"].
				CPReadOnlyList missingScopes = missingScopesStr != null ? ArrayUtility.ToList( NativeStringUtility.Split( missingScopesStr, " " ) ) : null;
				_oauthorizeHelper = RVUtility.Utility( ContextId ).CreateOAuthorizeHelper( this, providerId, missingScopes, null,
					new ExecutionBlock( delegate ()
					{
						NotifyDashboardOfNewProvider();

						// The helper reference is cleared on both success and failure, so only one
						// authorization is held at a time.
						_oauthorizeHelper = null;
					} ),
					new ExecutionBlock( delegate ()
					{
						_oauthorizeHelper = null;
					} ),
					// relogin -> show dialog without os browser
					false
				);
				return;
			}

			IAccountManager manager = ServiceProvider.AccountManager(ContextId, ds);
			SelectCredentialsFactory factory = new SelectCredentialsFactory(ContextId, manager);

			SelectCredentialsForDatasource model = factory.CreateModel(ds);

			// No need to bind because the selected account will be bound on save from the popup.
			model.DashboardId = Dashboard.Identifier;

			ViewControllerBase viewController = RPDatasourceHelper.CreateSelectCredentialsViewController(ContextId, Dashboard, model, false, new ExecutionBlock( delegate()
			{
				// Widgets are refreshed here for models that are not OAuth, and also for the
				// Marketo provider.
				if ( !( model is SelectOAuthCredentials ) || ds.Provider == ProviderKeys.MarketoProviderKey )
					NotifyDashboardOfNewProvider();
		
				CPPopupManager.Manager( ContextId ).ClosePopup( _addAccountPopupId, false );
			} ) );

			if ( viewController != null )
			{
				_addAccountPopupId = RVUtility.Utility( ContextId ).ShowCredentialsViewController( this, viewController );
			}
		}

		private void NotifyDashboardOfNewProvider()
		{
			if ( DashboardDelegate != null )
			{
				DashboardDelegate.RefreshWidgets();
			}
		}

		private void ShowHierarchicalFilterEditor( FilterInfoSnapshot snapshot, FiltersGridCell cell )
		{
			HierarchicalGlobalFilterEditorViewController viewController = new HierarchicalGlobalFilterEditorViewController( ContextId, (HierarchicalFilterSnapshot)snapshot, DashboardDelegate, new DoubleObjectBlock( delegate(Object gvc, Object snp) 
				{
					GetFilterDataAsync((FilterInfoSnapshot) snp, false, new ObjectBlock(
						delegate(Object e) 
						{
							if (e == null)
							{
								((HierarchicalGlobalFilterEditorViewController) gvc).DataReady();
							}
							else
							{
								((HierarchicalGlobalFilterEditorViewController) gvc).DataLoadingFailed((ReportPlusError) e);
							}
						})
					);
				}),
				new DoubleObjectBlock( delegate(Object oldSnapshot, Object newSnapshot) 
				{
					ApplyFilters( (FilterInfoSnapshot) oldSnapshot, (FilterInfoSnapshot) newSnapshot );
				}	 
			) );

			viewController.addAccountBlock = new DoubleObjectBlock(
				delegate( Object ds, Object e )
				{
					AddAccount( (BaseDataSource) ds, (ReportPlusError) e );
				}
				);

			CPPopupManager.ShowNavigationControllerPopup( cell, null, new CPNavigationViewController( ContextId, viewController ), FilterEditorViewControllerBase.POPUP_WIDTH, FilterEditorViewControllerBase.POPUP_HEIGHT, CPPopupPosition.AutomaticSelection );
		}

		/// <summary>
		/// Gets the <see cref="CPView"/> that should serve as a relative view when displaying
		/// the bubble tooltip.
		/// </summary>
		/// <returns></returns>
		public CPViewBase GetCellForHintBubble()
		{
			return _firstCell;
		}

		/// <summary>
		/// Updates the snapshot and reflects the changes in the dashboard.
		/// </summary>
		/// <param name="snapshot">Snapshot representing the filter that needs to be updated.</param>
		/// <returns>CPList - Widgets to be updated</returns>
		override public CPList OnApplyFilter( FilterInfoSnapshot snapshot )
		{
			Object filter = snapshot.GetFilter();

			CPList modifiedWidgets = new CPList();
			if ( snapshot.hasHierarchy )
			{
				// verify that it is not processing an upstream change ( or widgets were already updated ). Widgets are updated when
				// node is expanded. Only root filter object is here.
				if ( !snapshot.isProcessingCascade )
				{
					// transform back the tree selection into selection items
					GlobalHierarchicalFilterSnapshot gSnapshot = (GlobalHierarchicalFilterSnapshot)snapshot;
					DataSourceBasedGlobalFilter gFilter = (DataSourceBasedGlobalFilter)gSnapshot.filter;
					CPList selectedRootItems = FiltersUtility.Utility( ContextId ).GetSelectedItemsInHierarchy( gSnapshot.GetRootNode() );

					// Removing at index 0 count times clears SelectedItems in place, and keeps the
					// same list instance on the filter.
					int count = gFilter.SelectedItems.Count;
					for ( int i = 0; i < count; ++i )
					{
						gFilter.SelectedItems.RemoveAt( 0 );
					}

					// When all items are selected, SelectedItems is left empty.
					if ( !snapshot.allItemsSelected )
					{
						for ( int i = 0; i < selectedRootItems.Count; ++i )
						{
							GlobalFilterSelectedItem item = FiltersUtility.CreateGlobalFilterSelectedItem( ( (GlobalFilterHierarchyDataModel)selectedRootItems[i] ).filterValue );
							gFilter.SelectedItems.Add( item );
						}
					}
				}
			}
			else
			{
				if ( filter is DateGlobalFilter )
				{
					DateGlobalFilter dateFilter = (DateGlobalFilter)filter;
					GlobalFilterSnapshot dateFilterSnapshot = (GlobalFilterSnapshot)snapshot;

					if ( dateFilter.RuleType == DashboardDateRuleType.Custom )
					{
						//update the date range range if needed
						if ( dateFilterSnapshot.dateRange != null )
						{
							FiltersUtility.Utility( ContextId ).SetDateRangeToFilter(
								dateFilter, dateFilterSnapshot.dateRange.From, dateFilterSnapshot.dateRange.To );
						}
						else
						{
							// Here dateRange is null, so the custom range on the filter is
							// cleared.
							dateFilter.CustomDateRange = dateFilterSnapshot.dateRange;
						}
					}
				}

				// update widgets that use this global filter
				if ( filter is DataSourceBasedGlobalFilter )
				{
					DataSourceBasedGlobalFilter dsFilter = (DataSourceBasedGlobalFilter)filter;
					dsFilter.AllowEmptySelection = snapshot.allowEmptySelection;
					dsFilter.AllowMultipleSelection = snapshot.allowMultipleSelection;

					int count = dsFilter.SelectedItems.Count;
					for ( int i = 0; i < count; ++i )
					{
						dsFilter.SelectedItems.RemoveAt( 0 );
					}

					if ( !snapshot.allItemsSelected )
					{
						CPList values = snapshot.selectedFilterValues;

						// if there is nothing selected .. it's an error
						count = values.Count;
						// A snapshot with no selection that does not allow an empty selection gets
						// the first loaded value. If no values are loaded, the selection stays
						// empty.
						if ( count == 0 && !snapshot.allowEmptySelection
							&& snapshot.values != null && snapshot.values.Count > 0 )
						{
							// select first one automatically
							values = new CPList();
							values.Add( snapshot.values[0] );
							count = 1;
						}

						// adapt selection for dimension
						for ( int i = 0; i < count; ++i )
						{
							GlobalFilterSelectedItem item = new GlobalFilterSelectedItem();
							GlobalFilterValue value = (GlobalFilterValue)values[i];
							// Each selected value is copied field by field into a new selected
							// item, so the filter does not share the snapshot's dictionary.
							IList<String> keys = value.Values.GetAllKeys();
							for ( int j = 0; j < keys.Count; ++j )
							{
								String key = keys[j];
								item.FieldValues.SetObjectValue( key, value.Values.GetObjectValue( key ) );
							}
							dsFilter.SelectedItems.Add( item );
						}
					}
				}
			}

			// find all widgets/data raw datasources that use this global filter
			int widgetSize = Dashboard.Widgets.Count;
			for ( int i = 0; i < widgetSize; ++i )
			{
				Widget widget = (Widget)Dashboard.Widgets[i];
				if ( DashboardModelUtils.IsWidgetBoundToGlobalFilter( widget, (GlobalFilter)filter ) )
				{
					// A widget is added only once, even if it is matched more than once.
					if ( !modifiedWidgets.Contains( widget ) )
						modifiedWidgets.Add( widget );
				}
			}

			// The grid is refreshed on every apply, including each step of a cascade.
			UpdateGrid();
			return modifiedWidgets;
		}

		override public Boolean IsDisplayingBoundOnlyGlobalFilters()
		{
			return DisplayWidgetBoundFiltersOnly;
		}
	}
}
