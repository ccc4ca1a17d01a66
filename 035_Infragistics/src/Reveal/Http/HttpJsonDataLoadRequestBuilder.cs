/*
 * Fluent builder for HttpJsonDataLoadRequest. Each setter stores one value and returns the builder
 * so calls can be chained before Build.
 */
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics.Reveal.Http
{
	public class HttpJsonDataLoadRequestBuilder
	{
		BaseDataSource dataSource;
		string url;
		object pagination;
		/// <summary>
		/// Stays zero if SetIterationDepth is never called; the other unset fields stay null.
		/// </summary>
		int iterationDepth;
		List<Field> schema;

		public HttpJsonDataLoadRequestBuilder(BaseDataSource dataSource)
		{
			this.dataSource = dataSource;
		}

		public HttpJsonDataLoadRequestBuilder SetUrl(string url)
		{
			this.url = url;
			return this;
		}

		public HttpJsonDataLoadRequestBuilder SetPagination(object pagination)
		{
			this.pagination = pagination;
			return this;
		}

		public HttpJsonDataLoadRequestBuilder SetIterationDepth(int depth)
		{
			this.iterationDepth = depth;
			return this;
		}

		public HttpJsonDataLoadRequestBuilder SetSchema(List<Field> schema)
		{
			this.schema = schema;
			return this;
		}

		/// <summary>
		/// Can be called more than once; each call makes a new request from the current values.
		/// </summary>
		public HttpJsonDataLoadRequest Build()
		{
			return new HttpJsonDataLoadRequest(dataSource, url, pagination, iterationDepth, schema);
		}

	}
}
