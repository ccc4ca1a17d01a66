/*
 * Serves the same metadata requests as the local client by sending them to a server. Data sources
 * go through RPDatasourceHelper to gain a provider id and are serialized to JSON. Requests are
 * wrapped in objects run by a per-instance SimpleRequestManager, and success blocks turn the JSON
 * replies back into metadata, parameter or value descriptor objects. Returned handles cancel by
 * request id, except in GetRoot, which builds an HTTP request directly and cancels that object.
 * Provider metadata is cached in a static dictionary shared by all instances.
 */
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Api = Infragistics.ReportPlus.DataLayer.Api;
using TaskHandle = Infragistics.ReportPlus.DataLayer.Api.TaskHandle;


namespace Infragistics
{
    public class MetadataProviderNativeClientRemote : IMetadataProviderNativeClient
    {
        /// <summary>
        /// Shared by every instance and keyed by provider id, so once any client has fetched a
        /// provider's metadata, later clients with the same key skip the request. Reads and writes
        /// lock the dictionary itself.
        /// </summary>
        private static CPDictionary _providersMetadata = new CPDictionary();
        /// <summary>
        /// Holds the providerKey passed to the constructor. It serves as the cache key and is sent
        /// in provider-metadata requests.
        /// </summary>
        private string _providerId;

        public MetadataProviderNativeClientRemote(string contextId, string providerKey)
        {
            _contextId = contextId;

            _providerId = providerKey;

            // Each client creates its own manager; every TaskHandle returned through it cancels by
            // the id the manager handed out.
            _reqManager = new SimpleRequestManager();
        }

        private string _contextId;

        public string ContextId
        {
            get
            {
                return _contextId;
            }
        }

        private SimpleRequestManager _reqManager;
        
        private void CancelRequest(string reqId)
        {
            _reqManager.CancelRequest(reqId);
        }

        public TaskHandle GetChildren(Infragistics.ReportPlus.DashboardModel.BaseDataSource dataSource, Infragistics.ReportPlus.DataLayer.Api.MetadataItem metadataItem, ObjectBlock handler, ObjectBlock errorHandler)
        {
            return GetChildren(dataSource, metadataItem, false, handler, errorHandler);
        }

        public TaskHandle GetChildren(Infragistics.ReportPlus.DashboardModel.BaseDataSource dataSource, Infragistics.ReportPlus.DataLayer.Api.MetadataItem metadataItem, bool forceRefresh, ObjectBlock handler, ObjectBlock errorHandler)
        {
            // The data source passes through GenerateDataSourceWithProviderId before
            // serialization, and both it and the item are sent as JSON objects.
            CPJSONObject dsJson = new CPJSONObject(RPDatasourceHelper.GenerateDataSourceWithProviderId(ContextId, dataSource).ToJson());
            CPJSONObject itemJson = new CPJSONObject(metadataItem.ToJson());

            var request = new ReportPlusGetChildrenMetadataRequest(ContextId, dsJson, itemJson, forceRefresh,

            new RequestSuccessBlock((RequestBase r, object result) =>
            {
                ReportPlusResponse response = (ReportPlusResponse)result;

                // A reply can arrive through the success path yet carry an error. That error goes
                // to errorHandler, converted, and handler is not called.
                if (response.Error != null)
                {
                    errorHandler(CreateErrorFromCloudError(response.Error));
                    return;
                }

                CPList resultList;
                // Each element must be a dictionary; any other element type makes the cast throw
                // inside the callback.
                resultList = (CPList)response.Result;

                CPList itemsList = new CPList();

                for (int i = 0; i < resultList.Count; i++)
                {
                    var item = Api.MetadataItem.FromJson((Dictionary<string, object>)resultList[i]);
                    itemsList.Add(item);
                }

                handler(itemsList);
            }),

            new RequestErrorBlock((RequestBase r, CloudError error) =>
            {
                errorHandler(CreateErrorFromCloudError(error));
            }));

            // The manager returns an id, and the handle's cancel action passes that same id back
            // to CancelRequest.
            var requestId = _reqManager.ExecuteAndManage(request);

            return new TaskHandle(() =>
            {
                CancelRequest(requestId);
            });
        }

