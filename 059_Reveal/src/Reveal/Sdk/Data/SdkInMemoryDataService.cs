/*
 * Serves in-memory data to the data layer by asking an IRVDataProvider for it. GetDataIterator and
 * GetSchema both rebuild an SDK in-memory item from the model data source and item, then start the
 * provider's task. When that task completes, its IRVInMemoryData goes to a Continue method that
 * calls either the success handler or the error handler. Each method returns a TaskHandle that
 * cancels the continuation.
 */
using System;
using System.Linq;

using Infragistics;
using Infragistics.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.XmlaConnector;
using Infragistics.ReportPlus.SharePointDataConnector;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Reveal.Sdk.Data
{
    internal class SdkInMemoryDataService : IInMemoryDataService
    {
        /// <summary>
        /// Supplied at construction; it is asked for data once per GetDataIterator or GetSchema
        /// call.
        /// </summary>
        IRVDataProvider _dataProvider;

        public SdkInMemoryDataService(IRVDataProvider provider)
        {
            _dataProvider = provider;
        }

        public TaskHandle GetDataIterator(IDataLayerContext context, IDataLayerUserContext userContext, BaseDataSource ds, BaseDataSourceItem dsItem, DataLayerObjectSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            try
            {
                // The item must be an RVInMemoryDataSourceItem; if it is not, or if GetData throws
                // synchronously, the catch reports the error and an empty TaskHandle is returned.
                var task = _dataProvider.GetData((RVInMemoryDataSourceItem)DataSourceUtility.CreateSdkDataSourceItem(dsItem, ds, null));

                var cts = new System.Threading.CancellationTokenSource();
                var token = cts.Token;
                // The continuation is registered with the token, so if the handle cancels it
                // before the provider task ends, it never runs and neither handler is called.
                task.ContinueWith(t =>
                {
                    // If the provider task faulted, the failure is reported through errorHandler.
                    if (t.IsFaulted)
                    {
                        errorHandler(ReportPlusError.CreateError(t.Exception.GetBaseException()));
                        return;
                    }
                    var res = t.Result;
                    ContinueGetIterator(res, handler, errorHandler);
                }, token);
                
                // Cancelling through this handle only stops the continuation; the provider's task
                // itself is given no token.
                var taskHandle = new Infragistics.ReportPlus.DataLayer.Api.TaskHandle(delegate ()
                {
                    if (token.CanBeCanceled)
                    {
                        cts.Cancel();
                    }
                });

                return taskHandle;
            }
            catch (Exception e)
            {
                errorHandler(ReportPlusError.CreateError(e));
            }
            return new TaskHandle();
        }

        /// <summary>
        /// Accepts only results implementing IRVInMemoryDataProvider, as RVInMemoryData does, and
        /// asks them for their row iterator; null and other implementations go to errorHandler.
        /// </summary>
        void ContinueGetIterator(IRVInMemoryData imData, DataLayerObjectSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            if (imData == null)
            {
                errorHandler(new ReportPlusError("No data provided"));
            }
            else if (imData is IRVInMemoryDataProvider)
            {
                handler(((IRVInMemoryDataProvider)imData).GetDataIterator());
            }
            else
            {
                errorHandler(new ReportPlusError("Invalid data returned from IRVDataProvider"));
            }
        }

        /// <summary>
        /// Same flow as GetDataIterator, except that the provider result is asked for its column
        /// schema.
        /// </summary>
        public TaskHandle GetSchema(IDataLayerContext context, IDataLayerUserContext userContext, BaseDataSource ds, BaseDataSourceItem dsItem, DataLayerSchemaSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            try
            {
                var task = _dataProvider.GetData((RVInMemoryDataSourceItem)DataSourceUtility.CreateSdkDataSourceItem(dsItem, ds, null));

                var cts = new System.Threading.CancellationTokenSource();
                var token = cts.Token;
                task.ContinueWith(t =>
                {
                    if (t.IsFaulted)
                    {
                        errorHandler(ReportPlusError.CreateError(t.Exception.GetBaseException()));
                        return;
                    }
                    var res = t.Result;
                    ContinueGetSchema(res, handler, errorHandler);
                }, token);

                var taskHandle = new Infragistics.ReportPlus.DataLayer.Api.TaskHandle(delegate ()
                {
                    if (token.CanBeCanceled)
                    {
                        cts.Cancel();
                    }
                });

                return taskHandle;
            }
            catch (Exception e)
            {
                errorHandler(ReportPlusError.CreateError(e));
            }
            return new TaskHandle();
        }

        void ContinueGetSchema(IRVInMemoryData imData, DataLayerSchemaSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            if (imData == null)
            {
                errorHandler(new ReportPlusError("No data provided"));
            }
            else if (imData is IRVInMemoryDataProvider)
            {
                // For RVInMemoryData, GetTableSchema maps each column type through
                // DataSourceUtility.ConvertToDashboardDataType, so an unmatched type becomes
                // String.
                handler(((IRVInMemoryDataProvider)imData).GetTableSchema());
            }
            else
            {
                errorHandler(new ReportPlusError("Invalid data returned from IRVDataProvider"));
            }
        }
    }
}
