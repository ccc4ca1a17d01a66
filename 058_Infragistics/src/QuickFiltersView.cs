/*
 * Shows a widget's quick filters as a horizontal strip of grid cells, one per filter, and opens
 * the matching editor popup when a cell is clicked. CreateFilterSnapshotList collects the raw
 * filters from either a tabular or an XMLA data spec, and CreateSnapshot and SetupSnapshot turn
 * each one into a flat or hierarchical snapshot. GetFilterDataAsync loads each snapshot's values,
 * and the callbacks count outstanding requests down through FilterDataRequestCounter until
 * AllFiltersReady fires. When the user applies a selection, OnApplyFilter writes it back into the
 * spec's field or XMLA dimension and notifies the dashboard delegate. _tempFilter carries a
 * filter-type change from one editor popup to the next.
 */
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Filters;
using System;
using System.Collections.Generic;
using System.Windows.Controls;
namespace Infragistics
{
	/// <summary>
	/// Provides the user interface for editing quick filters.
	/// </summary>
	public class QuickFiltersView : FiltersGridViewBase
	{
		#region Members
		/// <summary>
		/// Set when the widget's data spec is tabular; SetupSnapshot, GetFilterDataAsync and
		/// OnApplyFilter use its null state to pick the tabular code paths.
		/// </summary>
		Infragistics.ReportPlus.DashboardModel.TabularDataSpec _spec;
		/// <summary>
		/// Set when the data spec is XMLA; when non-null, non-hierarchical snapshots are treated as
		/// wrapping XmlaDimensionElement instances.
		/// </summary>
		Infragistics.ReportPlus.DashboardModel.XmlaDataSpec _xmlaSpec;
		
		/// <summary>
		/// Raw filter objects in grid order: QuickFilter entries for tabular specs, or
		/// XmlaDimensionElement entries for XMLA specs. Only CreateFilterSnapshotList creates it,
		/// so NumberOfItemsInGrid depends on that method having run first.
		/// </summary>
		CPList _filters;
		/// <summary>
		/// Id of the editor popup currently shown, so apply and filter-type-change handlers can
		/// close it.
		/// </summary>
		string _popupId;
		bool _dateFilterCalendarMode = false;
		/// <summary>
		/// Filter chosen in an editor when the user switches date filter type; it overrides the
		/// snapshot's own filter on the next cell click and is cleared whenever the popup is
		/// dismissed.
		/// </summary>
		Infragistics.ReportPlus.DashboardModel.Filter _tempFilter;
		#endregion //Members

		#region Constructor
		public QuickFiltersView(IDataClientFactory dataClientFactory, string contextId, IDashboardDocument dashboard, Infragistics.ReportPlus.DashboardModel.Widget widget, DatasourceUIMetadata uiMetadata, WidgetViewDelegate dbDelegate, WidgetEditorDelegate editorDelegate, WidgetViewFeaturesDelegate ftDelegate, ApplyFiltersBlock filterAppliedBlock, bool inEditMode)
			: base(dataClientFactory, contextId, dashboard, widget, uiMetadata, editorDelegate, dbDelegate, ftDelegate, filterAppliedBlock, inEditMode, inEditMode, false, false, false) { }
		#endregion //Constructor
		
		#region Overrides

		/// <summary>
		/// Only date filters fetch their data as soon as their snapshot is created; other filters
		/// wait until they are needed.
		/// </summary>
		protected override bool LoadsDataOnCreation(FilterInfoSnapshot snapshot)
		{
			return snapshot.isDateFilter;
		}
		
		#region View

		/// <summary>
		/// The grid has no header, separators or row spacing and scrolls only horizontally, so the
		/// filters sit in one row that bounces sideways. The background colour comes from the
		/// dashboard's theme, while the column spacing comes from CurrentTheme.
		/// </summary>
		protected override void SetupGridAppearance()
		{
            DashboardTheme theme = DashboardThemeManager.Manager(ContextId).GetTheme(Dashboard.ThemeId);

            Grid.HeaderHeight = 0;
            Grid.RowSeparatorHeight = 0;
            Grid.RowSpacing = 0;
            Grid.ColumnSpacing = CurrentTheme.Padding3;

            ((CPScrollViewBase)Grid).SetScrollBarVisiblitity(true, false);
            ((CPScrollViewBase)Grid).AlwaysBounceVertical = false;
            ((CPScrollViewBase)Grid).AlwaysBounceHorizontal = true;

            Grid.SetBackgroundColor((theme.ResolveNativeColor(theme.WidgetBackgroundColor)));
        }
		#endregion

