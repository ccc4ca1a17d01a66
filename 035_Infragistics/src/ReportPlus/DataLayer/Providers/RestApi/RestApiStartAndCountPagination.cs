/*
 * Pages by a start index and a page size sent as query parameters. Prepare sets start 0 and the
 * page size when PageCount is 0. Process moves start forward one page while every page so far has
 * come back full.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer.Providers.JSON;

namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi
{
  public class RestApiStartAndCountPagination : IRestApiRequestPreparer, IRestApiResponseProcessor, IConfigurationObjectFactory
  {
    private readonly Int32 pageSize;
    private readonly String startParameterName;
    private readonly String pageSizeParameterName;

    public RestApiStartAndCountPagination() { }

    public RestApiStartAndCountPagination(Dictionary<String, Object> cfg)
    {
      this.pageSize = JsonUtility.LoadInt(cfg, "pageSize");
      this.startParameterName = JsonUtility.LoadString(cfg, "startParameterName");
      this.pageSizeParameterName = JsonUtility.LoadString(cfg, "pageSizeParameterName");
    }

    public RestApiStartAndCountPagination(Int32 pageSize, String startParameterName, String pageSizeParameterName)
    {
      this.pageSize = pageSize;
      this.startParameterName = startParameterName;
      this.pageSizeParameterName = pageSizeParameterName;
    }

    #region IRestApiRequestPreparer Members

    public void Prepare(RestApiExecution execution)
    {
      // Only the first page gets the parameters here; later pages reuse the URL that Process
      // rewrote.
      if (execution.PageCount == 0)
      {
        const Int32 start = 0;
        execution.SetCurrentPageUrlQueryParam(this.startParameterName, NativeStringUtility.ToString(start));
        execution.SetCurrentPageUrlQueryParam(this.pageSizeParameterName, NativeStringUtility.ToString(this.pageSize));
      }
    }
    #endregion
    #region IRestApiResponseProcessor Members

    public virtual void Process(RestApiExecution execution)
    {
      // RowCount is compared with the number of rows that full pages would hold so far. Example:
      // pageSize 100 with PageCount 1 needs RowCount 200, and 180 means a short page, so paging
      // stops.
      if (this.pageSize * (execution.PageCount + 1) != execution.RowCount)
      {
        execution.NextPageRequestURL = null;
        return;
      }

      execution.NextPageRequestURL = execution.CurrentPageUrl;
      // Example: PageCount 1 and pageSize 100 set start to 200 for the following page.
      execution.SetCurrentPageUrlQueryParam(this.startParameterName, NativeStringUtility.ToString((execution.PageCount + 1) * pageSize));
    }
    #endregion

    public object Create(Dictionary<String, Object> json)
    {
      return new RestApiStartAndCountPagination(json);
    }
  }
}
