/*
 * Drives every export started from a dashboard layout view: saving the dashboard itself as a
 * compressed ".rdash" file, exporting widget data to Excel, and image-based exports to other
 * formats. The Excel path keeps only widgets that can carry tabular data and hands a single
 * RPExportDashboardObject to the layout view. The visual path first waits for widget data. It
 * parks the requested format in _waitingDataForExportFormat, and WidgetDataReceived or
 * WidgetDataError restart the flow with it. It then queues capture tasks, scrolled slices of the
 * full dashboard followed by one task per widget, and runs them strictly one after another through
 * ExecuteBlock before FinishSlidesExport assembles the result. Each capture waits on a
 * timer-driven readiness poll that runs through the shared RVTimerSupport, which Unload releases.
 */
using System;
using System.Windows.Media.Imaging;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DashboardModel.Xml;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.ReportPlus.DataLayer.Exceptions;

namespace Infragistics
{
    /// <summary>
    /// Support class in charge of handling all the different sub-flows of exporting dashboards into different formats. <br />
    /// It is part of a hierarchy of sub-classes inside DashboardLayoutView
    /// </summary>
    internal class DashboardExportSupport
    {
        #region Init and fields
        /// <summary>
        /// Format of a visual export waiting for widget data; while non-null, WidgetDataReceived
        /// and WidgetDataError restart the export with it. It is cleared when the export proceeds,
        /// when the user cancels the fetching-data progress, and when the Excel path completes.
        /// </summary>
        private string _waitingDataForExportFormat;

        /// <summary>
        /// The owning layout view, marked WeakAttribute; FinishSlidesExport checks it for null or
        /// unloaded before building the final export object.
        /// </summary>
        [WeakAttribute] private DashboardLayoutView _layoutView;
        /// <summary>
        /// Timer helper created for the view's context; every deferred main-thread step in this
        /// class goes through it, and Unload releases it.
        /// </summary>
        private RVTimerSupport _timerSupport;

        public DashboardExportSupport(DashboardLayoutView view)
        {
            _layoutView = view;
            _timerSupport = new RVTimerSupport(view.ContextId);
        }

        private string ContextId => _layoutView.ContextId;
        #endregion

        #region Public API

        /// <summary>
        /// Triggers the native export of a dashboard file
        /// </summary>
        /// <param name="relativeView">The CPViewBase relative to whom we'll show the modal export window.</param>
        /// <param name="dashboard">The Dashboard to export.</param>
        public void ExportDashboard(CPViewBase relativeView, IDashboardDocument dashboard)
        {
            // Each outcome block hides the progress indicator shown below before posting its
            // message; failedBlock is also reused when serialization itself fails.
            var completedBlock = new ExecutionBlock(() =>
            {
                RVAnalyticsUtility.Instance(ContextId).LogExportedDashboard();
                ProgressHelper.HideProgress(_layoutView);
                CPPopupManager.NotifyPositiveMessage(RVUtility.RootView(ContextId),
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportSuccess));
            });

            var failedBlock = new ExecutionBlock(() =>
            {
                ProgressHelper.HideProgress(_layoutView);
                CPPopupManager.NotifyErrorMessage(RVUtility.RootView(ContextId),
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportFail));
            });