		#region Filter
		/// <summary>
		/// Rebuilds _filters from scratch on every call, and does so before calling the base. A
		/// spec that is neither tabular nor XMLA leaves the list empty, which gives a grid of zero
		/// items.
		/// </summary>
		public override void CreateFilterSnapshotList(bool refresh)
		{
			_filters = new CPList();
			
			// _spec and _xmlaSpec are only assigned, never reset here, so the spec type that
			// matches is the one that gets set.
			if(Widget.DataSpec is Infragistics.ReportPlus.DashboardModel.TabularDataSpec)
			{
				var tabularDataSpec = ((Infragistics.ReportPlus.DashboardModel.TabularDataSpec)Widget.DataSpec);
				_spec = tabularDataSpec;

				if(tabularDataSpec != null)
				{
					var qlength = tabularDataSpec.QuickFilters.Count;
					for (int i = 0; i < qlength; i++)
					{
						_filters.Add(tabularDataSpec.QuickFilters[i]);
					}
				}
			}
			if(Widget.DataSpec is Infragistics.ReportPlus.DashboardModel.XmlaDataSpec)
			{
				var dataSpec = ((Infragistics.ReportPlus.DashboardModel.XmlaDataSpec)Widget.DataSpec);
				_xmlaSpec = dataSpec;

				if(dataSpec != null)
				{
					var qlength = dataSpec.Filters.Count;
					for (int i = 0; i < qlength; i++)
					{
						_filters.Add(dataSpec.Filters[i]);
					}
				}
			}
			
			base.CreateFilterSnapshotList(refresh);
		}

		public override int NumberOfItemsInGrid
		{
			get{ return _filters.Count; }
		}

		/// <summary>
		/// An XMLA element becomes a hierarchical snapshot starting at level 0 only when four
		/// checks all hold: the element is hierarchical, it is not a segment field, and the
		/// provider is not an XMLA pretender. Every other element, and any tabular QuickFilter,
		/// becomes a flat QuickFilterSnapshot. A flat XMLA element still allows multiple selection.
		/// </summary>
		protected override FilterInfoSnapshot CreateSnapshot(int index)
		{
				var filter = _filters[index];

				if (filter is XmlaDimensionElement && 
					DashboardModelUtils.IsHierarchicalXmlaElement((XmlaDimensionElement)filter) &&
                    !GoogleAdsProviderModel.IsSegmentFieldName(((XmlaDimensionElement)filter).UniqueName) &&
                    !GetIsXmlaPretenderProvider()
                    )
				{
					var snapshot = new QuickHierarchicalFilterSnapshot();
					snapshot.hasHierarchy = true;
					snapshot.hierarchyLevel = 0;
					snapshot.filterRef = (XmlaDimensionElement)filter;

					return snapshot;
				}
				else
				{
					var snapshot = new QuickFilterSnapshot();
					snapshot.hasHierarchy = false;
					snapshot.filterRef = filter;
					if(filter is XmlaDimensionElement)
					{
						snapshot.allowMultipleSelection = true;
					}

					return snapshot;
				}
		}

        /// <summary>
        /// Prefers the view's own UI metadata. Without it, the value is read through the editor
        /// delegate's widget proxy, and the result is false when neither source is available.
        /// </summary>
        private bool GetIsXmlaPretenderProvider()
        {
            if (this._uiMetadata != null)
				return _uiMetadata.IsXmlaPretenderProvider;

			return this.WidgetEditorDelegate != null && this.WidgetEditorDelegate.GetWidgetProxy() != null && this.WidgetEditorDelegate.GetWidgetProxy().WidgetDatasourceUIMetadata.IsXmlaPretenderProvider;
		}

		/// <summary>
		/// Lists the active fields of a tabular spec that do not yet have a quick filter, sorted
		/// alphabetically by TableAlias. Each field is wrapped with a snapshot that is ready to
		/// use: all items selected, range text "All", dynamic, and in edit mode. An XMLA-only
		/// widget gets an empty list because _spec is null.
		/// </summary>
		public override CPList GetFilterFields(ObjectBlock fieldSelectedAction)
		{
			CPList qkList = new CPList();
			CPList quickFilterNameList = new CPList();
			
			// Names of filters already in the grid; a field whose FieldName matches one of them
			// exactly is skipped below.
			for (int t = 0; t < FilterSnapshotList.Count; t++)
			{
				var qfs = (QuickFilterSnapshot)FilterSnapshotList[t];
				quickFilterNameList.Add(qfs.filterName);
			}
			
			if(_spec != null)
			{
				List<Infragistics.ReportPlus.DashboardModel.Field> fields = DashboardModelUtils.GetActiveFields(_spec);
				
				var activeFields = new CPList();
				var len = fields.Count;
				for (int i = 0; i < len; i++)
				{
					activeFields.Add(fields[i]);
				}

				activeFields = (CPList)NativeSortUtility.SortListAlpha(new CPPropertySortConverter("TableAlias"), activeFields, true);

				for (int i = 0; i < activeFields.Count; i++)
				{
					var tempField = (Infragistics.ReportPlus.DashboardModel.Field)activeFields[i];

					bool exists = false;
                    for (int t = 0; t < quickFilterNameList.Count; t++)
					{
						if(tempField.FieldName.Equals(quickFilterNameList[t]))
						{
							exists = true;
							break;
						}
					}

					if(exists) continue;

					// Uses the field's own filter when it has one, otherwise a default filter
					// built for that field.
					var filter = tempField.Filter ?? DashboardModelUtils.CreateDefaultFilter(tempField);

					var tempQuickFilter = new Infragistics.ReportPlus.DashboardModel.QuickFilter();
					tempQuickFilter.FieldName = tempField.FieldName;
					tempQuickFilter.IsDynamic = true;

					var snapshot = new QuickFilterSnapshot();
					snapshot.filterField = tempField;
					snapshot.filter = filter;
					snapshot.filterName = tempField.FieldName;
					snapshot.filterRef = tempQuickFilter;
					snapshot.widget = this.Widget;
					snapshot.dashboard = this.Dashboard;
					snapshot.allItemsSelected = true;
					snapshot.allowEmptySelection = true;
					snapshot.allowMultipleSelection = true;
					snapshot.filterRangeText = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.All);
					snapshot.isDynamic = true;
					snapshot.isGlobalFilter = false;
					snapshot.isInEditMode = true;
					snapshot.themeId = this.Dashboard.ThemeId;
					snapshot.showSelectedItemsOnly = false;
                    // Date, DateTime and Time fields all count as date filters; only Time also
                    // sets isTimeFilter, which later routes the cell to the time editor instead of
                    // the date editor.
                    snapshot.isDateFilter = tempField.FieldType == DashboardDataType.Date || tempField.FieldType == DashboardDataType.DateTime || tempField.FieldType == DashboardDataType.Time;
                    snapshot.isTimeFilter = tempField.FieldType == DashboardDataType.Time;

					var wrapper = new RPEditorTabularFieldWrapper(tempField);
					wrapper.AdditionalInfo = snapshot;
					
					qkList.Add(wrapper);
				}
			}
			return qkList;
		}

