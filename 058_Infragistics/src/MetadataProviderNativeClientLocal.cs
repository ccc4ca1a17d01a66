/*
 * Serves metadata requests from a data layer that runs in the same process. The constructor uses
 * one context id to resolve a data-layer context, a metadata provider picked by provider key, and
 * a local account manager. Each request method builds a request stamped with that id and hands it
 * to the provider. Provider lists are copied into CPList collections. Results and errors mostly
 * reach the caller's blocks through ExecuteOnMainThread. Asynchronous provider calls return the
 * provider's own TaskHandle, and calls answered synchronously return a new TaskHandle after the
 * result has been delivered or queued.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Providers;
using System.Collections.Generic;
using Api = Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public class MetadataProviderNativeClientLocal : IMetadataProviderNativeClient
    {
        /// <summary>
        /// Chosen once in the constructor from the provider key; every request method forwards to
        /// it together with Context.
        /// </summary>
        private Api.IMetadataProvider MetadataProvider { get; set; }
        private IDataLayerContext Context { get; set; }
        /// <summary>
        /// Read only by GetAdditionalMetadata, to turn account metadata into the authentication
        /// info the request carries.
        /// </summary>
        private AccountManagerLocal _accountManager;
        
        /// <summary>
        /// Stamped onto every request's Context.ApplicationContextId before the request goes to the
        /// provider.
        /// </summary>
        private string _contextId;

        public MetadataProviderNativeClientLocal(string contextId, string providerKey)
        {
            _contextId = contextId;
            Context = DataLayerContextManager.Context(contextId);
            MetadataProvider = DataLayerService.GetMetadataProvider(Context, providerKey);
            // The direct cast throws InvalidCastException if the service provider returns a
            // different account manager type for this context.
            _accountManager = (AccountManagerLocal)ServiceProvider.GetAccountManagerLocal(contextId);
        }

        public TaskHandle GetChildren(BaseDataSource dataSource, MetadataItem metadataItem, ObjectBlock handler, ObjectBlock errorHandler)
        {
            // Same as the overload below with forceRefresh set to false.
            return GetChildren(dataSource, metadataItem, false, handler, errorHandler);
        }

        public TaskHandle GetChildren(BaseDataSource dataSource, MetadataItem metadataItem, bool forceRefresh, ObjectBlock handler, ObjectBlock errorHandler)
        {
            MetadataProviderChildrenRequest request = new MetadataProviderChildrenRequest(dataSource, metadataItem, forceRefresh);
            request.Context.ApplicationContextId = _contextId;

            // The provider's list is copied element by element into a new CPList before queuing.
            // An empty provider list still calls the handler, with an empty CPList.
            return MetadataProvider.GetChildren(Context, request, metadataItemList =>
            {
                CPList metadataList = new CPList();
                for(int i=0; i<metadataItemList.Count; i++)
                {
                    metadataList.Add(metadataItemList[i]);
                }
                ExecuteOnMainThread(handler, metadataList);
            }, error =>
            {
                ExecuteOnMainThread(errorHandler, error);
            });
        }

        public TaskHandle GetAdditionalMetadata(BaseDataSource dataSource, string parameter, AccountMetadata accountMetadata,ObjectBlock handler, ObjectBlock errorHandler)
        {
            // Credentials are resolved before the request is built, so the provider receives
            // authentication info rather than the raw account metadata.
            var authenticationInfo = _accountManager.GetAuthenticationInfo(accountMetadata);
            MetadataProviderAdditionalMetadataRequest request = new MetadataProviderAdditionalMetadataRequest(dataSource, authenticationInfo, parameter);
            request.Context.ApplicationContextId = _contextId;

            return MetadataProvider.GetAdditionalMetadataItems(Context, request, metadataItemList =>
            {
                CPList metadataList = new CPList();
                for(int i=0; i<metadataItemList.Count; i++)
                {
                    metadataList.Add(metadataItemList[i]);
                }
                ExecuteOnMainThread(handler, metadataList);
            }, error =>
            {
                ExecuteOnMainThread(errorHandler, error);
            });
        }

        public TaskHandle GetFromResource(ResourceItemMetadata resourceItemMetadata, ObjectBlock handler, ObjectBlock errorHandler)
        {
            MetadataProviderResourceRequest request = new MetadataProviderResourceRequest(resourceItemMetadata);
            request.Context.ApplicationContextId = _contextId;

            // Runs synchronously. An error goes to the error callback through the provided block,
            // and the success handler below is then not queued.
            var failed = false;
            // The error lambda captures failed and sets it. The flag is checked only after the
            // call returns, so one request never queues both handler and errorHandler.
            var item = MetadataProvider.GetFromResource(Context, request, error => 
            {
                failed = true;
                ExecuteOnMainThread(errorHandler, error);
            });

            if (!failed)
            {
                ExecuteOnMainThread(handler, item);
            }

            // The handle is created without a cancel action because the work has already finished
            // by this point.
            return new TaskHandle();
        }

        public TaskHandle GetGroupInfo(string groupId, ObjectBlock handler, ObjectBlock errorHandler)
        {
            // GetGroupInfo and GetIcon answer synchronously and never call errorHandler. An
            // exception thrown by the provider propagates straight to the caller instead.
            var groupMetadata = MetadataProvider.GetGroupInfo(Context, groupId);
            ExecuteOnMainThread(handler, groupMetadata);
            return new TaskHandle();
        }

        public TaskHandle GetIcon(string iconId, ObjectBlock handler, ObjectBlock errorHandler)
        {
            var icon = MetadataProvider.GetIcon(Context, iconId);
            ExecuteOnMainThread(handler, icon);
            return new TaskHandle();
        }

        public TaskHandle GetParameters(Infragistics.ReportPlus.DashboardModel.BaseDataSource dataSource, Infragistics.ReportPlus.DataLayer.Api.MetadataItem metadataItem, ObjectBlock handler, ObjectBlock errorHandler)
        {
            // Only the item's DataSourceItem goes into the parameters request; the rest of the
            // MetadataItem is not sent.
            var dsItem = metadataItem.DataSourceItem;
            MetadataProviderParametersRequest request = new MetadataProviderParametersRequest(dataSource, dsItem);
            request.Context.ApplicationContextId = _contextId;

            return MetadataProvider.GetParameters(Context, request,
            descriptorList =>
            {
                CPList descriptors = new CPList();
                for (int i = 0; i < descriptorList.Count; i++)
                {
                    descriptors.Add(descriptorList[i]);
                }
                ExecuteOnMainThread(handler, descriptors);
            }, error =>
            {
                ExecuteOnMainThread(errorHandler, error);
            });
        }

        public TaskHandle GetParameterValues(BaseDataSource dataSource, BaseDataSourceItem dsItem, string parameterName, CPList parametersContext, ObjectBlock handler, ObjectBlock errorHandler)
        {
            // Every entry of parametersContext must be a ParameterState, or the cast throws before
            // any request is built. An empty list yields an empty context.
            var paramContext = new List<ParameterState>();

            for(int i=0; i<parametersContext.Count; i++)
            {
                paramContext.Add((ParameterState)parametersContext[i]);
            }

            MetadataProviderParameterValuesRequest request = new MetadataProviderParameterValuesRequest(dataSource, dsItem, parameterName, paramContext);
            request.Context.ApplicationContextId = _contextId;

            return MetadataProvider.GetParameterValues(Context, request, valuesList =>
            {
                CPList values = new CPList();
                for(int i=0; i<valuesList.Count; i++)
                {
                    values.Add(valuesList[i]);
                }
                ExecuteOnMainThread(handler, values);
            }, error =>
            {
                ExecuteOnMainThread(errorHandler, error);
            });
        }

        public TaskHandle GetProviderMetadata(ObjectBlock handler, ObjectBlock errorHandler)
        {
            ProviderMetadata providerMetadata = MetadataProvider.GetProviderMetadata(Context);
            // Unlike the other methods, the handler runs at once on the calling thread instead of
            // being queued through ExecuteOnMainThread.
            handler(providerMetadata);
            return new TaskHandle();
        }

        public TaskHandle GetRoot(BaseDataSource dataSource, ObjectBlock success, DataLayerErrorBlock errorHandler)
        {
            MetadataProviderRootRequest request = new MetadataProviderRootRequest(dataSource);
            request.Context.ApplicationContextId = _contextId;
            // The root item is fetched synchronously, and errorHandler is never used on this path.
            MetadataItem rootMetadata = MetadataProvider.GetRoot(Context, request);
            ExecuteOnMainThread(success, rootMetadata);
            return new TaskHandle();
        }

        public TaskHandle ProcessCloudFileItem(BaseDataSource dataSource, CloudFile cloudFile, ObjectBlock success)
        {
            MetadataProviderRequestContext requestContext = new MetadataProviderRequestContext();
            requestContext.ApplicationContextId = _contextId;

            // The cast requires a cloud metadata provider and throws InvalidCastException for any
            // other provider type. The cache settings come from CreateNotOlderThanSettings with a
            // minutes-from-now offset of -60.
            MetadataItem item = ((BaseCloudMetadataProvider)MetadataProvider).ProcessCloudItem(Context, requestContext, dataSource, cloudFile, Infragistics.ReportPlus.DataLayer.RequestCacheSettings.CreateNotOlderThanSettings(NativeDataLayerUtility.GetDateTimeWithMinutesFromNow(-60)));
            ExecuteOnMainThread(success, item);
            return new TaskHandle();
        }

        /// <summary>
        /// Wraps the block and its parameter in a lambda for the UI utility, so the block runs
        /// through the main-thread dispatcher rather than inside the provider callback.
        /// </summary>
        private static void ExecuteOnMainThread(ObjectBlock block, object param)
        {
            NativeRPUIUtility.ExecuteOnMainThread(() => 
            {
                block(param);
            });
        }
    }
}