        public TaskHandle GetAdditionalMetadata(BaseDataSource dataSource, string identifier, AccountMetadata accountMetadata, ObjectBlock handler, ObjectBlock errorHandler)
        {
            var dataSourceWithProviderId = RPDatasourceHelper.GenerateDataSourceWithProviderId(ContextId, dataSource);
            CPJSONObject dsJson = new CPJSONObject(dataSourceWithProviderId.ToJson());

            // Stays null unless the account uses OAuth, so every non-OAuth request sends a null
            // token.
            CPJSONObject oauthToken = null;
            SessionRequestBase request = null;


            RequestSuccessBlock successBlock = new RequestSuccessBlock((RequestBase r, object result) =>
            {
                ReportPlusResponse response = (ReportPlusResponse)result;

                if (response.Error != null)
                {
                    errorHandler(CreateErrorFromCloudError(response.Error));
                    return;
                }

                CPList resultList;
                resultList = (CPList)response.Result;

                CPList itemsList = new CPList();

                for (int i = 0; i < resultList.Count; i++)
                {
                    var item = Api.MetadataItem.FromJson((Dictionary<string, object>)resultList[i]);
                    itemsList.Add(item);
                }

                handler(itemsList);
            });

            RequestErrorBlock errorBlock = new RequestErrorBlock((RequestBase r, CloudError error) =>
            {
                errorHandler(CreateErrorFromCloudError(error));
            });


            // setting the auth info
            if (accountMetadata is OAuthAccountMetadata)
            {
                // For OAuth accounts the token is nested under a "token" key. Domain, username and
                // password are sent as empty strings with AuthenticationType.Token.
                oauthToken = new CPJSONObject();
                oauthToken.SetJSONForKey("token", (CPJSONObject)((OAuthAccountMetadata)accountMetadata).Token);

                request = new ReportPlusGetAdditionalMetadataRequest(ContextId, dsJson, identifier, accountMetadata.Id, "", "", "", AuthenticationType.Token, oauthToken, successBlock, errorBlock);
            }
            else
            {
                // Each credential kind is mapped onto the same three string slots. Generic
                // accounts fill domain, username and password with Windows authentication. AWS
                // accounts put the session token in domain, the access key in username and the
                // secret key in password. Two-legged OAuth puts the client id and client secret in
                // username and password and leaves domain null. Any other account type sends nulls
                // with authType 0.
                string username = null;
                string password = null;
                string domain = null;
                int authType = 0;
                if (accountMetadata is GenericAccountMetadata)
                {
                    GenericAccountMetadata gAccountMetadata = (GenericAccountMetadata)accountMetadata;
                    domain = gAccountMetadata.Domain;
                    username = gAccountMetadata.Username;
                    password = gAccountMetadata.Password;
                    authType = AuthenticationType.Windows;
                }
                else if (accountMetadata is AwsAccountMetadata)
                {
                    AwsAccountMetadata awsAccountMetadata = (AwsAccountMetadata)accountMetadata;
                    domain = awsAccountMetadata.SessionToken;
                    username = awsAccountMetadata.AccessKey;
                    password = awsAccountMetadata.SecretKey;
                    authType = AuthenticationType.Aws;
                }
                else if (accountMetadata is TwoLeggedOAuthAccountMetadata)
                {
                    TwoLeggedOAuthAccountMetadata twoLeggedOAuthAccountMetadata = (TwoLeggedOAuthAccountMetadata)accountMetadata;
                    username = twoLeggedOAuthAccountMetadata.ClientId;
                    password = twoLeggedOAuthAccountMetadata.ClientSecret;
                    authType = AuthenticationType.TwoLeggedOAuth;
                }

                // accountMetadata must not be null. With null, every type test fails, this branch
                // runs, and reading Id throws NullReferenceException.
                request = new ReportPlusGetAdditionalMetadataRequest(ContextId, dsJson, identifier, accountMetadata.Id, domain, username, password, authType, oauthToken, successBlock, errorBlock);
            }


            var requestId = _reqManager.ExecuteAndManage(request); 

            return new TaskHandle(() =>
            {
                CancelRequest(requestId);
            });
        }

        /// <summary>
        /// Adapts a DataLayerErrorBlock to the CloudErrorBlock shape the request builder takes,
        /// converting the error on the way. GetRoot uses it as its transport error handler.
        /// </summary>
        public static CloudErrorBlock CommonErrorBlock(DataLayerErrorBlock errorBlock)
        {
            return new CloudErrorBlock((CloudError error) =>
            {
                errorBlock(CreateErrorFromCloudError(error));
            });
        }

        /// <summary>
        /// A native error always yields GenericError and is kept as the inner error. Otherwise the
        /// numeric code picks the category: ErrorCode 1 becomes AuthenticationError, 2 becomes
        /// NetworkError, and 7 falls back to GenericError.
        /// </summary>
        public static ReportPlusError CreateErrorFromCloudError(CloudError cloudError)
        {
            if (cloudError.NativeError != null)
            {
                return new ReportPlusError(ReportPlusErrorCode.GenericError, GetErrorMessage(cloudError), cloudError.NativeError);
            }

            int errorCode = cloudError.ErrorCode;
            ReportPlusErrorCode code = ReportPlusErrorCode.GenericError;
            switch (errorCode)
            {
                case 1:
                    code = ReportPlusErrorCode.AuthenticationError;
                    break;
                case 2:
                    code = ReportPlusErrorCode.NetworkError;
                    break;
            }

            return new ReportPlusError(code, GetErrorMessage(cloudError), null);
        }

