/*
 * Base class for cloud-storage data providers. It finds a data source item's file either by a
 * public link id or by a path stored in a subclass-named item property. It then gets a
 * CloudFileManager from the lazily created file manager provider, fetches the file's metadata and
 * downloads it as a streamable resource. Each manager request runs through one
 * SimpleRequestManager per instance, and cancelling works by request key. The returned TaskHandle
 * is handed back at once, and its InternalTask is set or replaced as each request starts, so
 * cancelling it targets the request running at that time.
 */
using Infragistics;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.ReportPlus.DataLayer.Provider.Utilities;
using System;
using System.Linq;

namespace Infragistics.ReportPlus.DataLayer.Providers {
    public abstract class BaseCloudProvider : IResourceProvider, IProviderBase, IUrlBindingProvider {
        public abstract string ProviderKey { get; }
        public abstract IMetadataProvider GetMetadataProvider();
        protected abstract BaseCloudFileManagerProvider CreateFileManagerProvider();
        protected abstract string GetProviderId();
        /// <summary>
        /// Name of the item property that holds the file path or URL. GetFilePath,
        /// GetDefaultUrlBindingExpression and SetBindingUrl read or write this property, and the
        /// "No ... specified" errors quote it.
        /// </summary>
        protected abstract string GetDataSourceItemPropertyUrl();

        /// <summary>
        /// Created once in the constructor and shared by every metadata, download and account
        /// request this provider runs through ExecuteReq.
        /// </summary>
        private SimpleRequestManager _reqManager;

        public BaseCloudProvider() {
            this._reqManager = new SimpleRequestManager();
        }
        /// <summary>
        /// Returns the key under which the manager tracks the request; CancelReq needs that same
        /// key later.
        /// </summary>
        protected string ExecuteReq(Request req) {
            return _reqManager.ExecuteAndManage(req);
        }
        protected void CancelReq(string key) {
            _reqManager.CancelRequest(key);
        }


        private BaseCloudFileManagerProvider fileManagerProvider;

        /// <summary>
        /// Lazily created on first read and then reused. Assigning null makes the next read call
        /// CreateFileManagerProvider again.
        /// </summary>
        public BaseCloudFileManagerProvider FileManagerProvider {
            get {
                if (fileManagerProvider == null) {
                    fileManagerProvider = this.CreateFileManagerProvider();
                }
                return fileManagerProvider;
            }
            set {
                this.fileManagerProvider = value;
            }
        }


        private static readonly ILogger logger = LoggerFactory.Instance.GetLogger("BaseCloudProvider");

        /// <summary>
        /// No cache is kept here, so clearing does nothing unless a subclass overrides it.
        /// </summary>
        public virtual void ClearCache() {
            // do nothing
        }

        public virtual void ClearDataSourceCache(BaseDataSource ds) {
            // do nothing
        }

        /// <summary>
        /// Reports the cache key built from the data source's authentication info. If
        /// authentication is required and the item carries a public link id, the current user id
        /// becomes the key instead of an error. dsItem is only dereferenced on this error path.
        /// </summary>
        public virtual void GetCacheKeyForDataSourceAuthentication(IDataLayerContext context, IDataLayerRequestContext requestContext, BaseDataSource ds, BaseDataSourceItem dsItem, DataLayerStringSuccessBlock handler, DataLayerErrorBlock errorHandler) {
            ProvidersHelper.RunWithAuthenticationInfo(context, requestContext, ds, false, authenticationInfo => {
                handler(ProvidersHelper.GetCacheKey(context, requestContext, ds, authenticationInfo));
                return new TaskHandle();
            }, e => {
                if (e.ErrorCode == ReportPlusErrorCode.AuthenticationRequired && dsItem.Properties.ContainsKey(EngineConstants.PublicLinkId))
                {
                    handler(context.SecurityLayer.GetUserId(context, requestContext));
                    return;
                }
                errorHandler(e);
            });
        }

        /// <summary>
        /// Returns the stored path or URL, or an empty string when the property is absent.
        /// </summary>
        public string GetDefaultUrlBindingExpression(DataLocation location) {
            string bindingValue = (string)location.DataSourceItem.Properties.GetObjectValue(this.GetDataSourceItemPropertyUrl());
            if (bindingValue != null) {
                return bindingValue;
            } else {
                return "";
            }
        }

