/*
 * Pages by copying a value from the response into a configured query parameter of the current URL.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer.Providers.JSON;
using Infragistics.ReportPlus.DataLayer.Providers.RestApi;

namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi
{
  public class RestApiOffsetPagination : RestApiFlattenerListenerPagination, IConfigurationObjectFactory
  {
    private readonly string offsetQueryParameterName;
    public RestApiOffsetPagination() 
    {
    }

    public RestApiOffsetPagination(Dictionary<string, object> cfg) : base(cfg)
    {
      this.offsetQueryParameterName = JsonUtility.LoadString(cfg, "offsetQueryParameterName");
    }

    public object Create(Dictionary<string, object> json)
    {
      return new RestApiOffsetPagination(json);
    }

    public override void Process(RestApiExecution execution)
    {
      String s = this.NextPageValue(execution);
      if (s == null)
      {
        execution.NextPageRequestURL = null;
        return;
      }

      // Setting NextPageRequestURL first makes SetCurrentPageUrlQueryParam write into it rather
      // than into the first URL. Example: parameter "offset" and response value "50" turn
      // ?offset=0 into ?offset=50.
      execution.NextPageRequestURL = execution.CurrentPageUrl;
      execution.SetCurrentPageUrlQueryParam(this.offsetQueryParameterName, s);
    }
  }
}
