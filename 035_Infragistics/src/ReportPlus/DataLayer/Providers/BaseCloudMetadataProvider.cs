/*
 * Lists the contents of a cloud storage folder as metadata items for browsing. GetChildren accepts
 * a data source root or a folder item and gets a CloudFileManager through the provider's file
 * manager provider. It then fetches the folder's files, sorts them by name ignoring case and turns
 * each one into a metadata item through ProcessCloudItem. Folders become container items whose id
 * is their path identifier. Files become resource items that wrap a DataSourceItem and are
 * finished by ProcessFileItem, with subclasses supplying extra file properties.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics.ReportPlus.DataLayer.Providers
{
    public abstract class BaseCloudMetadataProvider : BaseResourceMetadataProvider
    {
        static readonly ILogger logger = LoggerFactory.Instance.GetLogger("BaseCloudMetadataProvider");

        /// <summary>
        /// Item type strings that tag folders and files. GetChildren uses the folder type to decide
        /// both whether it can expand an item and which path to request.
        /// </summary>
        public const String CloudFolderItemType = "METADATA-ITEM-TYPE-FOLDER";
        public const String CloudFileItemType = "METADATA-ITEM-TYPE-FILE";

        private String _providerId;
        private BaseCloudProvider _provider;

        public BaseCloudMetadataProvider(BaseCloudProvider provider)
        {
            _providerId = provider.ProviderKey;
            _provider = provider;
        }

        /// <summary>
        /// Returns the file manager provider of the provider given to the constructor.
        /// </summary>
        protected BaseCloudFileManagerProvider GetFileManagerProvider(IDataLayerRequestContext requestContext)
        {
            return _provider.FileManagerProvider;
        }

        public override TaskHandle GetChildren(IDataLayerContext context, MetadataProviderChildrenRequest request,
                                               DataLayerMetadataItemListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            // The request is cast to the data-source and base request types, so a request of
            // another type throws InvalidCastException.
            var dataSource = ((MetadataProviderBaseDSRequest)request).DataSource;
            MetadataItem parentItem = request.ParentItem;

            String parentType = parentItem.ItemType;
            // A missing item type is reported through errorHandler, and an empty handle is
            // returned at once.
            if (parentType == null)
            {
                errorHandler(new ReportPlusError("Invalid item type: null"));
                return new TaskHandle();
            }
            // This handle is returned before the callbacks run, and its InternalTask is filled in
            // only after the listing request has been started.
            TaskHandle task = new TaskHandle();
            if (parentType.Equals("METADATA-ITEM-TYPE-DATASOURCE") || parentType.Equals(CloudFolderItemType))
            {
                var itemsList = new List<MetadataItem>();
                this.GetFileManagerProvider(((MetadataProviderBaseRequest)request).Context).GetCloudFileManager(context, ((MetadataProviderBaseRequest)request).Context, dataSource
                        , (managerObject) =>
                    {
                        CloudFileManager manager = (CloudFileManager)managerObject;
                        
                        // The data source root is listed with an empty path. A folder item is
                        // listed by its Id, which holds the folder's path identifier set in
                        // ProcessCloudItem.
                        String path = parentItem.ItemType == BaseCloudMetadataProvider.CloudFolderItemType ? parentItem.Id : "";

                        var req = manager.GetFilesInFolder(path,
                            (cloudItems) =>
                            {
                                List<object> myCloudItems = new List<Object>();
                                for (var i = 0; i < cloudItems.Count; i++)
                                {
                                    myCloudItems.Add(cloudItems[i]);
                                }
                                NativeDataLayerUtility.SortArray(myCloudItems, (x, y) =>
                                {
                                    CloudFile x2 = (CloudFile)x, y2 = (CloudFile)y;
                                    // Names are compared lower-cased, so for example Budget.xlsx,
                                    // apple.csv and Zeta sort as apple.csv, Budget.xlsx, Zeta.
                                    return x2.Name.ToLowerInvariant().CompareTo(y2.Name.ToLowerInvariant());
                                });
                                for (var i = 0; i < myCloudItems.Count; i++)
                                {
                                    CloudFile cloudItem = (CloudFile)myCloudItems[i];
                                    itemsList.Add(ProcessCloudItem(context, ((MetadataProviderBaseRequest)request).Context
                                        , ((MetadataProviderBaseDSRequest)request).DataSource, cloudItem, ((BaseDataLayerRequest)request).CacheSettings));
                                }
                                // The handler gets the whole list once every item has been
                                // processed, and an empty folder yields an empty list.
                                handler(itemsList);
                            }, error =>
                            {
                                logger.Info("GetChildren failed: {}", error);
                                // Failures are logged and turned into a ReportPlusError tied to
                                // the data source id.
                                errorHandler(WebBasedProvidersUtility.CreateReportPlusError(error, dataSource.Id));
                            });
                        // The request is started and its key is kept so the cancel action can stop
                        // that specific request.
                        String key = ExecuteReq(req);
                        task.InternalTask = new TaskHandle(() => { CancelReq(key); });
                    }, errorHandler);
            }
            else
            {
                // Any other item type, such as a file, is rejected, and the returned handle then
                // has no inner task.
                errorHandler(new ReportPlusError("Not supported type: " + parentType));
            }
            return task;
        }

        protected override string GetProviderId()
        {
            return _providerId;
        }

        public virtual MetadataItem ProcessCloudItem(IDataLayerContext context, MetadataProviderRequestContext requestContext, BaseDataSource dataSource
                 , CloudFile cloudItem, RequestCacheSettings cacheConfig)
        {
            // Folders become containers so that a further GetChildren call can expand them.
            if (cloudItem.IsFolder)
            {
                return new MetadataItem()
                {
                    Id = cloudItem.PathIdentifier,
                    DisplayName = cloudItem.Name,
                    GroupId = CloudFolderItemType,
                    IconId = CloudFolderItemType,
                    ItemType = CloudFolderItemType,
                    DataSource = dataSource,
                    IsContainer = true
                };
            }
            else
            {
                // Files get a DataSourceItem keyed by path identifier, which also serves as the
                // description.
                DataSourceItem dsItem = new DataSourceItem()
                {
                    DataSourceId = dataSource.Id,
                    HasAsset = true,
                    Title = cloudItem.Name,
                    Id = cloudItem.PathIdentifier,
                    Description = cloudItem.PathIdentifier
                };

                // The subclass adds provider-specific properties before the item is wrapped.
                AddDataSourceItemProperties(dsItem, cloudItem);

                // The content type is the cloud item's MIME type or, when that is null or empty,
                // one derived from the file name's extension.
                ResourceItemMetadata dataSourceItemMetadata = new ResourceItemMetadata()
                {
                    DataSourceItem = dsItem,
                    Id = dsItem.Id,
                    DisplayName = dsItem.Title,
                    HasResource = true,
                    GroupId = CloudFileItemType,
                    IconId = CloudFileItemType,
                    ItemType = CloudFileItemType,
                    DataSource = dataSource,
                    ContentType = String.IsNullOrEmpty(cloudItem.MimeType) ? GetContentType(NativeDataLayerUtility.GetFileExtension(cloudItem.Name)) : cloudItem.MimeType
                };
                // ProcessFileItem from the base class completes the metadata using the cache
                // settings.
                return ProcessFileItem(context, requestContext, dataSourceItemMetadata, cacheConfig);
            }
        }

        protected abstract void AddDataSourceItemProperties(DataSourceItem dsItem, CloudFile cloudItem);
    }
}