        /// <summary>
        /// Default reads the same property as the URL binding and can return null. LoadResource and
        /// GetResourceInfo treat null or empty as "no path".
        /// </summary>
        protected virtual string GetFilePath(IDataLayerContext context, BaseDataSource ds, BaseDataSourceItem dsItem) {
            return (string)dsItem.Properties.GetObjectValue(this.GetDataSourceItemPropertyUrl());
        }

        /// <summary>
        /// Adds the cloud provider id and the read-files scopes only when the manager's token state
        /// has an AdditionalIdentifier. Scopes are space-joined, so a list ["a", "b"] becomes "a
        /// b".
        /// </summary>
        private ReportPlusError CreateReportPlusErrorWithManagerInfo(CloudError cloudError, string fileName, string dsId, CloudFileManager manager)
        {
            ReportPlusError error = this.CreateReportPlusError(cloudError, fileName, dsId);

            TokenState tokenState = manager.TokenState;
            if (tokenState != null && tokenState.AdditionalIdentifier != null)
            {
                error.AddAdditionalInfo(ReportPlusError.ADDITIONAL_INFO_CLOUD_PROVIDER_ID, tokenState.AdditionalIdentifier);
                CPReadOnlyList missingScopes = manager.GetReadFilesScope();
                if (missingScopes != null)
                {
                    error.AddAdditionalInfo(ReportPlusError.ADDITIONAL_INFO_CLOUD_PROVIDER_MISSING_SCOPES, ArrayUtility.Join(missingScopes, " "));
                }
            }

            return error;
        }

        protected virtual ReportPlusError CreateReportPlusError(CloudError cloudError, string fileName, string dsId) {
            return WebBasedProvidersUtility.CreateReportPlusError(cloudError, fileName, dsId);
        }

        /// <summary>
        /// Null when the item is null or has no public link id property.
        /// </summary>
        private string GetPublicLinkId(BaseDataSourceItem dsItem) {
            if (dsItem != null && dsItem.Properties.ContainsKey(EngineConstants.PublicLinkId)) {
                return (string)dsItem.Properties.GetObjectValue(EngineConstants.PublicLinkId);
            } else {
                return null;
            }
        }

        /// <summary>
        /// The public link id takes priority over the file path. When both are empty, the error is
        /// reported synchronously and an empty TaskHandle is returned.
        /// </summary>
        public TaskHandle GetResourceInfo(IDataLayerContext context, ProviderResourceInfoRequest request, DataLayerResourceInfoSuccessBlock handler, DataLayerErrorBlock errorHandler) {

            DataLocation location = request.Location;
            NativeDataLayerUtility.Assert(location.DataSourceItem != null, "No data source item specified");

            string fileId = GetPublicLinkId(location.DataSourceItem);
            string filePath = fileId != null ? fileId : GetFilePath(context, location.DataSource, location.DataSourceItem);
            if (string.IsNullOrEmpty(filePath)) {
                errorHandler(new ReportPlusError("No " + GetDataSourceItemPropertyUrl() + " specified for " + location.DataSource.Provider));
                return new TaskHandle();
            }

            BaseCloudMetadataProvider metaResolver = (BaseCloudMetadataProvider)this.GetMetadataProvider();
            TaskHandle task = new TaskHandle();
            // Shared success path for both the public-link service and the file manager, so both
            // produce the same ResourceInfo.
            CloudFileBlock getMetadataSuccess = (CloudFile cloudFile) => {
                ResourceInfo resourceInfo = this.ResourceInfoFromCloudFile(cloudFile);
                handler(resourceInfo);
            };

            DataLayerObjectSuccessBlock objectSuccess = (object managerObject) => {
                CloudFileManager manager = (CloudFileManager)managerObject;

                // Keeps the manager retained while the asynchronous metadata request is pending.
                // It is released on both the success and the error callback before they continue.
                AsyncObjectRetainer retainer = AsyncObjectRetainer.CreateRetainer();
                retainer.RetainObject(manager);

                Request getMetadataReq = manager.GetMetadata(filePath, (CloudFile cloudFile) => {
                    retainer.StopRetainingObject(manager);

                    getMetadataSuccess(cloudFile);
                }, (CloudError error) =>
                {
                    retainer.StopRetainingObject(manager);

                    logger.Info("(GetResourceInfo) GetMetadata failed: {}", error);
                    errorHandler(this.CreateReportPlusErrorWithManagerInfo(error, location.DataSourceItem.Title, location.DataSourceItem.DataSourceId, manager));
                });

                string requestKey = this.ExecuteReq(getMetadataReq);
                // Lets the caller cancel the running metadata request by its key in the shared
                // request manager.
                task.InternalTask = new TaskHandle(() => {
                    this.CancelReq(requestKey);
                });
            };

            // Public-link metadata comes straight from the context's cloud file service without a
            // file manager. Its errors therefore carry no provider id or scope info.
            if (fileId != null && context.CloudFileService != null) {
                context.CloudFileService.GetMetadata(filePath, request.Context, getMetadataSuccess, (CloudError error) => {
                    logger.Info("(GetResourceInfo) GetMetadata (PublicLink) failed: {}", error);
                    errorHandler(CreateReportPlusError(error, location.DataSourceItem.Title, location.DataSourceItem.DataSourceId));
                });
            } else {
                this.FileManagerProvider.GetCloudFileManager(context, request.Context, location.DataSource, objectSuccess, errorHandler);
            }
            return task;
        }

