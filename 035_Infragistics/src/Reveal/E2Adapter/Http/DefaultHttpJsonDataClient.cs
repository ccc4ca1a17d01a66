/*
 * Loads JSON from an HTTP endpoint by turning a load request into a REST API configuration and
 * running it through RestApiConnector. Each schema field becomes a provider field whose column
 * config holds its name and numeric type code. The pagination object is added as both preparer and
 * request processor, and requests go through NoTokenRefreshRequestPerformer.
 */
using System;
using System.Collections.Generic;
using Infragistics.Reveal.Http;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Providers.RestApi;
using Infragistics.ReportPlus.DataLayer.Providers.RestApi.ModelParsers;
using Infragistics.Reveal.E2Adapter.Data;
using Infragistics.Reveal.E2Adapter.Parse;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Providers.OData;
using Infragistics.ReportPlus.DataLayer.Providers.JSON;
using Infragistics.Reveal.Core.Expressions.Lox;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics;
using Infragistics.ReportPlus.DataLayer.Providers.RestApi.Download;
using Infragistics.CloudAccess;
using Infragistics.ReportPlus.DataLayer.Engine.EngineTasks;
using Infragistics.Reveal.Core;
using Infragistics.ReportPlus.DataLayer.Providers;

namespace Infragistics.Reveal.E2Adapter.Http
{
	public class DefaultHttpJsonDataClient : IHttpJsonDataClient
	{
		// Dependencies
		private readonly IDataLayerContext dataLayerContext;
		private readonly IDataLayerRequestContext dataLayerRequestContext;
		public DefaultHttpJsonDataClient(IDataLayerContext dataLayerContext, IDataLayerRequestContext dataLayerRequestContext)
		{
			this.dataLayerContext = dataLayerContext;
			this.dataLayerRequestContext = dataLayerRequestContext;

		}

		public TaskHandle RequestData(HttpJsonDataLoadRequest loadRequest, IDataLoader dataLoader, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
		{

			List<Field> schema = loadRequest.Schema;
			// A null schema is rejected: the error handler runs synchronously and an empty
			// TaskHandle is returned without any request.
			if (schema == null)
			{
				errorHandler.Invoke(new ReportPlusError("Get all fields not currently supported"));
				return new TaskHandle();
			}

			RestApiConfiguration provider = new RestApiConfiguration();
			for (int i = 0; i < schema.Count; i++)
			{
				var col = schema[i];
				RestApiProviderField providerField = new RestApiProviderField();
				providerField.ProviderName = col.FieldName;
				providerField.Type = col.FieldType;
				providerField.ColumnConfig = new Dictionary<string, object>();
				// The column config's key and type copy the field's own name and its type as
				// converted by TabularDataSourceConfig.
				providerField.ColumnConfig["key"] = providerField.ProviderName;
				providerField.ColumnConfig["type"] = TabularDataSourceConfig.DashboardDataTypeToInt(providerField.Type);
				provider.ProviderFields.Add(providerField);
			}

			provider.IterationDepth = loadRequest.IterationDepth;

			var pagination = loadRequest.Pagination;
			// The same pagination object goes into both lists.
			provider.Preparers.Add(pagination);
			provider.RequestProcessors.Add(pagination);

			provider.RequestPerformer = new NoTokenRefreshRequestPerformer();

			RestApiConnector connector = new RestApiConnector(provider);
			// ServiceUrl is set after the connector is constructed but before LoadData runs.
			provider.ServiceUrl = loadRequest.Url;
			// The requested field names come from the same schema, and a new empty dictionary is
			// passed in.
			return connector.LoadData(this.dataLayerContext, this.dataLayerRequestContext, WebBasedProvidersUtility.GetFieldNames(schema), new CPDictionary(), loadRequest.DataSource, null, dataLoader, handler, errorHandler);
		}
	}
}
