/*
 * Shared helpers for web-based data providers. Cloud and CP errors become ReportPlusError values,
 * with the code, message and extra info chosen from the HTTP status, the error type and the native
 * error. These errors reach the error handlers unless the task was cancelled. Token retrieval goes
 * through the provider helper and turns an AuthenticationToken into a TokenState, parsing the JSON
 * token when no state is attached. The AWS helpers build an AmazonClient from the credentials and
 * the data source region, then look up the account id through STSClient.
 */
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Impl;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using System.Collections.Generic;
using System.Net;

namespace Infragistics.ReportPlus.DataLayer.Providers
{
    public class WebBasedProvidersUtility
    {
        /// <summary>
        /// Nothing is reported once the given handle is cancelled, so late failures of an abandoned
        /// request don't reach the caller. A null handle means there is nothing to check, and the
        /// error goes to the handler if one exists.
        /// </summary>
        public static void HandleError(CloudError error, string dsId, DataLayerErrorBlock errorHandler, TaskHandle taskHandle)
        {
            if (taskHandle == null || !taskHandle.IsCancelled)
            {
                if (errorHandler != null)
                {
                    errorHandler(CreateReportPlusError(error, dsId));
                }
            }
        }

        /// <summary>
        /// File-aware overload with no custom message extractor.
        /// </summary>
        public static ReportPlusError CreateReportPlusError(CloudError cloudError, string fileName, string dsId)
        {
            return CreateReportPlusError(cloudError, fileName, dsId, null);
        }

        /// <summary>
        /// A 404 becomes FileNotFound and carries both the file name and the data source id as
        /// additional info, so the caller can tell which file was missing. Every other code goes
        /// through the general mapping, where fileName is not used.
        /// </summary>
        public static ReportPlusError CreateReportPlusError(CloudError cloudError, string fileName, string dsId, StringForObjectBlock errorMessageFromCloudError)
        {
            switch (cloudError.ErrorCode)
            {
                case (int)HttpStatusCode.NotFound:
                    ReportPlusError re = new ReportPlusError(ReportPlusErrorCode.FileNotFound, cloudError.ErrorMessage, null);
                    re.AddAdditionalInfo(ReportPlusError.ADDITIONAL_INFO_NOT_FOUND, fileName);
                    re.AddAdditionalInfo(ReportPlusError.ADDITIONAL_INFO_DS_ID, dsId);
                    return re;
                default:
                    return CreateReportPlusError(cloudError, dsId, errorMessageFromCloudError);
            }
        }

        public static ReportPlusError CreateReportPlusError(CloudError cloudError, string dsId)
        {
            return CreateReportPlusError(cloudError, dsId, (StringForObjectBlock)null);
        }

        /// <summary>
        /// The max download size marker wins over every other check. After that, a status with a
        /// fixed text (404 or 500) makes that text the main message and moves the detailed message
        /// into additional info; otherwise the detailed message is the main one and there is no
        /// additional info. For example, a 500 with message "timeout" gives the message "500
        /// Internal Server Error" and the additional info "timeout".
        /// </summary>
        private static ReportPlusError CreateReportPlusError(CloudError cloudError, string dsId, StringForObjectBlock errorMessageFromCloudError)
        {
            if (cloudError.ErrorCode == CloudError.ErrorMaxDownloadSize)
                return ReportPlusError.CreateDownloadSizeLimitReachedError();
            string codeMessage = GetErrorMessageFromCode(cloudError);
            string errorMessage = codeMessage == null ? GetErrorMessage(cloudError, errorMessageFromCloudError) : codeMessage;
            string additionalInfo = codeMessage != null ? GetErrorMessage(cloudError, errorMessageFromCloudError) : null;
            // A 403 status or an UNAUTHORIZED type both map to AuthenticationError and record the
            // data source id; additionalInfo is not carried in this branch.
            if (cloudError.ErrorCode == (int)HttpStatusCode.Forbidden || cloudError.ErrorType == CloudErrorType.UNAUTHORIZED)
            {
                ReportPlusError re1 = new ReportPlusError(ReportPlusErrorCode.AuthenticationError, errorMessage, cloudError.NativeError);
                re1.AddAdditionalInfo(ReportPlusError.ADDITIONAL_INFO_DS_ID, dsId);
                return re1;
            }
            else if (cloudError.NativeError != null && cloudError.NativeError != null)
                return new ReportPlusError(ReportPlusErrorCode.GeneralError, errorMessage, additionalInfo, cloudError.NativeError);
            else
                return new ReportPlusError(errorMessage, additionalInfo);
        }

        /// <summary>
        /// Only 404 and 500 have fixed texts. Null for any other code tells the caller to use the
        /// detailed message instead.
        /// </summary>
        public static string GetErrorMessageFromCode(CloudError cloudError)
        {
            switch (cloudError.ErrorCode)
            {
                case (int)HttpStatusCode.NotFound:
                    return "404 Not Found";
                case (int)HttpStatusCode.InternalServerError:
                    return "500 Internal Server Error";
                default:
                    return null;
            }
        }