        /// <summary>
        /// Runs in two stages: metadata first, then download. The metadata stage must fill
        /// resourceInfo, because the download request reads its ContentType. Public-link items try
        /// the public link first and fall back to the user-configured data source when it fails.
        /// </summary>
        public TaskHandle LoadResource(IDataLayerContext context, ProviderResourceRequest request, DataLayerResourceSuccessBlock handler, DataLayerErrorBlock errorHandler) {
            NativeDataLayerUtility.Assert(request != null, "Null request");
            NativeDataLayerUtility.Assert(request.DataSourceItem != null, "No data source item specified");

            double timerStart = NativeDataLayerUtility.GetCurrentTime();
            string publicId = GetPublicLinkId(request.DataSourceItem);
            string filePath = GetFilePath(context, request.DataSource, request.DataSourceItem);

            // A DataSourceId starting with "__" (for example "__abc") marks an item that has only
            // its public link. For such items the empty-path check, the owner shortcut and the
            // data source fallback are all skipped.
            bool forceUsePublicId = NativeStringUtility.StartsWith(request.DataSourceItem.DataSourceId, "__");

            if (!forceUsePublicId && string.IsNullOrEmpty(filePath)) {
                errorHandler(new ReportPlusError("No " + this.GetDataSourceItemPropertyUrl() + " specified for " + request.DataSource.Provider));
                return new TaskHandle();
            }

            // Tags errors with the data source id before forwarding. It is used on the
            // configured-data-source paths. Public-link failures in the "__" case, a missing
            // current user and file-open errors go to errorHandler untagged.
            DataLayerErrorBlock errorHandler_internal = (ReportPlusError rpError) => {
                rpError.AddAdditionalInfo(ReportPlusError.ADDITIONAL_INFO_DS_ID, request.DataSource.Id);
                errorHandler(rpError);
            };

            BaseCloudMetadataProvider metaResolver = (BaseCloudMetadataProvider)this.GetMetadataProvider();
            TaskHandle task = new TaskHandle();

            ResourceInfo resourceInfo = null;

            TaskHandle downloadTask = new TaskHandle();

            // Opens the downloaded file. When Create returns null, its own error handler has
            // already reported the failure, so the handler is not called. DownloadSize is recorded
            // from the file on disk before the result is handed over.
            FileDownloadedBlock onFileDownloaded = (string downloadedPath) => {
                NativeStreamableResource fileBinder = NativeStreamableResource.Create(downloadedPath, throwOnMissingFile: true, errorHandler: (ReportPlusError error) => {
                    logger.Info("Open file to load resource failed: {}", error);
                    errorHandler(error);
                });
                if (fileBinder != null) {
                    request.RequestContext.ExecutionInfo.DownloadSize = NativeFileUtility.GetFileSize(downloadedPath);
                    handler(resourceInfo, fileBinder);
                }
            };

            // Builds the download request but does not run it. Callbacks run off the main thread,
            // and the size cap comes from the context and request settings.
            DataLayerObjectCreationBlock createDownloadRequest = (object managerObject) => {
                CloudFileManager manager = (CloudFileManager)managerObject;

                Request downloadRequest = manager.DownloadFile(filePath, resourceInfo.ContentType, null, onFileDownloaded, (CloudError error) => {
                    logger.Info("DownloadFile failed: {}", error);
                    errorHandler_internal(this.CreateReportPlusErrorWithManagerInfo(error, request.DataSourceItem.Title, request.DataSourceItem.DataSourceId, manager));
                });

                // The cancel handle for the download replaces the metadata one on the returned
                // task, so cancelling it stops the running download.
                task.InternalTask = new TaskHandle(() => {
                    downloadRequest.Cancel();
                });
                downloadRequest.ExecuteCallbacksOnMainThread = false;
                downloadRequest.MaxDownloadSize = ProvidersHelper.GetMaxDownloadSize(context, request.RequestContext);
                return downloadRequest;
            };

            // Both callers set resourceInfo first: managerSuccess from the manager's metadata, and
            // the owner path from the public-link metadata.
            DataLayerObjectSuccessBlock downloadBlock = (object managerObject) => {
                CloudFileManager manager = (CloudFileManager)managerObject;

                Request downloadRequest = (Request)createDownloadRequest(manager);
                this.ExecuteReq(downloadRequest);
            };

            // Metadata and download use the same manager instance, so the download runs with the
            // same token state that read the metadata.
            DataLayerObjectSuccessBlock managerSuccess = (object managerObject) => {
                CloudFileManager manager = (CloudFileManager)managerObject;

                Request getMetadataReq = manager.GetMetadata(filePath, (CloudFile cloudFile) => {
                    resourceInfo = this.ResourceInfoFromCloudFile(cloudFile);

                    downloadBlock(manager);
                }, (CloudError error) => {
                    logger.Info("(LoadResource) GetMetadata failed: {}", error);
                    ReportPlusError err = this.CreateReportPlusErrorWithManagerInfo(error, request.DataSourceItem.Title, request.DataSourceItem.DataSourceId, manager);
                    // For IO errors, records whether the account stored on the data source differs
                    // from the account behind the manager's current token. For example, a stored
                    // "u1" against a token account "u2" gives TRUE. A missing stored account is
                    // logged and reported as FALSE.
                    if (err.ErrorCode == ReportPlusErrorCode.IO)
                    {
                        bool notMatchAccounts = false;

                        var accountIdPropertyValue = request.DataSource.Properties.GetObjectValue(EngineConstants.AccountIdPropertyName);
                        if (accountIdPropertyValue == null)
                        {
                            logger.Info("The {} property was not found for datasource {}", EngineConstants.AccountIdPropertyName, request.DataSource.Id);
                        }
                        else
                        {
                            string currentAccountId = DataLayerUtility.GetAccountIdForProviderTokenState(manager.GetProviderType(), manager.TokenState);
                            notMatchAccounts = !accountIdPropertyValue.Equals(currentAccountId);                            
                        }
                        
                        err.AddAdditionalInfo(ReportPlusError.ADDITIONAL_INFO_NOT_MATCH_ACCOUNTS, notMatchAccounts ? EngineConstants.TRUE : EngineConstants.FALSE);
                    }

                    errorHandler_internal(err);
                });

                string requestKey = this.ExecuteReq(getMetadataReq);
                task.InternalTask = new TaskHandle(() => {
                    this.CancelReq(requestKey);
                });
            };

            if (publicId != null && context.CloudFileService != null) {
                // Fallback after a public-link failure; it receives the CloudError from that
                // failure. If getting the manager fails, the original public-link CloudError is
                // reported and the manager error is not.
                DataLayerObjectSuccessBlock tryDsConfiguredByUser = (object evt) => {
                    if (forceUsePublicId) {
                        ReportPlusError error = new ReportPlusError(ReportPlusErrorCode.FileNotFound, "Public link failed and there is no datasource to get cloud file " + request.DataSourceItem.Title, null);
                        error.AddAdditionalInfo(ReportPlusError.ADDITIONAL_INFO_CLOUD_FILE_NAME, request.DataSourceItem.Title);
                        errorHandler(error);
                    } else {
                        this.FileManagerProvider.GetCloudFileManager(context, request.RequestContext, request.DataSource, managerSuccess,
                            (ReportPlusError oerror) => {
                                ReportPlusError error = CreateReportPlusError((CloudError)evt, request.DataSourceItem.Title, request.DataSourceItem.DataSourceId);
                                errorHandler_internal(error);
                            });
                    }
                };
                // No InternalTask is set on this path, so the returned task has nothing to cancel
                // until managerSuccess or createDownloadRequest runs.
                context.CloudFileService.GetMetadata(publicId, request.RequestContext, (CloudFile cloudFile) => {
                    resourceInfo = this.ResourceInfoFromCloudFile(cloudFile);

                    String currentUserId = context.CloudFileService.GetUserId(request.RequestContext);
                    // Ownership cannot be decided without the current user, so this stops with an
                    // error and does not fall back.
                    if (currentUserId == null) {
                        errorHandler(new ReportPlusError("Failed to get current user"));
                        return;
                    }

                    // if the user owns the file always use the actual file and not PublicLink
                    if (!forceUsePublicId && currentUserId.Equals(cloudFile.UserId)) {
                        // The owner skips a second metadata fetch. resourceInfo already holds the
                        // public-link metadata, so downloadBlock can run directly on the manager.
                        this.FileManagerProvider.GetCloudFileManager(context, request.RequestContext, request.DataSource, downloadBlock, errorHandler_internal);
                    } else {

                        // Non-owners, and "__" items, download through the public link. On failure
                        // they go to the fallback.
                        context.CloudFileService.DownloadFile(publicId, request.RequestContext, onFileDownloaded, (CloudError error) => {
                            logger.Info("DownloadFile (PublicLink) failed: {}", error);
                            tryDsConfiguredByUser(error);
                        });
                    }
                }, (CloudError error) => {
                    logger.Info("(LoadResource) GetMetadata (PublicLink) failed: {}", error);
                    tryDsConfiguredByUser(error);
                });
            } else {
                // With no public link id or no cloud file service, only the configured data source
                // is used.
                this.FileManagerProvider.GetCloudFileManager(context, request.RequestContext, request.DataSource, managerSuccess, errorHandler_internal);
            }
            return task;
        }

