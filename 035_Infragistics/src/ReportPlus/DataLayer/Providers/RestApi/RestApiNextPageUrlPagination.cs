/*
 * Takes the next-page URL straight from the response value at the configured path; a null value
 * ends paging.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer.Providers.JSON;

namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi
{
  public class RestApiNextPageUrlPagination : RestApiFlattenerListenerPagination
  {
    public RestApiNextPageUrlPagination(Dictionary<string, object> cfg) : base (cfg) { }

    public override void Process(RestApiExecution execution)
    {
      String s = this.NextPageValue(execution);
      execution.NextPageRequestURL = s;
    }
  }
}
