/*
 * Provides a grid cell with a plus-icon "add filter" button that lets the user add dashboard
 * filters, or the main date filter, to the dashboard being edited. ShowGlobalFilterPicker checks
 * the current snapshots and the features delegate to decide which choices to offer. With two
 * choices it shows a popup menu, and with one it opens that dialog directly. When a dialog reports
 * a new filter, the add is registered as an undo/redo pair on the widget view delegate and applied
 * through the grid data source's edit-mode delegate. Connected widgets then get a data update. All
 * shared state is reached by casting GridView's data source to FiltersGridDSH, so the cell must be
 * attached to a grid before any of these methods run.
 */
namespace Infragistics
{
    using Infragistics.Controls.Layouts;
    using Infragistics.Controls.Primitives;
    using Infragistics.Reveal;
    using Infragistics.UI.Imagery;
    using Infragistics.UI.LayoutEngine;
    using Microsoft.Win32;
    using System;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Controls.Primitives;

    internal class RPEditorAddDashboardFilterCell : CPGridViewCellBase
    {
        /// <summary>
        /// Receives undo/redo registrations, widget data updates and filter deletion notices, and
        /// is marked with WeakAttribute.
        /// </summary>
        [WeakAttribute]
        private WidgetViewDelegate _dashboardDelegate;
        private readonly IDataClientFactory dataClientFactory;
        /// <summary>
        /// The button built in the constructor and the cell's only subview, inset by Padding5 on
        /// every side.
        /// </summary>
        private CPViewBase _contentCell;

        /// <summary>
        /// The button's click handler passes this cell, not the button, to cellClickAction.
        /// </summary>
        public RPEditorAddDashboardFilterCell(IDataClientFactory dataClientFactory, string contextId, string identifier, ObjectBlock cellClickAction, WidgetViewDelegate dashboardDelegate) : base(contextId, identifier)
        {
            this.dataClientFactory = dataClientFactory;
            _dashboardDelegate = dashboardDelegate;
            CPIconLabelButton cell = new CPIconLabelButton(contextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.IconLeft_LabelRight);
            cell.SetIcon(EMIcons.Icons().GetPlusIcon());
            cell.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AddFilter));
            cell.AddClickHandler((x, y) => cellClickAction(this));

