/*
 * Adapts the task-based IDataSourceBrowserSupportClient to the callback-style
 * IMetadataProviderNativeClient. Each forwarding method starts a client task and attaches a
 * continuation on the synchronization context current at call time. A faulted task is wrapped by
 * ReportPlusError.CreateError and sent to the error handler; a completed one goes to the success
 * handler. List results are converted with NativeDataLayerUtility.NativeListToCPList, while single
 * objects are passed as they are. Every forwarding method except GetProviderMetadata identifies
 * the data source by dataSource.Id.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using System;
using System.Threading.Tasks;

namespace Infragistics
{
    public class MetadataProviderNativeClientAdapter : IMetadataProviderNativeClient
    {
        /// <summary>
        /// Fixed per adapter by the factory and used only by GetProviderMetadata.
        /// </summary>
        private readonly string providerKey;
        private readonly IDataSourceBrowserSupportClient dataSourceBrowserSupportClient;

        public MetadataProviderNativeClientAdapter(string providerKey, IDataSourceBrowserSupportClient dataSourceBrowserSupportClient)
        {
            this.providerKey = providerKey;
            this.dataSourceBrowserSupportClient = dataSourceBrowserSupportClient;
        }

        public TaskHandle GetAdditionalMetadata(BaseDataSource dataSource, string parameter, AccountMetadata accountMetadata, ObjectBlock handler, ObjectBlock errorHandler)
        {
            throw new Exception("not yet implemented");
        }

        public TaskHandle GetChildren(BaseDataSource dataSource, MetadataItem metadataItem, bool forceRefresh, ObjectBlock handler, ObjectBlock errorHandler)
        {
            TaskHandle th = new TaskHandle();
            dataSourceBrowserSupportClient
                .GetChildren(dataSource.Id, metadataItem, forceRefresh)
                .ContinueWith(task =>
                {
                    // Faults are checked first. A cancelled task matches neither branch, so
                    // neither handler is called.
                    if (task.IsFaulted)
                    {
                        errorHandler(ReportPlusError.CreateError(task.Exception));
                    }
                    else if (task.Status == TaskStatus.RanToCompletion)
                    {
                        handler(NativeDataLayerUtility.NativeListToCPList(task.Result));
                    }
                }, TaskScheduler.FromCurrentSynchronizationContext());
            return th;
        }

        /// <summary>
        /// Forwards with forceRefresh set to false.
        /// </summary>
        public TaskHandle GetChildren(BaseDataSource dataSource, MetadataItem metadataItem, ObjectBlock handler, ObjectBlock errorHandler)
        {
            return GetChildren(dataSource, metadataItem, false, handler, errorHandler);
        }

        public TaskHandle GetParameters(BaseDataSource dataSource, MetadataItem metadataItem, ObjectBlock handler, ObjectBlock errorHandler)
        {
            TaskHandle th = new TaskHandle();
            dataSourceBrowserSupportClient
                .GetParameters(dataSource.Id, metadataItem.DataSourceItem)
                .ContinueWith(task =>
                {
                    if (task.IsFaulted)
                    {
                        errorHandler(ReportPlusError.CreateError(task.Exception));
                    }
                    else if (task.Status == TaskStatus.RanToCompletion)
                    {
                        handler(NativeDataLayerUtility.NativeListToCPList(task.Result));
                    }
                }, TaskScheduler.FromCurrentSynchronizationContext());
            return th;
        }

        public TaskHandle GetParameterValues(BaseDataSource dataSource, BaseDataSourceItem dsItem, string parameterName, CPList parametersContext, ObjectBlock handler, ObjectBlock errorHandler)
        {
            throw new Exception("not yet implemented");
        }

        public TaskHandle GetProviderMetadata(ObjectBlock handler, ObjectBlock errorHandler)
        {
            TaskHandle th = new TaskHandle();
            dataSourceBrowserSupportClient
                .GetProviderMetadata(providerKey)
                .ContinueWith(task =>
                {
                    if (task.IsFaulted)
                    {
                        errorHandler(ReportPlusError.CreateError(task.Exception));
                    }
                    else if (task.Status == TaskStatus.RanToCompletion)
                    {
                        // Provider metadata is a single object, so no list conversion is applied.
                        handler(task.Result);
                    }
                }, TaskScheduler.FromCurrentSynchronizationContext());
            return th;
        }

        public TaskHandle GetRoot(BaseDataSource dataSource, ObjectBlock success, DataLayerErrorBlock errorHandler)
        {
            TaskHandle th = new TaskHandle();
            dataSourceBrowserSupportClient
                .GetRoot(dataSource.Id)
                .ContinueWith(task =>
                {
                    if (task.IsFaulted)
                    {
                        errorHandler(ReportPlusError.CreateError(task.Exception));
                    }
                    else if (task.Status == TaskStatus.RanToCompletion)
                    {
                        // This error handler is a DataLayerErrorBlock, unlike the ObjectBlock
                        // handlers of the other methods.
                        success(task.Result);
                    }
                }, TaskScheduler.FromCurrentSynchronizationContext());
            return th;
        }

        public TaskHandle ProcessCloudFileItem(BaseDataSource dataSource, CloudFile cloudFile, ObjectBlock success)
        {
            throw new NotImplementedException();
        }
    }
}
