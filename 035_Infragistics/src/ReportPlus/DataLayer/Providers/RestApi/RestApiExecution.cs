/*
 * Holds the state of one paged REST request run. That state covers the first URL, the next-page
 * URL set by pagination processors, the page and row counters, the flattener that parses
 * responses, and a variable bag where processors keep their per-run objects. The current page URL
 * is the next-page URL once one is set, and otherwise the first URL.
 */
using Infragistics.ReportPlus.DataLayer.Providers.JSON;
using CP = Infragistics;
using Infragistics;

namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi
{
    public class RestApiExecution
    {
        public string Url { get; set; }
        public RestApiExecution()
        {
            ExecutionVariables = new CPDictionary();
        }
        public string BodyString { get; set; }
        public JSONFlattener JsonFlattener { get; set; }
        public string NextPageRequestURL { get; set; }

        public bool HasNextPage
        {
            get
            {
                // Processors end paging by setting NextPageRequestURL to null.
                return NextPageRequestURL != null;
            }
        }

        public string CurrentPageUrl
        {
            get
            {
                return this.NextPageRequestURL == null ? this.Url : this.NextPageRequestURL;
            }
        }

        /// <summary>
        /// Parses the current URL's query, adds or replaces one encoded parameter, and writes the
        /// result back into whichever URL is current, so later reads of CurrentPageUrl see the
        /// change.
        /// </summary>
        public void SetCurrentPageUrlQueryParam(string name, string value)
        {
            CPDictionary qp = CP.CPStringUtility.GetQueryParametersDictionary(this.CurrentPageUrl, false);
            name = NativeStringUtility.EncodeURIQueryParam(name);
            value = NativeStringUtility.EncodeURIQueryParam(value);
            qp[name] = value;
            string url =  RQHTTPUtils.ReplaceQueryString(CurrentPageUrl, qp, false);
            if (this.NextPageRequestURL != null)
            {
              this.NextPageRequestURL = url;
            }
            else
            {
              this.Url = url;
            }
        }


        public BuildUrlContext BuildUrlContext { get; set; }
        public int PageCount { get; set; }
        public int RowCount { get; set; }
        public CPDictionary ExecutionVariables { get; private set; }
    }
}