        /// <summary>
        /// Writes the property that GetFilePath and GetDefaultUrlBindingExpression read by default.
        /// </summary>
        public void SetBindingUrl(BaseDataSourceItem dsItem, String url) {
            dsItem.Properties.SetObjectValue(this.GetDataSourceItemPropertyUrl(), url);
        }

        /// <summary>
        /// A connection counts as verified when the manager can fetch account info. Cancellation is
        /// only checked once, after the manager arrives: a task cancelled earlier never starts the
        /// request, but one already running is not stopped.
        /// </summary>
        public virtual TaskHandle VerifyConnection(IDataLayerContext context, ProviderVerifyConnectionRequest request, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler) {
            TaskHandle task = new TaskHandle();
            Request tokenRequest = null;

            this.FileManagerProvider.GetCloudFileManager(context, request.Context, request.DataSource,
                (object manager) => {
                    CloudFileManager mngr = (CloudFileManager)manager;
                    tokenRequest = mngr.GetAccountInfo((CloudAccountUserInfo info) => {
                        handler();
                    }, (CloudError error) => {
                        // Only the cloud error's message is kept.
                        errorHandler(new ReportPlusError(error.ErrorMessage));
                    });
                    if (!task.IsCancelled) {
                        this.ExecuteReq(tokenRequest);
                    }
                },
                errorHandler);

            return task;
        }


        /// <summary>
        /// Always reports an internal error; verification here goes through VerifyConnection.
        /// </summary>
        public virtual TaskHandle VerifyDataSource(IDataLayerContext context, ProviderVerifyDataSourceRequest request, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler) {
            errorHandler(new ReportPlusError("Internal error: unexpected call to verify datasource"));
            return new TaskHandle();
        }

        private ResourceInfo ResourceInfoFromCloudFile(CloudFile cloudFile) {
            ResourceInfo resourceInfo = new ResourceInfo();
            // Prefers the MIME type the cloud reports. When it is empty, the type is derived from
            // the file name's extension, so "sales.xlsx" is looked up by "xlsx".
            resourceInfo.ContentType = string.IsNullOrEmpty(cloudFile.MimeType) ? BaseResourceMetadataProvider.GetContentType(NativeDataLayerUtility.GetFileExtension(cloudFile.Name)) : cloudFile.MimeType;
            resourceInfo.FileName = cloudFile.Name;
            // LastModifiedOn stays unset when the cloud file has no modified date.
            if (cloudFile.ModifiedDate != null) {
                resourceInfo.LastModifiedOn = cloudFile.ModifiedDate.RawDate;
            }
            return resourceInfo;
        }

    }
}