        /// <summary>
        /// Prefers the explicit message, then the native error's text. With neither, ErrorCode 5
        /// yields "CloudError: 5".
        /// </summary>
        private static string GetErrorMessage(CloudError cloudError)
        {
            if (cloudError.ErrorMessage != null)
            {
                return cloudError.ErrorMessage;
            }

            if (cloudError.NativeError != null)
            {
                return cloudError.NativeError.ToString();
            }

            return "CloudError: " + cloudError.ErrorCode.ToString();
        }

        public TaskHandle GetParameters(Infragistics.ReportPlus.DashboardModel.BaseDataSource dataSource, Infragistics.ReportPlus.DataLayer.Api.MetadataItem metadataItem, ObjectBlock handler, ObjectBlock errorHandler)
        {
            CPJSONObject dsJson = new CPJSONObject(RPDatasourceHelper.GenerateDataSourceWithProviderId(ContextId, dataSource).ToJson());
            CPJSONObject itemJson = new CPJSONObject(metadataItem.ToJson());

            var request = new ReportPlusGetParametersMetadataRequest( ContextId, dsJson, itemJson,

            new RequestSuccessBlock((RequestBase r, object result) =>
            {
                // Unlike GetChildren, the result is cast directly to the list, with no
                // ReportPlusResponse wrapper and no embedded-error check.
                CPList resultList = (CPList)result;

                CPList descriptorList = new CPList();
                for (int i = 0; i < resultList.Count; i++)
                {
                    var descriptor = new Api.PropertyDescriptor((Dictionary<string, object>)resultList[i]);
                    descriptorList.Add(descriptor);
                }
                handler(descriptorList);
            }),

            new RequestErrorBlock((RequestBase r, CloudError error) =>
            {
                // The raw CloudError is passed on here, not a ReportPlusError as in GetChildren
                // and GetAdditionalMetadata.
                errorHandler(error);
            }));

            var requestId = _reqManager.ExecuteAndManage(request);

            return new TaskHandle(() =>
            {
                CancelRequest(requestId);
            });
        }

        public TaskHandle GetParameterValues(Infragistics.ReportPlus.DashboardModel.BaseDataSource dataSource, Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem dsItem, string parameterName, CPList parametersContext, ObjectBlock handler, ObjectBlock errorHandler)
        {
            CPJSONObject dsJson = new CPJSONObject(RPDatasourceHelper.GenerateDataSourceWithProviderId(ContextId, dataSource).ToJson());
            CPJSONObject dsItemJson = new CPJSONObject(dsItem.ToJson());

            var request = new ReportPlusGetParameterValuesRequest(ContextId, dsJson, dsItemJson, parameterName,

            new RequestSuccessBlock((RequestBase r, object result) =>
            {
                CPList resultList = (CPList)result;

                CPList valuesList = new CPList();
                for (int i = 0; i < resultList.Count; i++)
                {
                    var values = new Api.ValueDescriptor((Dictionary<string, object>)resultList[i]);
                    valuesList.Add(values);
                }
                handler(valuesList);
            }),

            new RequestErrorBlock((RequestBase r, CloudError error) =>
            {
                errorHandler(error);
            }));

            var requestId = _reqManager.ExecuteAndManage(request);

            return new TaskHandle(() =>
            {
                CancelRequest(requestId);
            });
        }

        public TaskHandle GetProviderMetadata(ObjectBlock handler, ObjectBlock errorHandler)
        {
            Api.ProviderMetadata providerMetadata;

            lock (_providersMetadata)
            {
                // A cached entry lets the call finish synchronously without any request.
                providerMetadata = (Api.ProviderMetadata)_providersMetadata.Get(_providerId);
            }

            if (providerMetadata != null)
            {
                handler(providerMetadata);
                // On a cache hit the handler has already run, and null is returned instead of a
                // TaskHandle, so callers must handle a null handle.
                return null;
            }

            var request = new ReportPlusGetProviderMetadataRequest( ContextId, _providerId,

            new RequestSuccessBlock((RequestBase r, object result) =>
            {
                Dictionary<string, object> dict = (Dictionary<string, object>)result;

                // The reply is decoded through MetadataItem.FromJson and cast to ProviderMetadata;
                // a reply describing another item type makes the cast throw.
                providerMetadata = (Api.ProviderMetadata)Api.MetadataItem.FromJson(dict);
                lock(_providersMetadata)
                {
                    // Stored under the lock, so later calls from any instance with this provider
                    // id are answered from the cache.
                    _providersMetadata[_providerId] = providerMetadata;
                }

                handler(providerMetadata);
            }),

            new RequestErrorBlock((RequestBase r, CloudError error) =>
            {
                errorHandler(error);
            }));

            var requestId = _reqManager.ExecuteAndManage(request);

            return new TaskHandle(() =>
            {
                CancelRequest(requestId);
            });
        }