            var cancelledBlock = new ExecutionBlock(() =>
            {
                ProgressHelper.HideProgress(_layoutView);
                CPPopupManager.NotifyErrorMessage(RVUtility.RootView(ContextId),
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportCancel));
            });

            // Progress appears before serialization starts; both the success and the error result
            // are posted back to the main thread before any UI work is done with them.
            ProgressHelper.ShowProgress(_layoutView);
            string safeTitle = ExportUtility.GetSafeFileName(dashboard.Title);
            // The dashboard is cloned to a model and serialized as compressed JSON bytes; those
            // bytes go to the native save-or-share flow together with the sanitized title and the
            // ".rdash" extension.
            NativeDashboardSerializer.SerializeCompressedJsonDashboardBytes(dashboard.CloneToDashboardModel(),
                result =>
                {
                    NativeThreadUtility.ExecuteOnMainThread(new ExecutionBlock(() =>
                    {
                        NativeUIUtility.Utility().SaveOrShareFile(
                            relativeView,
                            result,
                            safeTitle,
                            ".rdash",
                            null,
                            completedBlock,
                            failedBlock,
                            cancelledBlock);
                    }));
                },
                error =>
                {
                    NativeThreadUtility.ExecuteOnMainThread(failedBlock);
                });
        }


        /// <summary>
        /// Triggers the native export of a dashboard as a collection of sheets inside an Excel file
        /// </summary>
        /// <param name="dashboard">The Dashboard to export.</param>
        /// <param name="widgets">The list of widgets in the dashboard.</param>
        public void ExportToExcel(IDashboardDocument dashboard, CPList widgets)
        {
            // Builds one tabular export object per widget that WidgetSupportsExportToExcel
            // accepts, so a dashboard that holds only text or resource widgets yields an empty
            // list.
            CPList data = new CPList();
            for (int i = 0; i < widgets.Count; i++)
            {
                WidgetWrapper widgetWrapper = (WidgetWrapper)widgets[i];
                if (WidgetSupportsExportToExcel(widgetWrapper))
                {
                    data.Add(GetExcelExportDataForWidget(widgetWrapper));
                }
            }

            // With nothing exportable, the progress shown by ExportDashboardData is hidden and an
            // alert explains there is no data, so no empty workbook is produced.
            if (data.Count == 0)
            {
                ProgressHelper.HideProgress(_layoutView);
                CPPopupManager.AlertRich(_layoutView,
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NoDataForExport),
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NoDataForExportMessage), null,
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok));
                return;
            }

            CompleteExportExcel(dashboard, data);
        }

        /// <summary>
        /// Called back when data only source widget data arrived and we were waiting for all data to export the dashboard
        /// </summary>
        /// <param name="dashboard">The dashboard that is about to be exported.</param>
        /// <param name="widgets">The list of widgets in the dashboard.</param>
        public void WidgetDataReceived(IDashboardDocument dashboard, CPList widgets)
        {
            // Acts only when ExportToFormat parked a format; arriving data and failed requests
            // both re-enter with continueWithErrors false, so a widget that failed leads to the
            // continue-or-cancel prompt.
            if (_waitingDataForExportFormat != null)
            {
                ExportDashboardData(dashboard, widgets, false, _waitingDataForExportFormat);
            }
        }

        /// <summary>
        /// Called back when data only source widget request failed and we were waiting for all data to export the dashboard
        /// </summary>
        /// <param name="dashboard">The dashboard that is about to be exported.</param>
        /// <param name="widgets">The list of widgets in the dashboard.</param>
        public void WidgetDataError(IDashboardDocument dashboard, CPList widgets)
        {
            if (_waitingDataForExportFormat != null)
            {
                ExportDashboardData(dashboard, widgets, false, _waitingDataForExportFormat);
            }
        }

        /// <summary>
        /// Triggers the exporting of the dashboard as raw data in the format provided
        /// </summary>
        /// <param name="dashboard">The dashboard that is about to be exported.</param>
        /// <param name="widgets">The list of widgets in the dashboard.</param>
        /// <param name="continueWithErrors">Boolean flag that indicates if wee should ignore detected errors when doing lazy loading of widget data.</param>
        /// <param name="exportFormat">The format used to export the dashboard</param>
        public void ExportDashboardData(IDashboardDocument dashboard, CPList widgets, bool continueWithErrors,
            string exportFormat)
        {
            // An empty widget list ends the export silently, before any progress is shown.
            if (widgets.Count == 0)
            {
                return;
            }

            ProgressHelper.ShowProgress(_layoutView, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Exporting), null,
                true, true);

            // Decides both the branch taken below and which widgets count in the error check: for
            // Excel, widgets that cannot be exported to Excel are ignored, so a failing text
            // widget does not trigger the prompt.
            bool excelExport = exportFormat.Equals(EngineConstants.ExportFormatExcel);
            if (
                !continueWithErrors && // lazy data loading can have errors and we need to ask the user if he wants to ignore those
                IsWidgetWithError(widgets, excelExport)
                )
            {
                // Progress is hidden before the prompt; "export anyway" calls this method again
                // with continueWithErrors true, which skips the check and shows progress again,
                // while cancel does nothing further.
                ProgressHelper.HideProgress(_layoutView);
                CPPopupManager.Ask(_layoutView, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ContinueExport),
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ContinueExportMessage),
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CancelExport),
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportAnyway),
                    _layoutView.CurrentTheme.AccentColor.Native,
                    null,
                    o =>
                    {
                        // Cancel
                    }, o =>
                    {
                        // Export despite errors
                        ExportDashboardData(dashboard, widgets, true,
                            exportFormat); // Retry the flow ignoring errors
                    });

                return;
            }

            if (excelExport)
            {
                ExportToExcel(dashboard, widgets);
            }
            else
            {
                ExportToFormat(dashboard, widgets, exportFormat);
            }
        }

        /// <summary>
        /// Exports the specified widget wrapper to excel.
        /// </summary>
        /// <param name="widgetWrapper">The widget wrapper.</param>
        public void ExportWidgetDataToExcel(WidgetWrapper widgetWrapper)
        {
            // Single-widget Excel export: one data object with its visualization always included,
            // the widget's own title and description, and the owning dashboard's global filters,
            // sent through ExportUtility rather than the layout view.
            Widget widget = widgetWrapper.Widget;
            ProgressHelper.ShowProgress(_layoutView, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Exporting), null,
                true, true);
            CPList widgets = new CPList();
            widgets.Add(GetExcelExportDataForWidget(widgetWrapper));
            var objectToExport = new RPExportDashboardObject(EngineConstants.ExportFormatExcel,
                widget.Title,
                widget.Description, widgets, widgetWrapper._dashboard.GlobalFilters)
            {
                IncludeVisualizationExcel = RPExportDashboardObjectBase.INCLUDEVISUALIZATION_INCLUDE,
                UserLanguage = NativeDataLayerUtility.GetUserLanguage()
            };

            // closeBlock only hides progress; it is passed as the completion handler, and the
            // cancel handler reuses it before posting a message, which it does only while a root
            // view still exists.
            ExecutionBlock closeBlock = new ExecutionBlock(() => { ProgressHelper.HideProgress(_layoutView); });

            ExecutionBlock cancelCallback = new ExecutionBlock(() =>
            {
                closeBlock.Invoke();
                if (RVUtility.RootView(ContextId) != null)
                    CPPopupManager.NotifyErrorMessage(
                        _layoutView,
                        NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportCancel));
            });
            ExportUtility.ExportDashboardData(_layoutView, objectToExport, closeBlock, cancelCallback);
        }


        /// <summary>
        /// Triggers the export of the dashboard visual into a particular <see cref="!:DilDashboardExportFormat"/>. <br />
        /// Captures the full dashboard in scrolled slices and every widget on its own, then builds the export object.
        /// </summary>
        /// <param name="dashboard">The dashboard that is about to be exported.</param>
        /// <param name="widgets">The list of widgets in the dashboard.</param>
        /// <param name="exportFormat">The output format requested for this export.</param>
        public void ExportToFormat(IDashboardDocument dashboard, CPList widgets, string exportFormat)
        {
            // If widget data is still loading, the format is parked and a "fetching data" progress
            // is shown whose cancel block clears the parked format, so later data arrivals do not
            // restart the export. Progress stays on screen until WidgetDataReceived or
            // WidgetDataError re-enters.
            if (!_layoutView.IsWidgetDataLoaded())
            {
                _waitingDataForExportFormat = exportFormat;
                ProgressHelper.ShowProgress(
                    _layoutView,
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FetchingData),
                    new ExecutionBlock(() =>
                    {
                        ProgressHelper.HideProgress(_layoutView);
                        _waitingDataForExportFormat = null;
                    }),
                    true,
                    true);

                return;
            }

            // Clearing the parked format here keeps later data callbacks from starting a second
            // export.
            _waitingDataForExportFormat = null;

            ProgressHelper.ShowProgress(
                _layoutView,
                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Exporting),
                null,
                true,
                true);

            // Pre-filled with nulls so each widget task can store its result at its own index;
            // widgetTitles is instead appended in task order, which matches widget order only
            // because the tasks run serially.
            CPList widgetsData = ExportUtility.CreateListFilledWithNulls(widgets.Count);
            CPList widgetTitles = new CPList();
            CPList fullDashboardCaptures = new CPList();

            CPList serialTasks = new CPList();
            
            // Content height comes from a throwaway full-dashboard export view (index -1) and is
            // truncated to a whole number by the int cast.
            double slideHeight = (int) _layoutView.CreateDashboardViewForExport(new CPViewBase(ContextId), exportFormat, -1).GetFlowLayoutContentHeight();

            double currentScroll = 0;
            // The slice step is the capture height densified for the device. The loop always adds
            // at least one slice, and a slice that would run past the bottom is pulled back to end
            // exactly at it. Example: height 1000 and step 400 give scrolls 0 and 400, then 800
            // would reach 1200, so it becomes 600. The next value, 1000, stops the loop, leaving
            // slices at 0, 400 and 600.
            double scrollDelta = NativeUIUtility.Utility().Densify(ExportUtility.CAPTURE_HEIGHT);
            do
            {
                serialTasks.Add(CreateFullDashboardViewWScrollTask(currentScroll, exportFormat, fullDashboardCaptures));
                currentScroll += scrollDelta;
                if (currentScroll < slideHeight && currentScroll + scrollDelta > slideHeight)
                {
                    currentScroll = slideHeight - scrollDelta;
                }
            } while (currentScroll < slideHeight);
            
            // Widget tasks are queued after all slice tasks, one per widget index, so widget
            // captures begin only once every slice is captured.
            for (var i = 0; i < widgets.Count; i++)
            {
                serialTasks.Add(CreateExportSingleWidgetTask(exportFormat, i, widgetsData, widgetTitles));
            }

            // Tasks run one after another; FinishSlidesExport runs only after the last task has
            // called back.
            ExecuteBlock(serialTasks, 0,
                new ExecutionBlock(() =>
                {
                    FinishSlidesExport(dashboard, widgetsData, fullDashboardCaptures, exportFormat);
                }));

        }

        public void Unload()
        {
            _timerSupport.Unload();
        }

        /// <summary>
        /// Each task builds a single-widget export view inside a temporary container attached to
        /// the layout view, then defers to a later main-thread turn before capturing it. The
        /// container is detached again once the capture arrives.
        /// </summary>
        private CallbackBlock CreateExportSingleWidgetTask(string exportFormat, int i, CPList widgetsData, CPList
            widgetTitles)
        {
            return callback =>
            {
                CPViewBase container = new CPViewBase(ContextId);
                _layoutView.AddSubview(container);
                DashboardLayoutView singleWidgetDashboard =
                    _layoutView.CreateDashboardViewForExport(container, exportFormat, i);
                WidgetWrapper widgetWrapper = singleWidgetDashboard.GetWidget(0);
                _timerSupport.RunLaterOnMainThread(0, new ExecutionBlock(() =>
                {
                    // The title is appended at this point, so reading widgetTitles[i] below relies
                    // on each earlier task having appended exactly one title.
                    ExportUtility.AddTitle(widgetTitles, widgetWrapper.Widget.Title, false, false);
                    Widget widget = widgetWrapper.Widget;
                    singleWidgetDashboard.GetViewForWidgetWithId(widget.Id);
                    CaptureWhenReady(singleWidgetDashboard, (capture) =>
                    {
                        ((CPViewBase)container.GetParent()).RemoveSubview(container);
                        // Grid and pivot widgets export as tabular entries that also carry their
                        // data table; every other type exports as a chart with only the captured
                        // image and a null table.
                        RPExportDataObjectType type =
                            (widgetWrapper.WidgetType == VisualizationType.Grid ||
                             widgetWrapper.WidgetType == VisualizationType.Pivot)
                                ? RPExportDataObjectType.TABULAR
                                : RPExportDataObjectType.CHART;
                        IDataTable table = type == RPExportDataObjectType.TABULAR
                            ? GetExportableDataTable(widgetWrapper)
                            : null;
                        // The result is stored at the widget's own index, and then the callback
                        // lets the chain move on to the next task.
                        widgetsData[i] = new RPExportDataObject(
                            type,
                            (string) widgetTitles[i],
                            table,
                            NativeImageUtility.ConvertImageToBitmap(
                                (BitmapSource) capture));
                        callback();
                    });
                }));
            };
        }

        /// <summary>
        /// Builds a full-dashboard export view scrolled to this slice's offset, which was copied
        /// when the task was created; offset 0 needs no scroll.
        /// </summary>
        private CallbackBlock CreateFullDashboardViewWScrollTask(double currentScroll, string exportFormat,
            CPList fullDashboardCaptures)
        {
            return callback =>
            {
                CPViewBase container = new CPViewBase(ContextId);
                _layoutView.AddSubview(container);
                DashboardLayoutView fullDashboardViewWScroll =
                    _layoutView.CreateDashboardViewForExport(container, exportFormat, -1);
                if (currentScroll > 0)
                {
                    fullDashboardViewWScroll.ScrollTo(0, currentScroll);
                }

                _timerSupport.RunLaterOnMainThread(0, new ExecutionBlock(() =>
                {
                    CaptureWhenReady(fullDashboardViewWScroll, (capture) =>
                    {
                        ((CPViewBase)container.GetParent()).RemoveSubview(container);
                        // Captures are appended in task order, which is slice order because the
                        // tasks run serially.
                        fullDashboardCaptures.Add(capture);
                        callback();
                    });
                }));
            };
        }

        /// <summary>
        /// Recursive chain: each block receives a continuation that invokes the next index, and
        /// past the end the finish callback runs. An empty list finishes at once, and a block that
        /// never calls back stalls the chain.
        /// </summary>
        private static void ExecuteBlock(CPList blocksList, int i, ExecutionBlock finishCallback)
        {
            if (i < blocksList.Count)
            {
                ((CallbackBlock) blocksList[i]).Invoke(
                    new ExecutionBlock(() => { ExecuteBlock(blocksList, i + 1, finishCallback); }));
            }
            else
            {
                finishCallback();
            }
        }

        private void FinishSlidesExport(IDashboardDocument dashboard, CPList widgetsData,
            CPList fullDashboardCaptures, string exportFormat)
        {
            // Captures finish asynchronously, so the view may be gone by now; in that case the
            // export is dropped here.
            if (_layoutView == null || _layoutView.IsUnloaded)
            {
                return;
            }

            string dashboardOwner = dashboard.CreatedByName;
            string revealBIUrl = RVUtility.RevealBiIO;
            string userLanguage = NativeDataLayerUtility.GetUserLanguage();

            // Each full-dashboard slice becomes an image-only chart entry. With more than one
            // slice the titles are numbered from 1, such as "Sales (1)" and "Sales (2)", while a
            // single slice keeps the plain dashboard title.
            CPList forImagePurposesOnlyWidgetsData = new CPList();
            int fullDashboardCapturesCount = fullDashboardCaptures.Count;
            for (var i = 0; i < fullDashboardCapturesCount; i++)
            {
                forImagePurposesOnlyWidgetsData.Add(new RPExportDataObject(
                    RPExportDataObjectType.CHART,
                    dashboard.Title + (fullDashboardCapturesCount > 1 ? " (" + (i + 1) + ")" : ""),
                    null,
                    NativeImageUtility.ConvertImageToBitmap((BitmapSource) fullDashboardCaptures[i])));
            }

            // Per-widget data and slice images are packed together with the creator's name, the
            // RevealBiIO value and the user language, then handed to the layout view; progress is
            // hidden before that handoff.
            var objectToExport = new RPExportDashboardObject(
                exportFormat, dashboard.Title, dashboard.DescriptionText, widgetsData,
                dashboard.GlobalFilters,
                forImagePurposesOnlyWidgetsData, revealBIUrl, dashboardOwner, userLanguage);

            ProgressHelper.HideProgress(_layoutView);

            _layoutView.TriggerExportDashboardData(objectToExport);

            RVAnalyticsUtility.Instance(ContextId).LogExportedFormat(exportFormat);
        }
        #endregion

        #region Private Helpers
        /// <summary>
        /// Indicates if the widget has an error. <br />
        /// It can optionally only look for errors in widgets that support "Export to Excel".
        /// </summary>
        /// <param name="widgets">The collection of widget wrappers.</param>
        /// <param name="exportToExcel">Flag that indicates if only the widgets than can be exported to Excel should be considered.</param>
        /// <returns>A boolean flag indicating if the widget wrappers collection has at least one widget with an error</returns>
        public bool IsWidgetWithError(CPList widgets, bool exportToExcel)
        {
            // Returns on the first widget in scope that has an error; an empty list, or one where
            // every widget is skipped, gives false.
            for (int i = 0; i < widgets.Count; i++)
            {
                WidgetWrapper wrapper = (WidgetWrapper) widgets[i];
                if (exportToExcel && !WidgetSupportsExportToExcel(wrapper))
                {
                    continue;
                }

                if (wrapper.Error != null)
                {
                    return true;
                }
            }

            return false;
        }

        private void CompleteExportExcel(IDashboardDocument dashboard, CPList data)
        {
            // Clears any parked format so that later data callbacks cannot restart an export.
            _waitingDataForExportFormat = null;

            ExecutionBlock cancelledBlock = new ExecutionBlock(() =>
            {
                ProgressHelper.HideProgress(_layoutView);
                _waitingDataForExportFormat = null;
                CPPopupManager.NotifyErrorMessage(RVUtility.RootView(ContextId),
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportCancel));
            });

            // Progress is shown with a cancel handler and hidden again right after; that handler
            // hides progress and then runs cancelledBlock, which hides it once more and clears the
            // parked format.
            ProgressHelper.ShowProgress(_layoutView, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Exporting),
                new ExecutionBlock(() =>
                {
                    ProgressHelper.HideProgress(_layoutView);
                    cancelledBlock();
                }), false, true);

            ProgressHelper.HideProgress(_layoutView);

            string exportFormat = EngineConstants.ExportFormatExcel;
            // Only the Excel entries are sent, with no slice images, and the user language is set
            // afterwards on the object.
            RPExportDashboardObject objectToExport = new RPExportDashboardObject(exportFormat,
                dashboard.Title, dashboard.DescriptionText, data, dashboard.GlobalFilters);

            objectToExport.UserLanguage = NativeDataLayerUtility.GetUserLanguage();

            _layoutView.TriggerExportDashboardData(objectToExport);

            RVAnalyticsUtility.Instance(ContextId).LogExportedFormat(exportFormat);
        }

        private RPExportDataObject GetExcelExportDataForWidget(WidgetWrapper widgetWrapper)
        {
            Widget widget = widgetWrapper.Widget;

            // Every Excel entry is tabular with no image; chart metadata travels alongside the
            // data: the title only when it is visible, the theme's series colors in order, and the
            // visualization settings.
            var rpWidget = new RPExportDataObject(RPExportDataObjectType.TABULAR, widget.Title,
                GetExportableDataTable(widgetWrapper), null);
            rpWidget.Chart = new RPExportChartObject();
            if (widgetWrapper.Widget.IsTitleVisible)
            {
                rpWidget.Chart.Title = widget.Title;
            }

            rpWidget.Chart.SeriesColors = new CPList();
            var theme = DashboardThemeManager.Manager(ContextId).GetTheme(widgetWrapper.ThemeId);
            for (int i = 0; i < theme.ChartColors.Length; i++)
            {
                rpWidget.Chart.SeriesColors.Add(theme.ChartColors[i]);
            }

            rpWidget.Chart.VisualizationSettings = widgetWrapper.Widget.VisualizationSettings;

            // Per-spec extras: composite charts record how many fields belong to the first chart;
            // scatter charts take the axis captions from the first X and first Y field; sparklines
            // read labels and colors as set out below.
            if (widgetWrapper.Widget.VisualizationDataSpec is CompositeChartVisualizationDataSpec)
            {
                CompositeChartVisualizationDataSpec viz =
                    (CompositeChartVisualizationDataSpec) widgetWrapper.Widget.VisualizationDataSpec;
                rpWidget.Chart.CompositeChart1FieldsCount = viz.Chart1.Count;
            }
            else if (widgetWrapper.Widget.VisualizationDataSpec is ScatterVisualizationDataSpec)
            {
                var viz = (ScatterVisualizationDataSpec) widgetWrapper.Widget.VisualizationDataSpec;
                rpWidget.Chart.XAxisTitle = viz.XAxis[0].DisplayCaption;
                rpWidget.Chart.YAxisTitle = viz.YAxis[0].DisplayCaption;
            }
            else if (widgetWrapper.Widget.VisualizationDataSpec is SparklineVisualizationDataSpec)
            {
                var vizSettings = (SparklineVisualizationSettings) widgetWrapper.Widget.VisualizationSettings;
                var wrapperData = widgetWrapper.Data;
                var virtualTable = wrapperData?.Table;
                // Sparkline labels come from the last column of the virtual table and, when a
                // difference is shown, from the second-to-last column; the green and red colors
                // are band colors taken from the widget's theme.
                if (virtualTable != null && virtualTable is SparklinesVirtualTable)
                {
                    rpWidget.Chart.SparklineNoticeText =
                        virtualTable.GetColumn(virtualTable.ColumnCount - 1).Label;
                    if (vizSettings.ShowDifference)
                    {
                        rpWidget.Chart.SparklineDifferenceLabel =
                            virtualTable.GetColumn(virtualTable.ColumnCount - 2).Label;
                    }

                    rpWidget.Chart.SparklineGreenColor =
                        VisualizationHelper.ResolveBandColor(DashboardBandColorType.DIMENSIONORMEASUREGREEN,
                            theme);
                    rpWidget.Chart.SparklineRedColor =
                        VisualizationHelper.ResolveBandColor(DashboardBandColorType.DIMENSIONORMEASURERED,
                            theme);
                    rpWidget.Chart.SparklineColor =
                        theme
                            .NeutralColor; //We don't support widget level sparkline settings as these can be overriden in the backend, so we send through the default theme trend-color
                }
            }

            return rpWidget;
        }


        private static IDataTable GetExportableDataTable(WidgetWrapper widgetWrapper)
        {
            // Order matters: a widget with an error exports a placeholder error table even if it
            // holds data, a widget without data gives null, and sparkline virtual tables are
            // unwrapped to their underlying table.
            if (widgetWrapper.Error != null)
            {
                return ExportUtility.CreateErrorDataTable();
            }

            if (widgetWrapper.Data == null)
            {
                return null;
            }

            IDataTable table = widgetWrapper.Data.Table;
            if (table is SparklinesVirtualTable)
            {
                table = ((SparklinesVirtualTable)table).GetUnderlyingDataTable();
            }

            return table;
        }

        /// <summary>
        /// Widgets with a text-box or resource data spec, and any wrapper that has a Resource, are
        /// excluded from Excel; every other widget is accepted.
        /// </summary>
        private static bool WidgetSupportsExportToExcel(WidgetWrapper widgetWrapper)
        {
            Widget widget = widgetWrapper.Widget;
            // Text widgets cannot be exported as an Excel file, although exporting as Reveal or Image is perfectly valid		
            if (widget.DataSpec is TextBoxDataSpec || widget.DataSpec is ResourceDataSpec || widgetWrapper.Resource != null)
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// The capture is taken only after PrepareForCapture has flushed the widgets and the
        /// readiness poll has finished or given up.
        /// </summary>
        internal void CaptureWhenReady(DashboardLayoutView view, ObjectBlock success)
        {
            PrepareForCapture(view, () =>
            {
                view.Capture(success);
            });
        }

        private void PrepareForCapture(DashboardLayoutView view, ExecutionBlock callback)
        {
            // Deferred by one main-thread turn; widgets that have data and a ready visualization
            // are flushed, and readiness polling starts one turn after that with a retry count of
            // 0.
            _timerSupport.RunLaterOnMainThread(0, new ExecutionBlock(() =>
            {
                CPList widgetWrappers = view.GetWidgets();
                for (int i = 0; i < widgetWrappers.Count; i++)
                {
                    WidgetWrapper widgetWrapper = (WidgetWrapper) widgetWrappers[i];
                    WidgetView widgetView = view.GetViewForWidgetWithId(widgetWrapper.Widget.Id);
                    if (widgetView != null && widgetWrapper.Data != null && widgetView.IsVisualizationReadyToRender())
                    {
                        widgetView.FlushViz();
                    }
                }

                _timerSupport.RunLaterOnMainThread(0, new ExecutionBlock(() =>
                {
                    DetectReadyToCapture(view, callback, 0);
                }));
            }));
        }

        private void DetectReadyToCapture(DashboardLayoutView view, ExecutionBlock callback, int retryCount)
        {
            // The view counts as ready when every widget view found is ready; a widget with no
            // view does not hold the capture back.
            bool ready = true;
            CPList widgetWrappers = view.GetWidgets();
            for (int i = 0; i < widgetWrappers.Count; i++)
            {
                WidgetView widgetView =
                    view.GetViewForWidgetWithId(((WidgetWrapper) widgetWrappers[i]).Widget.Id);
                if (widgetView != null && !widgetView.IsVisualizationReadyToRender())
                {
                    ready = false;
                    break;
                }
            }

            // Checks run every 0.2 time units, and the poll gives up once retryCount exceeds 100,
            // that is after 101 retries of about 0.2 each, roughly the 20 seconds named in the log
            // message.
            if (ready || retryCount > 100)
            {
                // give up, wait no longer than 20 seconds
                if (!ready)
                {
                    LoggerFactory.Instance.GetLogger().Info(
                        "Waited 20 seconds for all widgets to become ready. Capturing as is.");
                }

                // After any wait, every widget that has data is flushed again whether or not it is
                // ready, while the first pass flushed only the ready ones.
                if (retryCount > 0) // if it was ready we have already done this
                {
                    for (int i = 0; i < widgetWrappers.Count; i++)
                    {
                        WidgetWrapper widgetWrapper = (WidgetWrapper) widgetWrappers[i];
                        WidgetView widgetView = view.GetViewForWidgetWithId(widgetWrapper.Widget.Id);
                        if (widgetView != null && widgetWrapper.Data != null)
                        {
                            widgetView.FlushViz();
                        }
                    }
                }

                // If the view was ready on the first check, the callback runs on the next turn;
                // after any wait it is delayed by 1 instead of 0.
                _timerSupport.RunLaterOnMainThread(retryCount == 0 ? 0 : 1, callback);
            }
            else
            {
                // Not ready yet: check again after 0.2 with the retry count increased by one.
                _timerSupport.RunLaterOnMainThread(0.2, new ExecutionBlock(() =>
                {
                    DetectReadyToCapture(view, callback, retryCount + 1);
                }));
            }
        }
        #endregion
    }
}
