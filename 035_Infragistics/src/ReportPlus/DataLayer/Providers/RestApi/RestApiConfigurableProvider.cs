/*
 * A table data provider driven by a RestApiConfiguration. The configuration supplies the field
 * definitions, and a RestApiConnector built from it serves schema and data. Capability checks give
 * fixed answers: they allow column selection, filters and totals, but not distinct values or
 * sorting. LoadData passes requests and errors through two overridable hooks around the connector.
 * Operations this provider does not serve report an internal error straight to the error handler.
 */
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi
{
	public class RestApiConfigurableProvider : RestApiProvider, ITableDataProvider
	{
		/// <summary>
		/// Set once in the constructor; Connector is built from the same instance, so both read the
		/// same field definitions.
		/// </summary>
		protected RestApiConfiguration Configuration { get; private set; }
		protected RestApiConnector Connector { get; private set; }

		public RestApiConfigurableProvider(RestApiConfiguration configuration)
		{
			this.Configuration = configuration;

			Connector = new RestApiConnector(this.Configuration);
		}

		public override IMetadataProvider GetMetadataProvider()
		{
			return new RestApiMetadataProvider();
		}

		/// <summary>
		/// Answers synchronously: the handler runs before the TaskHandle is returned, with columns
		/// built from every field the connector lists; request is not consulted.
		/// </summary>
		public TaskHandle GetSchema(IDataLayerContext context, ProviderSchemaRequest request, DataLayerSchemaSuccessBlock handler, DataLayerErrorBlock errorHandler)
		{
			handler(EngineUtility.TableSchemaColumnList(Connector.AllFields));
			return new TaskHandle();
		}

		public virtual bool IsColumnSelectionSupported(BaseDataSource ds, BaseDataSourceItem dsItem)
		{
			return true;
		}

		public virtual bool IsDistinctSupported(BaseDataSource ds, BaseDataSourceItem dsItem, Field field)
		{
			return false;
		}

		public bool IsDistinctWithAdditionalFieldsSupported(BaseDataSource ds, BaseDataSourceItem dsItem) 
		{
			return false;
		}

		public virtual bool IsFilterSupported(BaseDataSource ds, BaseDataSourceItem dsItem, Field field, Filter filter)
		{
			return true;
		}

		public virtual bool IsSortingSupported(BaseDataSource ds, BaseDataSourceItem dsItem)
		{
			return false;
		}

		public bool AreTotalsSupported(BaseDataSource ds, TabularDataSpec dataSpec, List<Field> selectedFields, DataLayerErrorBlock errorHandler)
		{
			return true;
		}

		public virtual TaskHandle LoadData(IDataLayerContext context, ProviderDataRequest request, IDataLoader loader, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
		{
			// The request passes through InterceptRequest before the connector sees it, and any
			// connector error passes through InterceptError, so subclasses can rewrite either.
			return Connector.LoadData(context, InterceptRequest(request), loader, handler, e => { InterceptError(e, errorHandler); });
		}

		protected virtual ProviderDataRequest InterceptRequest(ProviderDataRequest request)
		{
			return request;
		}

		/// <summary>
		/// By default the error is forwarded unchanged; an override that never calls errorHandler
		/// leaves the caller without an error callback.
		/// </summary>
		protected virtual void InterceptError(ReportPlusError e, DataLayerErrorBlock errorHandler)
		{
			errorHandler(e);
		}

		public TaskHandle LoadDefaultsInDataSpec(IDataLayerContext context, RequestContext requestContext, TabularDataSpec spec, DataLayerObjectSuccessBlock handler, DataLayerErrorBlock errorHandler)
		{
			// The success handler is never called here; the error is reported synchronously and an
			// empty TaskHandle is returned, as in the three methods below.
			errorHandler(new ReportPlusError("Internal error: unexpected call to load spec defaults"));
			return new TaskHandle();
		}

		public virtual TaskHandle LoadDistinctValues(IDataLayerContext context, ProviderFieldDataRequest request, IDataLoader loader, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
		{
			errorHandler(new ReportPlusError("Internal error: unexpected call to load distinct values"));
			return new TaskHandle();
		}

		public TaskHandle PreLoadData(IDataLayerContext context, ProviderDataRequest request, IDataLoader loader, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
		{
			errorHandler(new ReportPlusError("Internal error: unexpected call to pre load spec data"));
			return new TaskHandle();
		}

		public override TaskHandle VerifyConnection(IDataLayerContext context, ProviderVerifyConnectionRequest request, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
		{
			errorHandler(new ReportPlusError("Internal error: unexpected call to verify connection"));
			return new TaskHandle();
		}

		/// <summary>
		/// Dimensions get null. A measure with an AggregationExpression is marked not aggregatable
		/// but carries that expression; otherwise the field's Aggregatable flag decides.
		/// </summary>
		public FieldAggregationInfo GetFieldAggregationInfo(string fieldName)
		{
			RestApiProviderField field = Configuration.Field(fieldName);

			if (field.IsDimension)
				return null;

			FieldAggregationInfo aggregationInfo;

			if (field.AggregationExpression != null)
				aggregationInfo = new FieldAggregationInfo(fieldName, false, field.AggregationExpression);
			else
				aggregationInfo = new FieldAggregationInfo(fieldName, field.Aggregatable);

			return aggregationInfo;
		}

		/// <summary>
		/// True exactly when the configuration returns a field for this name.
		/// </summary>
		public bool OwnsField(string fieldName)
		{
			return Configuration.Field(fieldName) != null;
		}

		/// <summary>
		/// Resolved through the connector rather than the configuration to get the dashboard model
		/// Field.
		/// </summary>
		public DashboardModel.Field GetField(string fieldName)
		{
			return Connector.RVField(fieldName);
		}
	}
}
