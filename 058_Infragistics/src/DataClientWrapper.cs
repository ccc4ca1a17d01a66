/*
 * Implements IDataClient by forwarding every call to an inner client, so it can stand in wherever
 * that client is expected. CreateWidget and GetFilterSchema replace the caller's success callback
 * with a wrapper. That wrapper first hands the result to the optional DashboardViewDelegate
 * through its FieldsInitializing overloads, then passes the same object on. Every other member
 * passes its arguments, callbacks and returned TaskHandle straight through, so timing, threading
 * and cancellation are whatever the inner client provides. Error callbacks are never wrapped, so
 * the delegate is only called on success.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using System;
using System.Collections.Generic;

namespace Infragistics {
    /// <summary>
    /// This is a replacement for the LegacyDataClient that we used, which can provide a 
    /// second level of callbacks into customer code
    /// </summary>
    public class DataClientWrapper : IDataClient {

        /// <summary>
        /// The client that does all real work; it must not be null, since every member dereferences
        /// it and the constructor stores it without checking.
        /// </summary>
        private IDataClient _innerDataClient;
        /// <summary>
        /// May be null; CreateWidget and GetFilterSchema check for that.
        /// </summary>
        private DashboardViewDelegate _delegate;

        /// <summary>
        /// Both arguments are kept for the wrapper's lifetime; passing null for del makes every
        /// member a plain pass-through.
        /// </summary>
        public DataClientWrapper(IDataClient innerDataClient, DashboardViewDelegate del) {
            this._innerDataClient = innerDataClient;
            this._delegate = del;
        }

        public TaskHandle CreateWidget(IDashboardDocument dashboard, BaseDataSourceItem dataSourceItem, TabularDataSpec dataSpec, int expiration, ObjectBlock success, DataLayerErrorBlock error) {
            // Any changes FieldsInitializing makes to the widget are visible to success, because
            // the same Widget instance is passed on.
            return _innerDataClient.CreateWidget(dashboard, dataSourceItem, dataSpec, expiration, (ObjectBlock)(obj => {
                // The inner client's result is cast to Widget; a result of another type throws
                // InvalidCastException inside this callback, and success is not reached.
                Widget w = (Widget)obj;

                if (_delegate != null) {
                    _delegate.FieldsInitializing(dashboard, w);
                }

                // Reached whether or not a delegate is set, with the widget the inner client
                // produced.
                success(w);
            }), error);
        }
        /// <summary>
        /// Unlike most members this returns nothing, so its result arrives only through notify or
        /// errorBlock.
        /// </summary>
        public void GetCachedResourceDate(BaseDataSource ds, BaseDataSourceItem dsItem, ObjectBlock notify, DataLayerErrorBlock errorBlock) {
            _innerDataClient.GetCachedResourceDate(ds, dsItem, notify, errorBlock);
        }

        public TaskHandle GetDeletionDependencies(Widget widget, string name, DashboardElementType type, ListBlock handler, ObjectBlock errorHandler) {
            return _innerDataClient.GetDeletionDependencies(widget, name, type, handler, errorHandler);
        }

        public TaskHandle GetDimensionElementPath(BaseDataSource ds, BaseDataSourceItem dsItem, DateTime? schemaVersion, XmlaDimensionElement element, ObjectBlock handler, ObjectBlock errorHandler) {
            return _innerDataClient.GetDimensionElementPath(ds, dsItem, schemaVersion, element, handler, errorHandler);
        }

        public TaskHandle GetCubeInfo(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, Action<XmlaCubeInfo> handler, DataLayerErrorBlock errorHandler) {
            return _innerDataClient.GetCubeInfo(dataSource, dataSourceItem, handler, errorHandler);
        }

        public TaskHandle GetDimensions(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, DateTime? schemaVersion, ListBlock success, DataLayerErrorBlock errorHandler) {
            return _innerDataClient.GetDimensions(dataSource, dataSourceItem, schemaVersion, success, errorHandler);
        }

        public TaskHandle GetFilterFieldValues(Widget widget, IDashboardDocument dashboard, string fieldName, bool isQuickFilter, ObjectBlock dataReady, DataLayerErrorBlock dataError) {
            return _innerDataClient.GetFilterFieldValues(widget, dashboard, fieldName, isQuickFilter, dataReady, dataError);
        }

        public TaskHandle GetFilterSchema(IDashboardDocument db, BaseDataSourceItem dsItem, bool forceRefresh, ObjectBlock dataReady, DataLayerErrorBlock dataError) {
            // The schema result is treated as a List<Field>. The delegate gets that list along
            // with the dashboard and data source item, and the identical list instance then goes
            // to dataReady. So fields it adds, removes or edits are exactly what the caller
            // receives.
            return _innerDataClient.GetFilterSchema(db, dsItem, forceRefresh, (ObjectBlock)(w => {
                List<Field> fields = (List<Field>)w;

                if (_delegate != null) {
                    _delegate.FieldsInitializing(fields, db, dsItem);
                }

                // The delegate has already run at this point, so it is notified even for callers
                // that pass no dataReady.
                if (dataReady != null) {
                    dataReady(fields);


                }
            }), dataError);
        }

        public TaskHandle GetGlobalFilterData(GlobalFilterDataRequest request, ObjectBlock dataReady, DataLayerErrorBlock dataError) {
            return _innerDataClient.GetGlobalFilterData(request, dataReady, dataError);
        }

        public TaskHandle GetHierarchies(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, DateTime? schemaVersion, string elementUniqueName, ListBlock success, DataLayerErrorBlock errorHandler) {
            return _innerDataClient.GetHierarchies(dataSource, dataSourceItem, schemaVersion, elementUniqueName, success, errorHandler);
        }

        public TaskHandle GetHierarchyLevels(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, DateTime? schemaVersion, string elementUniqueName, ListBlock success, DataLayerErrorBlock errorHandler) {
            return _innerDataClient.GetHierarchyLevels(dataSource, dataSourceItem, schemaVersion, elementUniqueName, success, errorHandler);
        }

        public TaskHandle GetMeasures(BaseDataSource ds, BaseDataSourceItem dsItem, DateTime? schemaVersion, ListBlock handler, ObjectBlock errorHandler) {
            return _innerDataClient.GetMeasures(ds, dsItem, schemaVersion, handler, errorHandler);
        }

        public TaskHandle GetQuickFilterData(QuickFilterDataRequest request, ObjectBlock dataReady, DataLayerErrorBlock dataError) {
            return _innerDataClient.GetQuickFilterData(request, dataReady, dataError);
        }

        public TaskHandle GetSets(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, DateTime? schemaVersion, string elementUniqueName, ListBlock success, DataLayerErrorBlock errorHandler) {
            return _innerDataClient.GetSets(dataSource, dataSourceItem, schemaVersion, elementUniqueName, success, errorHandler);
        }

        /// <summary>
        /// Each of the five LoadDataForWidget overloads maps to the inner overload with the same
        /// parameter list and order; none of them involves the delegate.
        /// </summary>
        public TaskHandle LoadDataForWidget(WidgetWrapper proxy, DataLayerSuccessBlock notify, DataLayerErrorBlock errorBlock, int? maxRows) {
            return _innerDataClient.LoadDataForWidget(proxy, notify, errorBlock, maxRows);
        }

        public TaskHandle LoadDataForWidget(WidgetWrapper proxy, bool refresh, DataLayerSuccessBlock notify, DataLayerErrorBlock errorBlock) {
            return _innerDataClient.LoadDataForWidget(proxy, refresh, notify, errorBlock);
        }

        public TaskHandle LoadDataForWidget(WidgetWrapper proxy, bool refresh, DataLayerSuccessBlock notify, DataLayerErrorBlock errorBlock, int? maxRows) {
            return _innerDataClient.LoadDataForWidget(proxy, refresh, notify, errorBlock, maxRows);
        }

        public TaskHandle LoadDataForWidget(IDashboardDocument dashboard, Widget widget, int? maxRows, bool refresh, DataLayerWidgetSuccessBlock successBlock, DataLayerErrorBlock errorBlock) {
            return _innerDataClient.LoadDataForWidget(dashboard, widget, maxRows, refresh, successBlock, errorBlock);
        }

        public TaskHandle LoadDataForWidget(IDashboardDocument dashboard, WidgetWrapper proxy, int? maxRows, bool refresh, DataLayerWidgetSuccessBlock successBlock, DataLayerErrorBlock errorBlock) {
            return _innerDataClient.LoadDataForWidget(dashboard, proxy, maxRows, refresh, successBlock, errorBlock);
        }

        /// <summary>
        /// Void like GetCachedResourceDate; completion is reported only through notify or
        /// errorBlock.
        /// </summary>
        public void LoadResource(IDashboardDocument dashboard, Widget widget, bool refresh, ObjectBlock notify, DataLayerErrorBlock errorBlock) {
            _innerDataClient.LoadResource(dashboard, widget, refresh, notify, errorBlock);
        }

        public TaskHandle PreLoadDataForWidget(WidgetWrapper proxy, DataLayerSuccessBlock notify, DataLayerErrorBlock errorBlock) {
            return _innerDataClient.PreLoadDataForWidget(proxy, notify, errorBlock);
        }

        public TaskHandle SearchDimensionElements(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, DateTime? schemaVersion, bool showLevels, bool showSets, string searchTerm, ObjectBlock success, DataLayerErrorBlock errorHandler) {
            return _innerDataClient.SearchDimensionElements(dataSource, dataSourceItem, schemaVersion, showLevels, showSets, searchTerm, success, errorHandler);
        }

        /// <summary>
        /// originalData goes to the inner client untouched; the wrapper neither reads nor caches
        /// any loaded data.
        /// </summary>
        public TaskHandle LoadDataWithHighlightForWidget(IDashboardDocument dashboard, WidgetWrapper proxy, int? maxRows, bool refresh, IDataTableResult originalData, DataLayerHighlightedWidgetSuccessBlock successBlock, DataLayerErrorBlock errorBlock) {
            return _innerDataClient.LoadDataWithHighlightForWidget(dashboard, proxy, maxRows, refresh, originalData, successBlock, errorBlock);
        }
    }
}
