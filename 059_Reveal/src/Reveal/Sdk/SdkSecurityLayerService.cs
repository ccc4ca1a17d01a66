/*
 * Connects the data layer's callback-based authentication requests to an async
 * IRVAuthenticationProvider. GetAuthenticationInfo converts the model data source to its SDK form
 * and asks the provider for a credential. It then maps that credential to the matching
 * AuthenticationInfo subtype through AuthenticationInfo and hands the result to the success
 * callback.
 */
using Infragistics;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Reveal.Sdk.Data;
using System;

namespace Reveal.Sdk
{
    public class SdkSecurityLayerService : ISecurityLayerService
    {
        private readonly IRVAuthenticationProvider _authenticationProvider = null;

        public SdkSecurityLayerService(IRVAuthenticationProvider authProvider)
        {
            _authenticationProvider = authProvider;
        }

        /// <summary>
        /// Checks the credential kinds in order. A null or unrecognized credential yields null,
        /// while RVIntegratedAuthenticationCredential yields an empty-credentials object rather
        /// than null.
        /// </summary>
        public static AuthenticationInfo AuthenticationInfo(IRVDataSourceCredential credential)
        {
            if (credential is RVUsernamePasswordDataSourceCredential)
            {
                RVUsernamePasswordDataSourceCredential usernamePasswordCred = (RVUsernamePasswordDataSourceCredential)credential;
                return new AuthenticationCredentials()
                {
                    User = usernamePasswordCred.UserName,
                    Domain = usernamePasswordCred.Domain,
                    Password = usernamePasswordCred.Password
                };
            }
            else if (credential is RVBearerTokenDataSourceCredential)
            {
                RVBearerTokenDataSourceCredential oauthCred = (RVBearerTokenDataSourceCredential)credential;
                String token = oauthCred.Token;
                // Without a token nothing is built and null is returned.
                if (token == null)
                {
                    return null;
                }
                Token tokenObj = new Token();
                tokenObj.SetAccessToken(token);
                // The token is set to expire one hour from now in Unix milliseconds; if now were
                // 1,000,000 ms, it would expire at 4,600,000 ms.
                tokenObj.SetExpirationTime(DateTimeOffset.Now.AddHours(1).ToUnixTimeMilliseconds());

                var tokenState = new TokenState(null);
                tokenState.UserInfo = new CloudAccountUserInfo();
                // The user id identifies the token state; when it is absent, the token string
                // itself is used.
                tokenState.AdditionalIdentifier = oauthCred.UserId ?? token;
                tokenState.Token = tokenObj;

                return new AuthenticationToken()
                {
                    Token = tokenState.Token.ConvertToString(),
                    TokenState = tokenState
                };
            }
            else if (credential is RVAmazonWebServicesCredentials)
            {
                RVAmazonWebServicesCredentials awsCreds = (RVAmazonWebServicesCredentials)credential;
                return new AuthenticationAws()
                {
                    Key = awsCreds.Key,
                    Secret = awsCreds.Secret,
                    SessionToken = awsCreds.SessionToken
                };
            }
            else if (credential is RVHeadersDataSourceCredentials)
            {
                var headers = ((RVHeadersDataSourceCredentials)credential).Headers;
                var headersJson = new CPDictionary();
                // Headers are copied one key at a time into a CPDictionary, the form
                // AuthenticationHeaders takes.
                foreach (var key in headers.Keys)
                {
                    headersJson[key] = headers[key];
                }
                return new AuthenticationHeaders(headersJson);
            }
            else if (credential is RVIntegratedAuthenticationCredential)
            {
                return new AuthenticationEmptyCredentials();
            }
            return null;
        }

        public void GetAuthenticationInfo(IDataLayerContext context, IDataLayerRequestContext requestContext, BaseDataSource dataSource, DataLayerAuthenticationInfoSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            RVDashboardDataSource sdkDataSource = DataSourceUtility.CreateSdkDataSource(dataSource);

            // The callbacks run inside the continuation, not on the calling thread, and
            // GetAuthenticationInfo returns before either is invoked.
            _authenticationProvider.ResolveCredentialsAsync(sdkDataSource).ContinueWith(t =>
            {
                // A failed or cancelled resolution is reported through the error handler; otherwise the handler
                // always runs, even when the mapped result is null.
                if (t.IsFaulted || t.IsCanceled)
                {
                    // A faulted task supplies its AggregateException; a cancelled task has none,
                    // so an OperationCanceledException is created to report.
                    errorHandler.Invoke(ReportPlusError.CreateError((Exception)t.Exception ?? new OperationCanceledException()));
                }
                else
                {
                    var result = AuthenticationInfo(t.Result);
                    handler.Invoke(result);
                }
            });
        }

        public string GetUserId(IDataLayerContext context, IDataLayerRequestContext requestContext)
        {
            // No user id is supplied for any context.
            return null;
        }
    }
}
