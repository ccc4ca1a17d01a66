/*
 * Creates HttpRequestBuilder2 instances for backend endpoints, each starting from the base URL
 * with a fixed path segment appended.
 */
using System;
using Infragistics.Reveal;

namespace Infragistics
{
    public class BackendClientRequestBuilderFactory
    {
        /// <summary>
        /// Called again on every builder request, so a changed base URL applies to the next builder
        /// made.
        /// </summary>
        private readonly Func<string> baseUrlFunction;

        public BackendClientRequestBuilderFactory(Func<string> baseUrlFunction)
        {
            this.baseUrlFunction = baseUrlFunction;
        }

        public HttpRequestBuilder2 DataSourcesRequestBuilder()
        {
            return new HttpRequestBuilder2().SetUrl(baseUrlFunction()).AppendStringToUrl("datasources/");
        }

        public HttpRequestBuilder2 DataSourceItemsRequestBuilder()
        {
            return new HttpRequestBuilder2().SetUrl(baseUrlFunction()).AppendStringToUrl("datasourceItems/");
        }

        public HttpRequestBuilder2 DashboardRequestBuilder()
        {
            return new HttpRequestBuilder2().SetUrl(baseUrlFunction()).AppendStringToUrl("dashboard/");
        }

        public HttpRequestBuilder2 CredentialsRequestBuilder()
        {
            return new HttpRequestBuilder2().SetUrl(baseUrlFunction()).AppendStringToUrl("credentials/");
        }
    }
}