            _contentCell = cell;
            AddSubview(_contentCell);
        }

        public override void CalculateSizeToFit()
        {
            base.CalculateSizeToFit();
            _contentCell.CalculateSizeToFit();
        }

        public override double GetCalculatedWidth()
        {
            // Padding5 is counted once for each side. For example, a 100-wide button with a
            // Padding5 of 8 gives 116.
            double padding = CurrentTheme.Padding5 * 2;

            return _contentCell.GetCalculatedWidth() + padding;
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            double paddingAll = CurrentTheme.Padding5;
            // Insets the button on all four sides. For example, w=120, h=40 and padding 5 place it
            // at (5,5) with size 110x30.
            MeasureView(_contentCell, paddingAll, paddingAll, w - (2 * paddingAll), h - (2 * paddingAll));
        }

        public void ShowGlobalFilterPicker()
        {
            FiltersGridDSH ds = (FiltersGridDSH)GridView.GetDataSource();
            FiltersInEditModeDelegate snapshotProvider = ds.FiltersInEditModeDelegate;

            bool hasDateGlobalFilter = false;
            var snapshotList = snapshotProvider.GetSnapshotList();

            // Scans the current snapshots for a GlobalFilterSnapshot holding the main date filter
            // id and stops at the first match.
            for (int i = 0; i < snapshotList.Count; ++i)
            {
                if(!hasDateGlobalFilter)
                {
                    hasDateGlobalFilter = snapshotList[i] is GlobalFilterSnapshot l && l.filter.Id == Infragistics.ReportPlus.DashboardModel.DateGlobalFilter.MainDateGlobalFilterId;

                    if(hasDateGlobalFilter)
                    {
                        break;
                    }
                }
            }

            WidgetViewFeaturesDelegate featuresDelegate = ds.FeaturesDelegate;
            // The date choice is offered only while no main date filter exists yet, which keeps
            // this cell from adding a second one.
            bool allowDateGlobalFilter = !hasDateGlobalFilter && featuresDelegate.CanAddDateFilter();
            bool allowDashboardFilter = featuresDelegate.CanAddDashboardFilter();
            // Widget filters are never offered here, so enabledOptionsCount ranges from 0 to 2.
            bool allowWidgetFilter = false;

            // Both allowed gives 2, which shows the popup. One allowed gives 1, which opens that
            // dialog directly. None gives 0, which does nothing.
            int enabledOptionsCount = (allowDateGlobalFilter ? 1 : 0) + (allowDashboardFilter ? 1 : 0) + (allowWidgetFilter ? 1 : 0);

            if(enabledOptionsCount > 1)
            {
                // Add one option in the "add filter" popup menu for each available global filter 
                var listItems = new CPList();

                if (allowDashboardFilter)
                {
                    listItems.Add(new CPPopupListItem(ContextId, EMIcons.Icons().GetFilterOutlineIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AddDashboardFilter), null, new CancellableObjectBlock(o =>
                    {
                        LaunchAddDashboardFilterDialog();
                        return true;
                    })));
                }

                if (allowDateGlobalFilter)
                {
                    listItems.Add(new CPPopupListItem(ContextId, EMIcons.Icons().GetFilterOutlineIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AddDateFilter), null, new CancellableObjectBlock(o =>
                    {
                        LaunchAddDateFilterDialog();
                        return true;
                    })));
                }

                // The popup is anchored to the button, and each item's block returns true after
                // launching its dialog.
                CPPopupManager.ShowList(_contentCell, null, listItems, CPPopupPosition.RightOrBelow);
            }
            else
            {
                // On this branch at most one flag is true, so at most one dialog opens.
                if (allowDashboardFilter)
                {
                    LaunchAddDashboardFilterDialog();
                }

                if (allowDateGlobalFilter)
                {
                    LaunchAddDateFilterDialog();
                }
            }
        }

        /// <summary>
        /// The edit-mode delegate calls continuationBlock once the snapshot is added; AddDataFilter
        /// relies on the list it passes.
        /// </summary>
        private void AddFilter(FilterInfoSnapshot snapshot, ObjectBlock continuationBlock)
        {
            var dsh = (FiltersGridDSH)GridView.GetDataSource();

            dsh.FiltersInEditModeDelegate.AddSnapshot(snapshot, continuationBlock);
        }

        private void LaunchAddDashboardFilterDialog()
        {
            var dsh = ((FiltersGridDSH)GridView.GetDataSource());
            
            // Selection, then the schema fetch, then the dialog run as chained callbacks. The
            // settings dialog opens only after both earlier steps report back.
            SelectDataSourceItem(new ObjectBlock(dsi =>
            {
                var info = (SelectedDataSourceItemInfo)dsi;
                var ds = info.DataSource;
                var dsItem = info.DataSourceItem;
                var catalogItemMetadataId = info.CatalogItemMetadataId;
                FetchSchemaVersionIfNeeded(ds, dsItem, schemaVersion =>
                {
                    // Only the new snapshot from the dialog's callback is used, and the second
                    // callback does nothing.
                    var filterSettingsViewController = new GlobalFilterSettingsViewController(dataClientFactory, ContextId, dsh.FiltersInEditModeDelegate, dsh.WidgetEditorDelegate, ds, dsItem, schemaVersion, catalogItemMetadataId, new DoubleObjectBlock((oldSnapshot, newSnapshot) => DashboardFilterCreated((FilterInfoSnapshot)newSnapshot)), () => { });
                    CPPopupManager.ShowLargeScreenModalDialog(this, filterSettingsViewController, true);
                });
            }));
        }

        private void FetchSchemaVersionIfNeeded(Infragistics.ReportPlus.DashboardModel.BaseDataSource ds, Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem dsi, Action<DateTime?> continuation)
        {
            // Only Analysis Services providers need the cube's last schema update; every other
            // provider continues at once with null.
            if (RPDatasourceHelper.IsAnalysisServicesProvider(ds.Provider))
            {
                var rootView = NativeUIUtility.Utility().GetRootParent(this);
                // The handle is created before ShowProgress so the progress cancel action can mark
                // it cancelled.
                var th = new Infragistics.ReportPlus.DataLayer.Api.TaskHandle();

                ProgressHelper.ShowProgress(rootView, null, () =>
                {
                    // Cancelling marks the handle and hides progress. Both callbacks then return
                    // early, so a late result neither hides progress again nor opens the dialog.
                    th.Cancel();
                    ProgressHelper.HideProgress(rootView);
                });
                th.InternalTask = this.dataClientFactory.DataClient(ds).GetCubeInfo(ds, dsi, cubeInfo =>
                {
                    if (th.IsCancelled) { return; }

                    ProgressHelper.HideProgress(rootView);
                    continuation(cubeInfo.LastSchemaUpdate);
                },
                e =>
                {
                    if (th.IsCancelled) { return; }

                    ProgressHelper.HideProgress(rootView);
                    // On error the continuation is never called, so no settings dialog opens.
                    CPPopupManager.Alert(rootView, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), e.ErrorMessage, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);
                });
            }
            else
            {
                continuation(null);
            }
        }

        private void LaunchAddDateFilterDialog()
        {
            var dsh = (FiltersGridDSH)GridView.GetDataSource();
            var filterSettingsViewController = new DateFilterSettingsViewController(dataClientFactory, ContextId, dsh.FiltersInEditModeDelegate, dsh.WidgetEditorDelegate, new DoubleObjectBlock((oldSnapshot, newSnapshot) => DateFilterCreated((FilterInfoSnapshot)newSnapshot)), () => { });
            CPPopupManager.ShowLargeScreenModalDialog(this, filterSettingsViewController, true);
        }

        /// <summary>
        /// Supplies the block with a SelectedDataSourceItemInfo, either built from the dashboard's
        /// single candidate item or returned by the data source selector.
        /// </summary>
        private void SelectDataSourceItem(ObjectBlock block)
        {
            var dashboard = ((FiltersGridDSH)GridView.GetDataSource()).FiltersInEditModeDelegate.GetCurrentDashboard();

            Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem dsItem = GetCandidateDataSourceItem(dashboard);

            if (dsItem == null)
            {
                // With no single candidate, the user picks a data source in Filter mode, and the
                // selector's result is forwarded unchanged.
                DataSourceSelectorHelper.ShowDataSourceSelector(this, null, ContextId, dataClientFactory, dashboard, "", DataSourceSelectorMode.Filter, DataSourceSelectorTriggerType.DashboardFilter, true, null, info =>
                {
                    block(info);
                });
            }
            else
            {
                var info = new SelectedDataSourceItemInfo();
                // The data source is looked up by the item's DataSourceId among the dashboard's
                // data sources.
                info.DataSource = DashboardDocumentUtils.GetDataSource(dashboard.DataSources, dsItem.DataSourceId);
                info.DataSourceItem = dsItem;
                var widgets = dashboard.Widgets;
                // The catalog metadata id comes from the first widget. With no widgets it is left
                // unset.
                if (widgets != null && widgets.Count > 0)
                {
                    var firstWidget = (Infragistics.ReportPlus.DashboardModel.Widget)widgets[0];
                    info.CatalogItemMetadataId = firstWidget.MetadataId;
                }

                block(info);
            }
        }

        private static Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem GetCandidateDataSourceItem(Infragistics.ReportPlus.DashboardModel.IDashboardDocument dashboard)
        {
            // A candidate exists only when exactly one table item remains after pivotables are
            // ignored, and it is not a stored procedure with parameters. Two items, or one
            // parameterized procedure, return null and send the user to the selector.
            var dsItems = DashboardDocumentUtils.GetAllDataSourceItems(dashboard, tableOnly: true, ignorePivotables: true);
            if (dsItems != null && dsItems.Count == 1 && !IsStoredProceduresWithParams((Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem)dsItems[0]))
            {
                return (Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem)dsItems[0];
            }
            else
            {
                return null;
            }
        }

        private static bool IsStoredProceduresWithParams(Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem dsItem)
        {
            return FilterConnectionEditorViewBase.IsStoredProcedure(dsItem) && dsItem.Parameters != null && dsItem.Parameters.Count > 0;
        }

        /// <summary>
        /// Undo removes and redo re-adds the same snapshot. Without a dashboard delegate the filter
        /// is still added, just with no undo entry.
        /// </summary>
        private void DashboardFilterCreated(FilterInfoSnapshot modified)
        {
            var filterDelegate = ((FiltersGridDSH)GridView.GetDataSource()).FiltersInEditModeDelegate;
            if (this._dashboardDelegate != null)
            {
                this._dashboardDelegate.AddUndoRedoChange(() => RemoveDataFilter(modified, filterDelegate), () => AddDataFilter(modified, filterDelegate));
            }

            AddDataFilter(modified, filterDelegate);
            RVAnalyticsUtility.Instance(ContextId).LogAddedFilter();
        }

        /// <summary>
        /// Removes the filter from the dashboard by id, then the snapshot from the list, then
        /// refreshes the grid and affected widgets. A null filter makes the call do nothing.
        /// </summary>
        private void RemoveDataFilter(FilterInfoSnapshot snapshot, FiltersInEditModeDelegate filterDelegate)
        {
            var filterSnapshots = filterDelegate.GetSnapshotList();
            var filter = (Infragistics.ReportPlus.DashboardModel.GlobalFilter)snapshot.GetFilter();

            if (filter == null)
            {
                return;
            }

            // The index returned here is the one reported to GlobalFilterDeleted.
            int index = DashboardDocumentUtils.RemoveGlobalFilter(filterDelegate.GetCurrentDashboard(), filter.Id);
            FiltersUtility.Utility(ContextId).RemoveSnapshot(snapshot, filterSnapshots);
            filterDelegate.UpdateGrid();

            // Connected widgets are looked up on the snapshot's dashboard after the filter has
            // been removed from the current dashboard.
            var widgetsToUpdate = FiltersUtility.GetConnectedWidgetsForFilter(filter, snapshot.dashboard);
            _dashboardDelegate.UpdateWidgetsData(widgetsToUpdate);
            _dashboardDelegate.GlobalFilterDeleted(filter, index);
        }

        private void AddDataFilter(FilterInfoSnapshot snapshot, FiltersInEditModeDelegate filterDelegate)
        {
            var globalFilter = (Infragistics.ReportPlus.DashboardModel.GlobalFilter)snapshot.GetFilter();

            // The grid refresh and widget update wait for AddFilter's continuation. The CPList it
            // passes is handed straight to UpdateWidgetsData.
            AddFilter(snapshot, l =>
            {
                var cubeFilterColumns = (CPList)l;
                filterDelegate.UpdateGrid();
                _dashboardDelegate.UpdateWidgetsData(cubeFilterColumns);
            });
        }

        /// <summary>
        /// Records undo and redo the same way as DashboardFilterCreated, but through the date add
        /// and remove methods.
        /// </summary>
        private void DateFilterCreated(FilterInfoSnapshot modified)
        {
            var filterDelegate = ((FiltersGridDSH)GridView.GetDataSource()).FiltersInEditModeDelegate;

            if (_dashboardDelegate != null)
            {
                _dashboardDelegate.AddUndoRedoChange(
                                                        () => RemoveDateFilter(modified, filterDelegate),
                                                        () => AddDateFilter(modified, filterDelegate)
                );
            }
            AddDateFilter(modified, filterDelegate);

            RVAnalyticsUtility.Instance(ContextId).LogAddedFilter();
        }

        /// <summary>
        /// Unlike AddDataFilter, the continuation is empty, and the snapshot and grid are updated
        /// right after AddFilter returns.
        /// </summary>
        private void AddDateFilter(FilterInfoSnapshot snapshot, FiltersInEditModeDelegate filterDelegate)
        {
            this.AddFilter((GlobalFilterSnapshot)snapshot, l => { });
            var filter = (Infragistics.ReportPlus.DashboardModel.DateGlobalFilter)snapshot.GetFilter();
            // The rule type is stored as the snapshot's one selected value, and the custom range
            // is copied beside it for the grid.
            string filterValue = FiltersUtility.Utility(ContextId).ConvertDateRuleTypeToString(filter.RuleType);
            // Clearing first leaves exactly one selected value, even when redo re-adds the same
            // snapshot.
            snapshot.selectedFilterValues.Clear();
            snapshot.selectedFilterValues.Add(filterValue);
            snapshot.dateRange = filter.CustomDateRange;

            filterDelegate.UpdateGrid();

            var widgetsToUpdate = FiltersUtility.GetConnectedWidgetsForFilter(filter, snapshot.dashboard);
            _dashboardDelegate.UpdateWidgetsData(widgetsToUpdate);
        }

        /// <summary>
        /// Removes the snapshot from the list before removing the filter from the snapshot's
        /// dashboard, and does not call GlobalFilterDeleted.
        /// </summary>
        private void RemoveDateFilter(FilterInfoSnapshot snapshot, FiltersInEditModeDelegate filterDelegate)
        {
            var filter = (Infragistics.ReportPlus.DashboardModel.DateGlobalFilter)snapshot.GetFilter();

            if (filter == null)
            {
                return;
            }

            var filterSnapshots = filterDelegate.GetSnapshotList();
            FiltersUtility.Utility(ContextId).RemoveSnapshot(snapshot, filterSnapshots);
            DashboardDocumentUtils.RemoveGlobalFilter(snapshot.dashboard, filter.Id);
            filterDelegate.UpdateGrid();

            var widgetsToUpdate = FiltersUtility.GetConnectedWidgetsForFilter(filter, snapshot.dashboard);
            // Widgets connected to the removed date filter get a data update so they reflect its
            // removal.
            _dashboardDelegate.UpdateWidgetsData(widgetsToUpdate);
        }
    }
}
