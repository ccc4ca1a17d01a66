/*
 * Parses a data-layer JSON dictionary into an error or a global filter values result. The "error"
 * key is read first, and "filter" becomes Result only when no error was found, so at most one of
 * the two is set.
 */
using System.Collections.Generic;

using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
	public class GlobalFilterValuesResponse
	{
		public GlobalFilterValuesResult Result { get; set; }
		public ReportPlusError Error { get; set; }

		public GlobalFilterValuesResponse()
		{
		}

		public GlobalFilterValuesResponse(Dictionary<string, object> json)
		{
			var error = JsonUtility.LoadObject(json, "error");
			if(error != null)
			{
				Error = new ReportPlusError((Dictionary<string, object>)error);
			}

			var result = JsonUtility.LoadObject(json, "filter");
			if(Error == null && result != null)
			{
				Result = new GlobalFilterValuesResult((Dictionary<string, object>)result);
			}
		}
	}
}