        public TaskHandle GetRoot(Infragistics.ReportPlus.DashboardModel.BaseDataSource dataSource, ObjectBlock handler, DataLayerErrorBlock errorHandler)
        {
            var dsWithProviderId = RPDatasourceHelper.GenerateDataSourceWithProviderId(ContextId, dataSource);
            var request = new Api.MetadataProviderRootRequest(dsWithProviderId);

            // Bypasses the request manager: the serialized root request is posted to the getroot
            // path with the builder. The built request object is kept so the handle can call its
            // Cancel.
            var req = InfragisticsAPIRequestBase.CreateBuilder(ContextId).
                AppendStringToURL("dashboard/editor/datasource/getroot").
                SetHttpMethod((SessionHTTPMethod)HTTPMethod.HTTPMethodPost).
                SetBody(NativeJSONUtility.Serialize(request.ToJson())).
                SetRetainRequest(true).
                SetJSONSuccessHandler(RevealServerApiClient.DataLayerResultCommonBlock(json =>
                {
                    HandleJsonForRoot(json, handler);
                },
                errorHandler)).
                SetErrorHandler(CommonErrorBlock(errorHandler)).
                BuildAndExecute();

            return new TaskHandle(() =>
            {
                req.Cancel();
            });
        }

        private static void HandleJsonForRoot(CPJSONObject json, ObjectBlock handler)
        {
            // The reply must hold a non-empty "values" list whose first element is a dictionary.
            // Only that first element becomes the root item, and an empty list makes the index
            // fail.
            Dictionary<string, object> metadata = (Dictionary<string, object>)json.ResolveListForKey("values")[0];
            Api.MetadataItem rootMetadata = Api.MetadataItem.FromJson(metadata);

            handler(rootMetadata);
        }

        public TaskHandle ProcessCloudFileItem(Infragistics.ReportPlus.DashboardModel.BaseDataSource dataSource, CloudFile cloudFile, ObjectBlock success)
        {
            if (cloudFile is MicrosoftFile)
            {
                // The owner user id is written onto the caller's own cloudFile object, before any
                // copy is made below.
                cloudFile.SetValueForKey("_ownerUserId", MicrosoftFile.ExtractOwnerUserId(cloudFile.PathIdentifier));
            }

            CloudFile requestCloudFile = cloudFile;
            CPJSONObject dsJson = new CPJSONObject(RPDatasourceHelper.GenerateDataSourceWithProviderId(ContextId, dataSource).ToJson());

            // A generic file with a path identifier is cloned so the caller's object keeps its
            // identifier. Only the clone gets an Identifier derived from the path according to the
            // provider type. Other provider types keep the cloned identifier, and non-generic
            // files are sent as they are.
            if (cloudFile is GenericCloudFile && cloudFile.PathIdentifier != null)
            {
                requestCloudFile = new GenericCloudFile(ContextId, cloudFile.CloneJSON());

                if (cloudFile.ProviderType == CloudProviderType.GoogleDrive || cloudFile.ProviderType == CloudProviderType.GenericWeb)
                {
                    requestCloudFile.Identifier = cloudFile.PathIdentifier;
                }
                else if (cloudFile.ProviderType == CloudProviderType.Azure || cloudFile.ProviderType == CloudProviderType.Sharepoint)
                {
                    requestCloudFile.Identifier = MicrosoftFile.ExtractItemId(cloudFile.PathIdentifier);
                }
                else if (cloudFile.ProviderType == CloudProviderType.Box)
                {
                    requestCloudFile.Identifier = BoxFile.ExtractItemId(cloudFile.PathIdentifier);
                }
                else if (cloudFile.ProviderType == CloudProviderType.DropBox)
                {
                    requestCloudFile.Identifier = DropboxFile.ExtractId(cloudFile.PathIdentifier);
                }
            }

            var request = new ReportPlusCloudFileMetadataRequest(ContextId, dsJson, requestCloudFile,
            new RequestSuccessBlock((RequestBase r, object metadataJson) =>
            {
                // Here the reply is built with the MetadataItem dictionary constructor rather than
                // FromJson.
                var item = new Api.MetadataItem((Dictionary<string, object>)metadataJson);
                success(item);
            }),
            new RequestErrorBlock((RequestBase r, CloudError error) =>
            {
                
            }));

            var requestId = _reqManager.ExecuteAndManage(request);

            return new TaskHandle(() =>
            {
                CancelRequest(requestId);
            });
        }
    }
}