        /// <summary>
        /// Falls back in this order: the custom extractor's result when it is not null or empty,
        /// then the cloud error's own message, then the native error's text, and finally the bare
        /// code. For example, code 0 with nothing else set gives "CloudError: 0".
        /// </summary>
        private static string GetErrorMessage(CloudError cloudError, StringForObjectBlock errorMessageFromCloudError)
        {
            if (errorMessageFromCloudError != null)
            {
                string errorMessage = errorMessageFromCloudError(cloudError);
                if (!CPStringUtility.IsNullOrEmpty(errorMessage))
                {
                    return errorMessage;
                }
            }
            if (cloudError.ErrorMessage != null)
            {
                return cloudError.ErrorMessage;
            }
            else if (cloudError.NativeError != null)
            {
                return cloudError.NativeError.ToString();
            }
            else
            {
                return "CloudError: " + cloudError.ErrorCode;
            }
        }

        /// <summary>
        /// Only an AuthenticationToken is accepted, and null is rejected too, since a null value is
        /// not of that type. The handler gets the TokenState, and every path returns an empty task
        /// handle, so work the handler starts can't be cancelled through this handle.
        /// </summary>
        public static TaskHandle GetTokenState(IDataLayerContext context,
            IDataLayerRequestContext requestContext,
            BaseDataSource ds,
            string providerName,
            DataLayerObjectSuccessBlock handler,
            DataLayerErrorBlock errorHandler)
        {
            return ProvidersHelper.RunWithAuthenticationInfo(context, requestContext, ds, true, delegate (AuthenticationInfo authenticationInfo)
            {
                if (!(authenticationInfo is AuthenticationToken))
                {
                    errorHandler(new ReportPlusError("Invalid credentials type for " + providerName));
                    return new TaskHandle();
                }
                AuthenticationToken authenticationToken = (AuthenticationToken)authenticationInfo;
                TokenState tokenState = ToTokenState(context, requestContext, providerName, authenticationToken, errorHandler);
                // ToTokenState has already reported the error, so only an empty handle is returned
                // here.
                if (tokenState == null)
                {
                    return new TaskHandle();
                }
                handler(tokenState);
                return new TaskHandle();
            }, errorHandler);
        }

        /// <summary>
        /// An attached TokenState is used as it is; otherwise the raw Token string is parsed as
        /// JSON and loaded into a freshly created state. Either way the result must hold a token
        /// with an access token. If it doesn't, the error handler is called and null is returned,
        /// so callers must check for null.
        /// </summary>
        public static TokenState ToTokenState(IDataLayerContext context, IDataLayerRequestContext requestContext, string providerName, AuthenticationToken authenticationToken, DataLayerErrorBlock errorHandler)
        {
            TokenState tokenState = authenticationToken.TokenState;
            if (tokenState == null)
            {
                string t = authenticationToken.Token;
                if (t == null)
                {
                    errorHandler(new ReportPlusError("Token expected for " + providerName));
                    return null;
                }
                Dictionary<string, object> map = NativeJSONUtility.Deserialize(t);
                if (map == null)
                {
                    errorHandler(new ReportPlusError("Failed to parse JSON token for " + providerName));
                    return null;
                }
                CPJSONObject json = new CPJSONObject(map);
                // The state type is chosen before loading, because LoadJSON fills whichever
                // instance CreateTokenState picked.
                tokenState = CreateTokenState(context, requestContext, json);
                tokenState.LoadJSON(json);
            }
            if (tokenState.Token == null || tokenState.Token.GetAccessToken() == null)
            {
                errorHandler(new ReportPlusError("No AccessToken found in token for " + providerName));
                return null;
            }
            return tokenState;
        }

        /**
         * Handles TokenState retrieval with `BaseDataSource` as a parameter.
         * */
        public static TaskHandle GetTokenState(IDataLayerContext context,
            IDataLayerRequestContext requestContext,
            BaseDataSource dataSource,
            string providerName,
            DataLayerTaskObjectBlock taskHandleForObjectBlock,
            DataLayerErrorBlock errorHandler)
        {
            // One parent handle collects the inner work. The authentication task is added once the
            // inner call returns, and the continuation's task is added when it runs, so cancelling
            // th reaches both.
            TaskHandle th = new TaskHandle();
            TaskHandle internalTaskHandle = GetTokenState(context, requestContext, dataSource, providerName, delegate (object tokenStateObject)
            {
                TaskHandle newHandle = taskHandleForObjectBlock(tokenStateObject);
                th.AddInternalTask(newHandle); // register here that the `newHandle` belongs to the current `th`
            }, errorHandler);
            th.AddInternalTask(internalTaskHandle);
            return th;
        }