		/// <summary>
		/// Fills a snapshot's filter, name and selection state from the model, with three cases: a
		/// hierarchical XMLA element, a flat XMLA element, or a tabular quick filter looked up by
		/// filterIndex. isLoaded is reset so the values are fetched again.
		/// </summary>
		protected override void SetupSnapshot(FilterInfoSnapshot snapshot)
		{
			snapshot.isGlobalFilter = false;
			snapshot.isLoaded = false;

			if(snapshot.hasHierarchy)
			{
				XmlaDimensionElement hierarchy = ((QuickHierarchicalFilterSnapshot)snapshot).filterRef;

				snapshot.SetFilter(hierarchy.XmlaFilter.Filter);
				snapshot.filterName = hierarchy.DisplayCaption;

                // A date dimension shows a date range derived from its current filter.
                if (hierarchy.DimensionType == DashboardXmlaDimensionEnumType.Date)
                {
                    snapshot.isDateFilter = true;
                    snapshot.isTimeFilter = false;
                    snapshot.dateRange = FiltersUtility.GetDateRangeFromFilter((Filter)snapshot.GetFilter());
                }

				// A missing filter or NoFilter means every member is selected; this returns early,
				// after the date handling has already run.
				if(hierarchy.XmlaFilter.Filter == null || hierarchy.XmlaFilter.Filter.FilterType == DashboardFilterEnumType.NoFilter)
				{
					snapshot.allItemsSelected = true;
					return;
				}
			}
			else if(_xmlaSpec != null)
			{
				XmlaDimensionElement hierarchy = (XmlaDimensionElement)((QuickFilterSnapshot)snapshot).filterRef;
					
				snapshot.SetFilter(hierarchy.XmlaFilter.Filter);
				snapshot.filterName = hierarchy.Caption;

				// A flat XMLA element counts only a null filter as "all selected", unlike the
				// hierarchical case, which also treats NoFilter that way.
				if(hierarchy.XmlaFilter.Filter == null)
				{
					snapshot.allItemsSelected = true;
				}

                if (hierarchy.DimensionType == DashboardXmlaDimensionEnumType.Date)
                {
                    snapshot.isDateFilter = true;
                    snapshot.isTimeFilter = false;
                    snapshot.dateRange = FiltersUtility.GetDateRangeFromFilter((Filter)snapshot.GetFilter());
                }
			}
			else
			{
				// filterIndex must be a valid position in _spec.QuickFilters for this tabular
				// case.
				var quickFilter = _spec.QuickFilters[snapshot.filterIndex];
				var qs = (QuickFilterSnapshot)snapshot;
				snapshot.filterName = quickFilter.FieldName;

				Infragistics.ReportPlus.DashboardModel.Field field = null;
				Infragistics.ReportPlus.DashboardModel.Filter filter = null;

				
				// Finds the active field whose name equals the quick filter's FieldName. If no
				// field matches, both field and filter stay null and the snapshot gets a null
				// filter and a null filterField.
				List<Infragistics.ReportPlus.DashboardModel.Field> activeFields = DashboardModelUtils.GetActiveFields(_spec);
				for (int i = 0; i < activeFields.Count; i++)
				{
					var tempField = activeFields[i];
					if(tempField.FieldName == quickFilter.FieldName)
					{
						field = tempField;
						filter = field.Filter;
						break;
					}
				}

				if(field != null)
				{
					if(filter == null || filter.FilterType == DashboardFilterEnumType.NoFilter)
					{
						snapshot.allItemsSelected = true;
						snapshot.filterRangeText = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.All);
					}
				}
				
				if(field != null)
				{
					if(field.FieldType == DashboardDataType.Date || field.FieldType == DashboardDataType.DateTime || field.FieldType == DashboardDataType.Time)
					{
						snapshot.isDateFilter = true;
						snapshot.isTimeFilter = (field.FieldType == DashboardDataType.Time);

						// A date field with no filter gets a default one, so the date editor
						// always has a filter to work with.
						if(filter == null)
						{
							filter = DashboardModelUtils.CreateDefaultFilter(field);
						}
					}
				}
				
				qs.filterField = field;
				snapshot.SetFilter(filter);
			}
		}
		
		/// <summary>
		/// Fetches the values for one snapshot and reports back through continuation: null on
		/// success, the error object on failure. The editors use this to show data or a failure.
		/// For example, with two filters loading, the counter goes to 2. If one is hierarchical,
		/// its success adds 1 (making 3) for the selected-paths request, FilterDataReady and
		/// FilterSelectedPathsReady each subtract 1, and the other filter's result brings the count
		/// to 0, which triggers AllFiltersReady.
		/// </summary>
		protected override void GetFilterDataAsync(FilterInfoSnapshot snapshot, bool refresh, ObjectBlock continuation)
		{
			object qFilter = null;

			if(snapshot.hasHierarchy)
			{
				qFilter = ((QuickHierarchicalFilterSnapshot)snapshot).filterRef;
			}
			else if(_xmlaSpec != null)
			{
				qFilter = (XmlaDimensionElement)((QuickFilterSnapshot)snapshot).filterRef;
			}
			else
			{
				var quickFilter = _spec.QuickFilters[snapshot.filterIndex];
				var qsnap = ((QuickFilterSnapshot)snapshot);
				qFilter = quickFilter;
			}

			// Counts this data request; FilterDataReady or FilterDataError subtracts it again.
			FilterDataRequestCounter++;
			ObjectBlock onSuccess = (result) =>
			{
				if(snapshot.hasHierarchy)
				{
					var qhSnapshot = (QuickHierarchicalFilterSnapshot)snapshot;
					var hierarchy = qhSnapshot.filterRef;
					
					FilterDataRequestCounter++;
					// Hierarchical filters also need the currently selected paths, so the data
					// result is held until the paths arrive, and then both are applied in that
					// order.
					FiltersUtility.Utility(ContextId).GetQuickFilterSelectedPaths(Dashboard, Widget, hierarchy, null, (selectedResult) =>
					{
						FilterDataReady((BaseDataResult)result, snapshot);
						this.FilterSelectedPathsReady(selectedResult, snapshot);
						
						if(continuation != null) continuation(null);
					}, (error) =>
					{
						// On a selected-paths error FilterDataReady is never called for this
						// result, so the data count is removed here along with the selected-paths count.
						FilterDataRequestCounter--;
						this.FilterSelectedPathsError(error);
						
						if(continuation != null) continuation(null);
					});
				}
				else
				{
					FilterDataReady((BaseDataResult)result, snapshot);
					if(continuation != null) continuation(null);	
				}
			};
			
			DataLayerErrorBlock onError = (error) =>
			{
				FilterDataError(error);
				
				if(continuation != null) continuation(error);
			};

			// A refresh passes the current time to the data call; otherwise no date is sent.
			DateTime? refreshDate = refresh ? new Nullable<DateTime>(DateTime.Now) : null;
			
			// XMLA and hierarchical filters go through GetQuickFilterData using the filter object
			// itself. Tabular filters ask for the distinct values of the snapshot's field by name,
			// so that snapshot must have a filterField.
			if(snapshot.hasHierarchy || snapshot.GetFilter() is XmlaRegularFilter || snapshot.GetFilter() is XmlaDateFilter || qFilter is XmlaDimensionElement)	
			{
			    FiltersUtility.Utility(this.ContextId).GetQuickFilterData(this.Dashboard, this.Widget, qFilter, null, null, refreshDate, onSuccess, onError);
			}
			else
			{
				FiltersUtility.Utility(this.ContextId).GetFilterFieldValues(this.Widget, Dashboard, snapshot.GetFilterField().FieldName, true, onSuccess, onError);
			}
		}

		public override void UpdateFiltersRangeText(FilterInfoSnapshot snapshot)
		{
			FiltersUtility.Utility(this.ContextId).UpdateFilterRangeText(snapshot, _xmlaSpec);
		}

		#region Callbacks
		/// <summary>
		/// Replaces the snapshot's values with the result and marks it loaded. For a hierarchical
		/// snapshot, the values are built as children under a new root node, and allItemsSelected
		/// is true only when every returned value is selected. For example, with 5 values of which
		/// 3 match selectedFilterValues, the result is false; with a null filter, all 5 count as
		/// selected.
		/// </summary>
		protected override void FilterDataReady(BaseDataResult resultBase, FilterInfoSnapshot snapshot)
		{
			FilterDataRequestCounter--;
			
			ValuesResult result = (ValuesResult)resultBase;
			snapshot.values.Clear();
			snapshot.isLoaded = true;

			if(resultBase != null)
			{
				snapshot.isTruncated = resultBase.IsDataTruncated;
			}

			if(snapshot.hasHierarchy)
			{
				var hierarchicalSnapshot = (QuickHierarchicalFilterSnapshot)snapshot;
				
				var root = new QuickFilterHierarchyDataModel(null, null);
				root.isLastHierarchyLevel = resultBase.IsHierarchyLastLevel;

				snapshot.values.Add(root);
				hierarchicalSnapshot.hierarchyNode = root;
				
				int selected = 0;

				if(hierarchicalSnapshot.filter == null)
				{
					selected = result.Values.Count;
				}
				else
				{
					for (int i = 0; i < result.Values.Count; i++)
					{
						if(FiltersUtility.IsHierarchicalQuickFilterValueSelected((HierarchicalFilterValue)result.Values[i], snapshot.selectedFilterValues))
							selected++;
					}
				}
				snapshot.allItemsSelected = result.Values.Count == selected;

				for (int i = 0; i < result.Values.Count; i++)
				{
					var hd = new QuickFilterHierarchyDataModel((HierarchicalFilterValue)result.Values[i],root);
					root.children.Add(hd);
				}
				root.isLoaded = true;
			}
			else
			{
				for (int i = 0; i < result.Values.Count; i++)
				{
					var tempValue = result.Values[i];
					snapshot.values.Add(tempValue);
				}
			}

			// Only a Custom rule keeps a concrete date range; every other rule clears dateRange to
			// null.
			if(snapshot.isDateFilter)
			{
				var dateFilter = snapshot.GetFilter();

				if (dateFilter is DateTimeFilter)
				{
					var filter = (DateTimeFilter)snapshot.GetFilter();
					snapshot.dateRange = filter != null && filter.RuleType == DashboardDateRuleType.Custom ? filter.CustomDateRange : null;
				}
				else if(dateFilter is XmlaDateFilter)
				{
					var filter = (XmlaDateFilter)snapshot.GetFilter();
					snapshot.dateRange = filter != null && filter.RuleType == DashboardDateRuleType.Custom ? filter.CustomDateRange : null;
				}
			}

			// Only the request that brings the shared counter to zero triggers AllFiltersReady.
			if(FilterDataRequestCounter == 0)
			{
				AllFiltersReady();
			}
		}

		/// <summary>
		/// Errors decrement the counter just like successes, so a failed filter does not keep the
		/// grid waiting forever.
		/// </summary>
		protected override void FilterDataError(object error)
		{
			this.FilterDataRequestCounter--;
			
			if(this.FilterDataRequestCounter == 0)
			{
				AllFiltersReady();
			}
		}

		/// <summary>
		/// Replaces the snapshot's selected values with the hierarchical paths returned for it.
		/// </summary>
		protected override void FilterSelectedPathsReady(object result, FilterInfoSnapshot snapshotBase)
		{
			FilterDataRequestCounter--;
			
			var snapshot = snapshotBase;
			snapshot.selectedFilterValues = new CPList();

			var valuesResult = (ValuesResult)result;
			int count = valuesResult.Values.Count;
			for (int i = 0; i < count; i++)
			{
				var hValue = (HierarchicalFilterValue)valuesResult.Values[i];
				
				snapshot.selectedFilterValues.Add(hValue);
			}
			
			if(FilterDataRequestCounter == 0)
			{
				AllFiltersReady();
			}
		}

		protected override void FilterSelectedPathsError(object error)
		{
			FilterDataRequestCounter--;
				
			if(FilterDataRequestCounter == 0)
			{
				AllFiltersReady();
			}
		}
		#endregion
		#endregion
		#endregion

		#region Overrides

		/// <summary>
		/// _tempFilter takes precedence over the snapshot's filter, so after a filter-type change
		/// the re-triggered click opens the editor for the new type. A date filter whose type is
		/// DateRange or NoFilter opens the date or time editor; every other case opens the
		/// hierarchical or flat list editor.
		/// </summary>
		public override void SetCellClickAction(FilterInfoSnapshot snapshot,FiltersGridCell cell)
		{
			var f = _tempFilter != null ? _tempFilter : (Infragistics.ReportPlus.DashboardModel.Filter)snapshot.GetFilter();
			
			if(snapshot.isDateFilter)
			{
				if(f.FilterType == DashboardFilterEnumType.DateRange || f.FilterType == DashboardFilterEnumType.NoFilter)
				{
					_dateFilterCalendarMode = f.FilterType != DashboardFilterEnumType.SelectedItems;
					ShowDateFilterEditor(snapshot, cell);
					return;
				}
			}

			if(snapshot.hasHierarchy)
			{
				ShowHierarchicalQuickFilterEditor((HierarchicalFilterSnapshot)snapshot, cell);
			}
			else
			{
				ShowQuickFilterEditor(snapshot, cell);
			}
		}
		
		/// <summary>
		/// Time filters edit the original snapshot. Date filters edit a clone that carries
		/// _tempFilter, so the grid's snapshot is left unchanged until the user applies.
		/// </summary>
		void ShowDateFilterEditor(FilterInfoSnapshot snapshot, FiltersGridCell cell)
		{
			CPViewBase editor = null;

			// On apply, any pending _tempFilter is copied onto the new snapshot before its range
			// text is rebuilt and the filters are applied; then the popup is closed.
			var applyBlock = new DoubleObjectBlock((oldSnapshot, newSnap) =>
			{
				var snapshotNew = (FilterInfoSnapshot)newSnap;

				if (_tempFilter != null) snapshotNew.SetFilter(_tempFilter);
				
				UpdateFiltersRangeText(snapshotNew);

				ApplyFilters((FilterInfoSnapshot)oldSnapshot, snapshotNew);

				CPPopupManager.Manager(ContextId).ClosePopup(_popupId, false);			
			});

			if(snapshot.isTimeFilter)
			{
				editor = new TimeFilterEditorView(ContextId, snapshot, null, applyBlock);
			}
			else
			{
				var snapshotCpy = snapshot.Clone();

				if (_tempFilter != null) snapshotCpy.SetFilter(_tempFilter);
				
				// When the user switches filter type, the popup is closed first and _tempFilter is
				// set afterwards, so a dismiss callback that runs while closing cannot clear it.
				// Clicking the cell again then reopens the editor that matches the new type.
				editor = new DateFilterEditorView(ContextId, snapshotCpy, null, applyBlock, (newFilter) =>
				{
					CPPopupManager.Manager(ContextId).ClosePopup(_popupId, true);

					_tempFilter = (Infragistics.ReportPlus.DashboardModel.Filter)newFilter;
					cell.TriggerClick();
				});

				((DateFilterEditorView)editor).IncludeAllTime = !IsGoogleAdsDateSnapshot(snapshotCpy);
				((DateFilterEditorView)editor).SetApplyButtonEnabledState(true);
			}
			
			
			// Dismissing the popup drops any pending filter-type change.
			_popupId = CPPopupManager.ShowContentPopup(cell, cell, editor, -1, -1, CPPopupPosition.Right, null, () =>
			{
				_tempFilter = null;
			});
		}

		/// <summary>
		/// Asks the widget proxy when one is available; otherwise it checks the snapshot's
		/// dashboard and widget, and returns false when there is no snapshot.
		/// </summary>
		private bool IsGoogleAdsWidget(FilterInfoSnapshot snapshot)
		{
			if (WidgetEditorDelegate != null && WidgetEditorDelegate.GetWidgetProxy() != null)
			{
				return WidgetEditorDelegate.GetWidgetProxy().IsGoogleAdsWidget();
			}

			return snapshot != null ?
				DashboardDocumentUtils.IsGoogleAdsWidget(snapshot.dashboard, snapshot.widget) : false;
		}

		/// <summary>
		/// True only for a flat quick filter on such a widget whose XMLA element currently holds an
		/// XmlaDateFilter; the date editor then hides its all-time option.
		/// </summary>
		private bool IsGoogleAdsDateSnapshot(FilterInfoSnapshot snapshot)
		{
			if (snapshot is QuickFilterSnapshot && IsGoogleAdsWidget(snapshot))
			{
				var qSnapshot = (QuickFilterSnapshot)snapshot;
				if (qSnapshot.filterRef is XmlaDimensionElement)
				{
					XmlaDimensionElement element = (XmlaDimensionElement)qSnapshot.filterRef;
					return element.XmlaFilter != null && element.XmlaFilter.Filter is XmlaDateFilter;
				}

			}

			return false;
		}

		/// <summary>
		/// The editor works on a clone and loads its data through GetFilterDataAsync. It is told
		/// DataReady when the continuation gets null, and DataLoadingFailed otherwise.
		/// </summary>
		void ShowQuickFilterEditor(FilterInfoSnapshot snapshot, FiltersGridCell cell)
		{
			var snapshotCpy = snapshot.Clone();
			if (_tempFilter != null) snapshotCpy.SetFilter(_tempFilter);
			
			var editor = new QuickFilterEditorViewController(ContextId, snapshotCpy, (qvc, snp) =>
			{
				GetFilterDataAsync((FilterInfoSnapshot)snp, false, (e) =>
				{
					if(e == null)
					{
						((QuickFilterEditorViewController)qvc).DataReady();
					}
					else
					{
						((QuickFilterEditorViewController)qvc).DataLoadingFailed((ReportPlusError)e);
					}
				});
			}, (oldSnapshot, newSnapshot) =>
			{
				if(_tempFilter != null) ((FilterInfoSnapshot)newSnapshot).SetFilter(_tempFilter);
				
				ApplyFilters((FilterInfoSnapshot)oldSnapshot, (FilterInfoSnapshot)newSnapshot);
			});
			
			editor.DateFilterTypeChanged = (newFilter) =>
			{
				CPPopupManager.Manager(ContextId).ClosePopup(_popupId, true);

				_tempFilter = (Infragistics.ReportPlus.DashboardModel.Filter)newFilter;
				cell.TriggerClick();
			};

			_popupId = CPPopupManager.ShowNavigationControllerPopup(cell, cell, new CPNavigationViewController(ContextId, editor), FilterEditorViewControllerBase.POPUP_WIDTH, FilterEditorViewControllerBase.POPUP_HEIGHT, CPPopupPosition.AboveCenter, null, () =>
			{
				_tempFilter = null;
			});
		}
		
		/// <summary>
		/// Same flow as ShowQuickFilterEditor, using the hierarchical editor with a popup of the
		/// same fixed size and position.
		/// </summary>
		void ShowHierarchicalQuickFilterEditor(HierarchicalFilterSnapshot snapshot,FiltersGridCell cell)
		{
			var snapshotCpy = snapshot.Clone();
			if (_tempFilter != null) snapshotCpy.SetFilter(_tempFilter);
			var editor = new HierarchicalQuickFilterEditorViewController(ContextId, snapshot, (hvc, snp) =>
			{
				GetFilterDataAsync((FilterInfoSnapshot)snp, false, (e) =>
				{
					if(e == null)
					{
						((HierarchicalQuickFilterEditorViewController)hvc).DataReady();
					}
					else
					{
						((HierarchicalQuickFilterEditorViewController)hvc).DataLoadingFailed((ReportPlusError)e);
					}
				});
			}, (oldSnapshot, newSnapshot) =>
			{
				if(_tempFilter != null) ((FilterInfoSnapshot)newSnapshot).SetFilter(_tempFilter);
				
				ApplyFilters((FilterInfoSnapshot)oldSnapshot, (FilterInfoSnapshot)newSnapshot);
			});

			editor.DateFilterTypeChanged = (newFilter) =>
			{
				CPPopupManager.Manager(ContextId).ClosePopup(_popupId, true);

				_tempFilter = (Infragistics.ReportPlus.DashboardModel.Filter)newFilter;
				cell.TriggerClick();
			};

			_popupId = CPPopupManager.ShowNavigationControllerPopup(cell, cell, new CPNavigationViewController(ContextId, editor), FilterEditorViewControllerBase.POPUP_WIDTH, FilterEditorViewControllerBase.POPUP_HEIGHT, CPPopupPosition.AboveCenter, null, () =>
			{
				_tempFilter = null;
			});
		}

		/// <summary>
		/// A non-negative index asks FiltersUtility to reset the dynamic filters starting just
		/// after the modified one, then passes on its result. For example, a change at index 2
		/// passes 3. A negative index continues with null.
		/// </summary>
		protected override void ProcessCascadingChange(int modifiedFilterIndex, ObjectBlock continuationBlock)
		{
			if(modifiedFilterIndex >= 0)
			{
				var last = FiltersUtility.Utility(ContextId).ResetDynamicFilters(FilterSnapshotList,modifiedFilterIndex + 1);
				continuationBlock(last);
			}
			else
			{
				continuationBlock(null);
			}
		}
		#endregion 
		
		#region Filter
		/// <summary>
		/// Writes the snapshot's selection back into the model. Prior SelectedValues are cleared
		/// first, then refilled according to one of three cases: a calendar date range, a
		/// hierarchical selection, or a flat selection. The resulting filter is then attached to
		/// the tabular field or the XMLA dimension, and its FilterType is set last.
		/// </summary>
		public override CPList OnApplyFilter(FilterInfoSnapshot snapshot)
		{
			CPList updatedWidgets = new CPList();
			var filter = (Infragistics.ReportPlus.DashboardModel.Filter)snapshot.GetFilter();
			bool canSkipFilterAssignment = false;
			int numberOfSelectedItems = 0;

            bool isCalendarDateFilter = snapshot.isDateFilter && filter != null && filter.FilterType == DashboardFilterEnumType.DateRange;
			
			if(filter != null && filter.SelectedValues.Count > 0)
			{
				filter.SelectedValues.Clear();
			}		
			
			if (isCalendarDateFilter)
			{
				if (snapshot.selectedFilterValues != null && snapshot.selectedFilterValues.Count > 0)
				{
					DashboardDateRuleType ruleType = FiltersUtility.Utility(ContextId).GetDateRuleTypeFromFilter(filter);

					// A date filter without a rule takes its rule from the first selected value,
					// which here is a string.
					if(ruleType == DashboardDateRuleType.None)
					{
						string str = (string)snapshot.selectedFilterValues[0];
						ruleType = FiltersUtility.Utility(ContextId).ConvertStringToDateRuleType(str);
						FiltersUtility.Utility(ContextId).SetRuleTypeToFilter(filter, str);
					}

					
					// A Custom rule needs concrete bounds, so a missing dateRange is replaced by a
					// new one before its From and To are written to the filter.
					if (ruleType == DashboardDateRuleType.Custom)
					{
						if(snapshot.dateRange == null)
							snapshot.dateRange = new DateRange();

                        FiltersUtility.Utility(ContextId).SetDateRangeToFilter(filter, snapshot.dateRange.From, snapshot.dateRange.To);
					}
				}
			}
			else if(snapshot.hasHierarchy)
			{
				var root = ((QuickHierarchicalFilterSnapshot)snapshot).GetRootNode();
				
				// When every child of the root is selected, or there is no root, no values are
				// written and the filter later becomes NoFilter.
				if(root == null || root.GetNumberOfSelectedItems() == root.children.Count)
				{
					canSkipFilterAssignment = true;
				}
				else
				{
					var items = FiltersUtility.Utility(ContextId).GetSelectedItemsInHierarchy(root);
					for (int i = 0; i < items.Count; i++)
					{
					    FilterValue fValue = ((QuickFilterHierarchyDataModel)items[i]).filterValue;
						filter.SelectedValues.Add(fValue);
					}
					numberOfSelectedItems = items.Count;
				}
			}
			else
			{
				var quickFilterSnapshot = (QuickFilterSnapshot)snapshot;
				numberOfSelectedItems = snapshot.selectedFilterValues.Count;
				canSkipFilterAssignment = snapshot.allItemsSelected;
				
				// When all items are selected in a tabular spec, the filter is removed entirely,
				// both locally and on the field. An XMLA filter is kept, and its type is set to
				// NoFilter further down.
				if(snapshot.allItemsSelected && filter != null)
				{
					if(_spec != null)
					{
						filter = null;
						if(quickFilterSnapshot.filterField != null)
						{
							quickFilterSnapshot.filterField.Filter = null;
						}
					}

					canSkipFilterAssignment = true;
				}
				else if(!snapshot.allItemsSelected && filter == null)
				{
					if(_xmlaSpec != null)
					{
						XmlaDimensionElement tempXmlaFilter = (XmlaDimensionElement)quickFilterSnapshot.filterRef;
						if (tempXmlaFilter.DimensionType == DashboardXmlaDimensionEnumType.Hierarchy)
							filter = quickFilterSnapshot.filter = new XmlaRegularFilter();

						if (tempXmlaFilter.DimensionType == DashboardXmlaDimensionEnumType.Date)
							filter = quickFilterSnapshot.filter = new XmlaDateFilter();
						
					}

					if(_spec != null)
					{
						quickFilterSnapshot.filterField.Filter = quickFilterSnapshot.filter = filter = DashboardModelUtils.CreateDefaultFilter(quickFilterSnapshot.filterField);
					}
				}
				
				if(filter != null && !canSkipFilterAssignment && !isCalendarDateFilter)
				{
					var length = snapshot.selectedFilterValues.Count;
					for (int i = 0; i < length; i++)
					{
						filter.SelectedValues.Add((FilterValue)snapshot.selectedFilterValues[i]);
					}
				}
			}
			
			Infragistics.ReportPlus.DashboardModel.Field tableField = null;
			XmlaDimensionElement xmlaDimension = null;

			// Looks up the live model object in Widget.DataSpec by name, because the snapshot's
			// references may not be the same instances as the ones in the spec.
			if(snapshot is QuickFilterSnapshot)
			{
				var qsnap = (QuickFilterSnapshot)snapshot;
				
				if(qsnap.filterRef is Infragistics.ReportPlus.DashboardModel.QuickFilter)
				{
					tableField = FiltersUtility.GetFieldForNameFromSpec(Widget.DataSpec, ((Infragistics.ReportPlus.DashboardModel.QuickFilter)qsnap.filterRef).FieldName);
				}
				else if(qsnap.filterRef is XmlaDimensionElement)
				{
					xmlaDimension = FiltersUtility.Utility(ContextId).GetXmlaFilteredElementFromSpec(Widget.DataSpec, ((XmlaDimensionElement)qsnap.filterRef).UniqueName);
				}
			}
			else if(snapshot is QuickHierarchicalFilterSnapshot)
			{
				xmlaDimension = FiltersUtility.Utility(ContextId).GetXmlaFilteredElementFromSpec(Widget.DataSpec, ((QuickHierarchicalFilterSnapshot)snapshot).filterRef.UniqueName);
			}

			if(tableField != null)
			{
				tableField.Filter = filter;
			}
			else if(xmlaDimension != null)
			{
				// The XMLA dimension gets a new XmlaFilter wrapper; its data type is Date for date
				// dimensions and String for all others.
				var xmlaFilter = new XmlaFilter();
					
				xmlaFilter.DataType = xmlaDimension.DimensionType == DashboardXmlaDimensionEnumType.Date ? DashboardDataType.Date : DashboardDataType.String;
				xmlaFilter.IsDynamic = snapshot.isDynamic;
				xmlaFilter.Filter = filter;

				xmlaDimension.XmlaFilter = xmlaFilter;
			}
			
			// Examples of the final type: all selected gives NoFilter, or stays null for tabular;
			// 3 of 10 selected gives SelectedItems with 3 values; 0 selected gives NoFilter.
			if (isCalendarDateFilter)
			{
				filter.FilterType = DashboardFilterEnumType.DateRange;
			}
			else if (canSkipFilterAssignment)
			{
				if (filter != null)
				{
					filter.FilterType = DashboardFilterEnumType.NoFilter;
				}
			}
			else if (numberOfSelectedItems == 0)
			{			    
				filter.FilterType = DashboardFilterEnumType.NoFilter;
			}
			else
			{
				filter.FilterType = DashboardFilterEnumType.SelectedItems;
			}
			
			// The grid is refreshed and the widget reported as updated, both to the caller's
			// returned list and to the dashboard delegate when there is one.
			UpdateGrid();

			updatedWidgets.Add(Widget);

			if (this.DashboardDelegate != null)
			{
				DashboardDelegate.WidgetUpdated(Widget);
			}

			return updatedWidgets;
		}
		#endregion

	}
}
