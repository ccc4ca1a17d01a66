/*
 * Holds, as separately settable properties with no logic of their own, the inputs a URL-building
 * step can read: the REST configuration, URL parameter values, filters by field name, fields to
 * fetch, layer and request contexts, data source and item, token state and credentials.
 */
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Providers.RestApi;
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Providers.JSON;

namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi {
    public class BuildUrlContext {

        /// <summary>
        /// Sets nothing, so every property stays null until a caller assigns it.
        /// </summary>
        public BuildUrlContext() {
        }

        public RestApiConfiguration Configuration { get; set; }

        public CPDictionary UrlParameterValues { get; set; }

        public CPDictionary FiltersByFieldName { get; set; }

        public List<string> NamesOfFieldsToFetch { get; set; }

        public IDataLayerContext DataLayerContext { get; set; }

        public IDataLayerRequestContext RequestContext { get; set; }

        public BaseDataSource DataSource { get; set; }

        public BaseDataSourceItem DataSourceItem { get; set; }

        public TokenState TokenState { get; set; }

        public RQCredentials Credentials { get; set; }
    }
}