        /// <summary>
        /// A factory on the context takes precedence when it yields a state for this request.
        /// Otherwise the JSON's _type decides: "TokenState" gives a plain TokenState, and any other
        /// or missing type gives an EMTokenState.
        /// </summary>
        private static TokenState CreateTokenState(IDataLayerContext context, IDataLayerRequestContext requestContext, CPJSONObject json)
        {
            if (context.TokenStateFactory != null)
            {
                TokenState tokenState1 = context.TokenStateFactory.TokenState(requestContext);
                if (tokenState1 != null)
                {
                    return tokenState1;
                }
            }
            if (json.ContainsKey("_type") && json.ResolveStringForKey("_type") == "TokenState")
            {
                return new TokenState();
            }
            else
            {
                return new EMTokenState(null, null);
            }
        }

        /// <summary>
        /// Uses the same message fallback as for cloud errors, but without status codes; a native
        /// error is kept under GeneralError.
        /// </summary>
        public static ReportPlusError CreateReportPlusCPError(CPError cpError)
        {
            if (cpError.NativeError != null && cpError.NativeError != null)
                return new ReportPlusError(ReportPlusErrorCode.GeneralError, GetCPErrorMessage(cpError), cpError.NativeError);
            else
                return new ReportPlusError(GetCPErrorMessage(cpError));
        }
        /// <summary>
        /// Unlike HandleError, the handle is read without a null check, so callers pass a real
        /// handle.
        /// </summary>
        public static void HandleCPError(CPError error, DataLayerErrorBlock errorHandler, TaskHandle taskHandle)
        {
            if (!taskHandle.IsCancelled)
            {
                if (errorHandler != null)
                {
                    errorHandler(CreateReportPlusCPError(error));
                }
            }
        }

        /// <summary>
        /// Keeps the order of the input fields. Null input gives null, and an empty list gives an
        /// empty list.
        /// </summary>
        public static List<string> GetFieldNames(List<Field> fields)
        {
            if (fields == null)
                return null;
            List<string> fieldNames = new List<string>();
            foreach (Field field in fields)
            {
                fieldNames.Add(field.FieldName);
            }return fieldNames;
        }

        /// <summary>
        /// Falls back from the message to the native error's text, then to a fixed placeholder.
        /// </summary>
        private static string GetCPErrorMessage(CPError cpError)
        {
            if (cpError.ErrorMessage != null)
            {
                return cpError.ErrorMessage;
            }
            else if (cpError.NativeError != null)
            {
                return cpError.NativeError.ToString();
            }
            else
            {
                return "Error: NO MESSAGE ERROR";
            }
        }

        /***
         * Creates an `AmazonClient` and passes it to the continuation block.
         */
        public static TaskHandle AmazonClient(AuthenticationInfo auth, BaseDataSource ds, DataLayerTaskObjectBlock continuationBlock, DataLayerErrorBlock errorHandler)
        {
            // Validation failures go to errorHandler and return an empty task handle, so the
            // continuation never runs. A null auth fails the same way as a wrong type.
            AuthenticationAws awsCredentials = auth as AuthenticationAws;
            if (awsCredentials == null)
            {
                errorHandler(new ReportPlusError("Credentials are missing or have the wrong type. Expected 'AWS'."));
                return new TaskHandle();
            }
            // The region is read from the data source's properties and is required; STSClient uses
            // it to pick its host.
            string region = (string)ds.Properties.GetObjectValue(EngineConstants.RegionPropertyName);
            if (region == null)
            {
                errorHandler(new ReportPlusError("Region has not been set and it is required."));
                return new TaskHandle();
            }
            AmazonClient amazonClient = new AmazonClient(awsCredentials.Key, awsCredentials.Secret, region);
            return continuationBlock(amazonClient);
        }

        /// <summary>
        /// Chains the AWS helpers: it builds the client, creates the caller identity request, runs
        /// it, and returns a handle that cancels that request. The account id string reaches
        /// success when the reply is parsed, and STS failures are mapped with the data source id.
        /// </summary>
        public static TaskHandle GetAccount(AuthenticationInfo authenticationInfo, BaseDataSource ds, StringBlock success, DataLayerErrorBlock errorHandler)
        {
            return AmazonClient(authenticationInfo, ds, delegate (object azClientO)
            {
                Request httpRequest = new STSClient((AmazonClient)azClientO).GetCallerIdentity(
                    delegate (object o)
                    {
                        success(STSClient.AccountId((CPDictionary)o));
                    },
                    delegate (CloudError e)
                    {
                        errorHandler(CreateReportPlusError(e, ds.Id));
                    });
                // GetCallerIdentity only builds the request, so it is executed here before its
                // cancel handle is returned.
                httpRequest.Execute();
                return new TaskHandle(() =>
                {
                    httpRequest.Cancel();
                });
            }, errorHandler);
        }
    }
}
