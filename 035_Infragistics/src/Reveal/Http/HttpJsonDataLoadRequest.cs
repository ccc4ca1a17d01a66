/*
 * Carries what DefaultHttpJsonDataClient needs to load JSON: data source, URL, pagination object,
 * iteration depth and field schema, all set once by the constructor.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics.Reveal.Http
{
	public class HttpJsonDataLoadRequest
	{
		public BaseDataSource DataSource { get; private set; }
		public String Url { get; private set; }
		public object Pagination { get; private set; }
		public int IterationDepth { get; private set; }

		/// <summary>
		/// A null schema makes DefaultHttpJsonDataClient report an error instead of loading.
		/// </summary>
		public List<Field> Schema { get; private set; }
	

		public HttpJsonDataLoadRequest(BaseDataSource dataSource, string url, object pagination, int iterationDepth, List<Field> schema)
		{
			DataSource = dataSource;
			Url = url;
			Pagination = pagination;
			IterationDepth = iterationDepth;
			Schema = schema;
		}
	}
}
