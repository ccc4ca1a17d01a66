/*
 * Loads tabular data from a configured REST API into a data loader, one page per request. LoadData
 * turns the selected names into fields and adds the fields that calculated fields depend on. It
 * fills a BuildUrlContext from request parameters, data-source properties and item values, and
 * resolves authentication before building the URL and body. Each page's JSON is streamed through a
 * fresh JSONFlattener into a shared mapping row; for every row, calculated values are computed,
 * copied into the loader row, appended and cleared. After each response the processors run, and
 * either the next page is chained onto the same task handle or the loader is finished and the
 * success handler called.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.ReportPlus.DataLayer.Providers.JSON;
using System;
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi
{
    public class RestApiConnector
    {
        private RestApiConfiguration Configuration { get; set; }

        /// <summary>
        /// Field objects for every configured field name. They serve as the full set used to
        /// resolve what calculated fields depend on and to sort calculations.
        /// </summary>
        public List<Field> AllFields { get; private set; }

        public RestApiConnector(RestApiConfiguration configuration)
        {
            Configuration = configuration;
            AllFields = ToFieldList(configuration.AllFieldNames());
        }

        /// <summary>
        /// Adapter for a ProviderDataRequest. Each filter field becomes an entry keyed by its field
        /// name holding its Filter; a later duplicate name overwrites an earlier one. No explicit
        /// authentication is passed, so the stored one is used.
        /// </summary>
        public TaskHandle LoadData(IDataLayerContext context, ProviderDataRequest request, IDataLoader loader, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            CPDictionary requestParameters = new CPDictionary();
            if (request.Filters != null)
            {
                foreach (Field field in request.Filters)
                {
                    requestParameters[field.FieldName] = field.Filter;
                }
            }

            return LoadData(
                context, 
                request.RequestContext, 
                WebBasedProvidersUtility.GetFieldNames(request.SelectedFields), 
                requestParameters, 
                request.DataSource, 
                request.DataSourceItem, 
                loader, 
                handler, 
                errorHandler);
        }


        /// <summary>
        /// Runs handler once authentication has been applied to buildUrlContext. Anonymous
        /// configurations skip authentication entirely, and an explicitly supplied
        /// AuthenticationInfo wins. Otherwise the info for the data source is obtained through
        /// ProvidersHelper and applied in its callback.
        /// </summary>
        private TaskHandle ApplyAuthentication(
            BuildUrlContext buildUrlContext,
            AuthenticationInfo explicitAuthenticationInfo, 
            DataLayerTaskBlock handler, 
            DataLayerErrorBlock errorHandler)
        {
            if (Configuration.Anonymous)
            {
                return handler();
            }

            if (explicitAuthenticationInfo != null)
            {
                return ApplyAuthenticationContinuation(buildUrlContext, handler, errorHandler, explicitAuthenticationInfo);
            }

            return ProvidersHelper.RunWithAuthenticationInfo(
                buildUrlContext.DataLayerContext,
                buildUrlContext.RequestContext,
                buildUrlContext.DataSource,
                false,
                delegate (AuthenticationInfo authInfo)
                {
                    return this.ApplyAuthenticationContinuation(buildUrlContext, handler, errorHandler, authInfo);
                },
                errorHandler
            );
        }

        private TaskHandle ApplyAuthenticationContinuation(
            BuildUrlContext buildUrlContext, 
            DataLayerTaskBlock handler, 
            DataLayerErrorBlock errorHandler,
            AuthenticationInfo authInfo)
        {
            // Null or empty credentials apply nothing and go straight to handler. A token becomes
            // a TokenState, basic credentials become RQCredentials for the request performer, and
            // header authentication adds headers.
            if (authInfo != null && !(authInfo is AuthenticationEmptyCredentials))
            {
                if (authInfo is AuthenticationToken)
                {
                    TokenState tokenState = WebBasedProvidersUtility.ToTokenState(
                        buildUrlContext.DataLayerContext,
                        buildUrlContext.RequestContext,
                        Configuration.ConnectorName,
                        (AuthenticationToken)authInfo,
                        errorHandler);
                    // ToTokenState is given errorHandler, so a null result ends the load: an empty
                    // TaskHandle is returned and handler never runs.
                    if (tokenState == null)
                    {
                        return new TaskHandle();
                    }

                    if (tokenState.UserInfo != null)
                    {
                        // Exposes the OAuth user id as the oauthUserId URL parameter, wrapped so
                        // that a null id is stored as a value.
                        buildUrlContext.UrlParameterValues["oauthUserId"] = NativeNullableUtility.WrapNull(tokenState.UserInfo.GetUserId());
                    }

                    buildUrlContext.TokenState = tokenState;
                }
                else if (authInfo is AuthenticationCredentials)
                {
                    AuthenticationCredentials api = (AuthenticationCredentials)authInfo;
                    buildUrlContext.Credentials = new Infragistics.RQCredentials(api.User, api.Password, api.Domain);
                }
                else if(authInfo is AuthenticationHeaders)
                {
                    // buildUrlContext.Configuration is this connector's own Configuration object,
                    // so these headers go into its ServiceHeaders, which the request performer
                    // sends.
                    buildUrlContext.Configuration.ServiceHeaders.AddAll(((AuthenticationHeaders)authInfo).Headers);
                }
                else
                {
                    // Any other AuthenticationInfo subtype is rejected: the error is reported and
                    // an empty TaskHandle is returned without running handler.
                    errorHandler(new ReportPlusError("Invalid credentials type for this provider"));
                    return new TaskHandle();
                }
            }

            return handler();
        }

        /// <summary>
        /// Overload without explicit authentication. It passes null, so ApplyAuthentication looks
        /// up stored credentials unless the configuration is anonymous.
        /// </summary>
        public TaskHandle LoadData(
            IDataLayerContext context,
            IDataLayerRequestContext requestContext,
            List<string> selectedFieldNames,
            CPDictionary filtersByFieldName,
            BaseDataSource dataSource,
            BaseDataSourceItem dsItem,
            IDataLoader loader,
            DataLayerSuccessBlock handler,
            DataLayerErrorBlock errorHandler)
        {
            return LoadData(
                context,
                requestContext,
                selectedFieldNames,
                filtersByFieldName,
                dataSource,
                dsItem,
                loader,
                (AuthenticationInfo)null,
                handler,
                errorHandler
                );
        }

        public TaskHandle LoadData(
            IDataLayerContext context, 
            IDataLayerRequestContext requestContext,
            List<string> selectedFieldNames, 
            CPDictionary filtersByFieldName,
            BaseDataSource dataSource, 
            BaseDataSourceItem dsItem, 
            IDataLoader loader, 
            AuthenticationInfo authenticationInfo,
            DataLayerSuccessBlock handler, 
            DataLayerErrorBlock errorHandler)
        {
            // A null selection means every configured field; LoadMetadataItems relies on this.
            if (selectedFieldNames == null)
            {
                selectedFieldNames = this.Configuration.AllFieldNames();
            }

            // This dictionary is shared by reference with buildUrlContext. Request parameters,
            // data-source properties and item values all end up in the one map that BuildUrl
            // reads.
            CPDictionary urlParameterValues = new CPDictionary();
            List<Field> selectedFields = ToFieldList(selectedFieldNames);
            List<Field> fieldsToFetch = CreateFieldsToFetchList(selectedFields);
            List<string> namesOfFieldsToFetch = WebBasedProvidersUtility.GetFieldNames(fieldsToFetch);

            BuildUrlContext buildUrlContext = new BuildUrlContext();
            buildUrlContext.UrlParameterValues = urlParameterValues;
            buildUrlContext.FiltersByFieldName = filtersByFieldName;
            buildUrlContext.NamesOfFieldsToFetch = namesOfFieldsToFetch;
            buildUrlContext.Configuration = Configuration;
            buildUrlContext.DataLayerContext = context;
            buildUrlContext.RequestContext = requestContext;
            buildUrlContext.DataSource = dataSource;
            buildUrlContext.DataSourceItem = dsItem;
            // Each configured request parameter processes the context in turn. The first one that
            // returns false stops the load with an empty TaskHandle, and handler is not called.
            foreach (RestApiRequestParameter param in Configuration.RestApiRequestParameters)
            {
                if (!param.Process(buildUrlContext, errorHandler))
                {
                    return new TaskHandle();
                }
            }

            // On a key collision, later sources overwrite earlier ones: data-source properties,
            // then item properties, then item parameters. For example, a key present in both item
            // properties and item parameters ends with the parameter's value.
            NativeTypedDictionary dsProp = dataSource.Properties;
            foreach (string prop in dsProp.GetAllKeys())
            {
                urlParameterValues[prop] = (dsProp.GetObjectValue(prop));
            }
            if (dsItem != null)
            {
                NativeTypedDictionary prop = dsItem.Properties;
                foreach (string name in prop.GetAllKeys())
                {
                    urlParameterValues[name] = prop.GetObjectValue(name);
                }
                NativeTypedDictionary param = dsItem.Parameters;
                foreach (string name in param.GetAllKeys())
                {
                    urlParameterValues[name] = param.GetObjectValue(name);
                }

            }

            return ApplyAuthentication(
                buildUrlContext,
                authenticationInfo,
                delegate ()
                {
                    // URL and body are built only inside the authentication continuation, so
                    // values it adds, such as oauthUserId, are already in urlParameterValues.
                    RestApiExecution raex = new RestApiExecution();

                    raex.Url = this.Configuration.BuildUrl(urlParameterValues);
                    raex.BuildUrlContext = buildUrlContext;
                    if (this.Configuration.RequestBodyProducer != null)
                    {
                        raex.BodyString = this.Configuration.RequestBodyProducer.Body(buildUrlContext);
                    }

                    // Column parse configs follow the fetched fields, meaning selected
                    // non-calculated fields plus dependencies, not the selected list.
                    TabularDataSourceConfig tdsConfig = this.GetJsonParseConfig(namesOfFieldsToFetch, raex);

                    List<TableSchemaColumn> columnsConfig = EngineUtility.TableSchemaColumnList(selectedFields);
                    // The loader is prepared with the output schema of the selected fields. It
                    // received errorHandler, and a null row ends the load with an empty handle.
                    IDataRow loaderRow = loader.Prepare(columnsConfig, context, errorHandler);
                    if (loaderRow == null)
                    {
                        return new TaskHandle();
                    }

                    // For each fetched column, the mapping gives its index in selectedFieldNames,
                    // or -1 for a column fetched only because a calculation needs it.
                    MappingDataRow flattenerDataRow = new MappingDataRow(namesOfFieldsToFetch, loaderRow, RestApiConnector.GenerateMapping(namesOfFieldsToFetch, selectedFieldNames));

                    List<Field> fieldsToCalculate = this.CreateFieldsToCalculateList(selectedFields);
                    // One evaluator serves the whole load. It reads the flattener row, using
                    // fieldsToFetch as that row's schema.
                    CalculationsEvaluator calculationsEvaluator =
                        new CalculationsEvaluator(fieldsToCalculate, flattenerDataRow, fieldsToFetch, context);
                    // Maps each calculated field, in sorted calculation order, to its output
                    // column index, or -1 if it was not selected; CopyValues uses this mapping.
                    CPList neededCalculatedFieldsToOutputSchemaMapping = RestApiConnector.GenerateMapping(WebBasedProvidersUtility.GetFieldNames(fieldsToCalculate), selectedFieldNames);

                    TaskHandle th = new TaskHandle();
                    // A factory is used because each page gets a new JSONFlattener, while the
                    // mapping row, the evaluator, loaderRow and raex are shared across all pages.
                    ObjectExecutionBlock jsonFlattenerFactory = delegate 
                    {
                        return new JSONFlattener(
                            tdsConfig, 
                            flattenerDataRow, 
                            delegate ()
                            {
                                // Runs for each flattened JSON row: computes calculated values,
                                // copies them into loaderRow, appends the row, then clears it for
                                // the next row. A failed append cancels th, which holds the page
                                // requests, and then reports the error.
                                CPList calculatedValues = calculationsEvaluator.CalculateValues();
                                this.CopyValues(calculatedValues, loaderRow, selectedFields, neededCalculatedFieldsToOutputSchemaMapping);
                                loader.AppendRow(
                                    delegate (ReportPlusError e)
                                    {
                                        th.Cancel();
                                        errorHandler(e);
                                    }
                                );

                                loaderRow.Clear();


                                // RowCount accumulates across every page of this execution.
                                raex.RowCount++;
                            },
                            delegate ()
                            {
                                loader.Flush();
                            }
                        );
                    };



                    // The first page request is added to th, so cancelling the returned handle
                    // reaches the whole paging chain.
                    TaskHandle lopodTH = this.LoadOnePageOfData(context, requestContext, dataSource, loader, raex, jsonFlattenerFactory, buildUrlContext.TokenState, handler, errorHandler);
                    th.AddInternalTask(lopodTH);
                    return th;
                },
                errorHandler
            );
        }

        /// <summary>
        /// Builds the JSON parse config from the iteration depth, the optional per-level config and
        /// one column config per name, in the given order. A field with a dynamic configurator name
        /// takes its config from the matching extension, which is given the current execution;
        /// otherwise its static ColumnConfig is used.
        /// </summary>
        private TabularDataSourceConfig GetJsonParseConfig(List<string> selectedFields, RestApiExecution raex)
        {
            Dictionary<string, object> jsonReadDataSetConfig = new Dictionary<string, object>();
            jsonReadDataSetConfig["iterationDepth"] = (this.Configuration.IterationDepth);
            if (this.Configuration.IterationLevelConfig != null)
            {
                jsonReadDataSetConfig["iterationLevelConfig"] = (this.Configuration.IterationLevelConfig);
            }
            CPList jsonReadFieldConfigList = new CPList();
            foreach (string fieldName in selectedFields)
            {
                Dictionary<string, object> colConfig;
                RestApiProviderField field = this.Configuration.Field(fieldName);
                if (field.JsonDynamicConfiguratorName != null)
                {
                    colConfig = ((IFieldJsonReadDynamicConfiguration)this.Configuration.Extensions[field.JsonDynamicConfiguratorName]).Configuration(field, raex);
                }
                else
                {
                    colConfig = field.ColumnConfig;
                }

                jsonReadFieldConfigList.Add(colConfig);
            }
            jsonReadDataSetConfig["columnsConfig"] = (jsonReadFieldConfigList);
            TabularDataSourceConfig tdsConfig = new TabularDataSourceConfig(jsonReadDataSetConfig);

            return tdsConfig;
        }

        /// <summary>
        /// Fetches one page. It creates a fresh flattener for this page, lets every preparer adjust
        /// the execution, then hands the execution to the request performer with callbacks for
        /// success and failure.
        /// </summary>
        private TaskHandle LoadOnePageOfData(
            IDataLayerContext context,
            IDataLayerRequestContext requestContext,
            BaseDataSource dataSource,
            IDataLoader preparedLoader,
            RestApiExecution raex,
            ObjectExecutionBlock jsonFlattenerFactory, 
            TokenState tokenState,
            DataLayerSuccessBlock handler,
            DataLayerErrorBlock errorHandler)
        {
            raex.JsonFlattener = (JSONFlattener)jsonFlattenerFactory();
            foreach (IRestApiRequestPreparer preparer in this.Configuration.Preparers)
            {
                preparer.Prepare(raex);
            }

            TaskHandle th = new TaskHandle();
            Infragistics.ReportPlus.DataLayer.Api.TaskHandle th2 = th;
            this.Configuration.RequestPerformer.PerformApiRequest(
                raex,
                tokenState,

                (o =>
                {
                    HandleLoadOnePageOfData(context, requestContext, dataSource, preparedLoader, raex, jsonFlattenerFactory,
                        tokenState, handler, errorHandler, th);
                }),
                (ce =>
                {
                    // A failed request is converted into a ReportPlusError tagged with the data
                    // source id and reported, and no further page is requested.
                    errorHandler(WebBasedProvidersUtility.CreateReportPlusError(ce, dataSource.Id));
                }),
                th2
            );

            return th;
        }

        /// <summary>
        /// Runs after each page's response. Every response processor updates the execution, then
        /// PageCount is incremented, and HasNextPage is read only after the processors have run.
        /// </summary>
        private void HandleLoadOnePageOfData(
            IDataLayerContext context,
            IDataLayerRequestContext requestContext,
            BaseDataSource dataSource,
            IDataLoader preparedLoader,
            RestApiExecution raex,
            ObjectExecutionBlock jsonFlattenerFactory,
            TokenState tokenState,
            DataLayerSuccessBlock handler,
            DataLayerErrorBlock errorHandler,
            TaskHandle th)
        {
            foreach (IRestApiResponseProcessor processor in this.Configuration.RequestProcessors)
            {
                processor.Process(raex);
            }

            raex.PageCount++;
            bool willFetchMore = raex.HasNextPage;
            if (willFetchMore)
            {
                // The next page is chained onto the same th, so one handle covers every page; each
                // step starts from the performer's success callback rather than a loop.
                th.AddInternalTask(this.LoadOnePageOfData(context, requestContext, dataSource, preparedLoader, raex,
                    jsonFlattenerFactory, tokenState, handler, errorHandler));
            }
            else
            {
                // When Finished returns false, the load stops here without calling handler;
                // Finished was given errorHandler.
                if (!preparedLoader.Finished(false, errorHandler))
                {
                    return;
                }

                handler();
            }
        }

        /// <summary>
        /// For each calculated value i, the mapping entry i is its output column. A value of -1
        /// means the calculation was only a dependency and is not written. For example, a mapping
        /// of [2, -1] writes value 0 to column 2 and drops value 1. Values are unwrapped from the
        /// null wrapper and set using the column's FieldType.
        /// </summary>
        private void CopyValues(CPList calculatedValuesArray, IDataRow loaderRow, List<Field> outputSchema, CPList neededCalculatedFieldsToOutputSchemaMapping)
        {
            for (int i = 0; i < calculatedValuesArray.Count; i++)
            {

                int cfd = (int)neededCalculatedFieldsToOutputSchemaMapping[i];

                if (cfd >= 0)
                {
                    object valueObject = NativeNullableUtility.UnwrapNull(calculatedValuesArray[i]);
                    Field field = outputSchema[cfd];
                    DataLoaderUtils.SetValue(loaderRow, cfd, field.FieldType, valueObject);
                }
            }
        }

        /// <summary>
        /// Selected calculated fields, ordered by SortedCalculationFieldList against AllFields. The
        /// evaluator list and the CopyValues mapping both follow this order.
        /// </summary>
        private List<Field> CreateFieldsToCalculateList(List<Field> fields)
        {
            return DashboardModelUtils.SortedCalculationFieldList(DashboardModelUtils.GetCalculatedFields(fields), AllFields);
        }

        /// <summary>
        /// Fetch list: selected non-calculated fields first, then each field required by the
        /// selected calculations whose name is not already among them. For example, if C needs A
        /// and B and the selection is {A, C}, this yields A, B.
        /// </summary>
        public List<Field> CreateFieldsToFetchList(List<Field> selectedFields)
        {
            List<Field> calculatedFiends = DashboardModelUtils.GetCalculatedFields(selectedFields);
            List<Field> nonCalFields = DashboardModelUtils.GetNonCalculatedFields(selectedFields);
            List<Field> requiredFields = DashboardModelUtils.GetRequiredFieldsForCalculated(calculatedFiends, AllFields);
            List<string> nonCalFieldNames = WebBasedProvidersUtility.GetFieldNames(nonCalFields);
            List<Field> fieldsToFetch = new List<Field>();
            fieldsToFetch.AddRange(nonCalFields);
            foreach (Field field in requiredFields)
            {
                if (nonCalFieldNames.IndexOf(field.FieldName) < 0)
                {
                    fieldsToFetch.Add(field);
                }
            }
            return fieldsToFetch;
        }

        /// <summary>
        /// For each name in from, gives its index in to, or -1 when it is absent. With duplicate
        /// names, IndexOf returns the first match.
        /// </summary>
        private static CPList GenerateMapping(List<string> from, List<string> to)
        {
            CPList rv = new CPList();
            foreach (string f in from)
            {
                rv.Add(to.IndexOf(f));
            }
            return rv;
        }

        private List<Field> ToFieldList(List<string> fieldNames)
        {
            List<Field> rv = new List<Field>();
            foreach (string fieldName in fieldNames)
            {
                rv.Add(RVField(fieldName));
            }

            return rv;
        }

        /// <summary>
        /// Converts a configured provider field into a Field, marked calculated when it has a
        /// non-null Expression. An unknown name returns null.
        /// </summary>
        public Field RVField(string fieldName)
        {
            RestApiProviderField field = this.Configuration.Field(fieldName);
            if (field == null)
            {
                return null;
            }
            Field outputField = new Field(field.ProviderName, field.ProviderLabel, field.Type);
            outputField.Expression = field.Expression;
            outputField.IsCalculated = outputField.Expression != null;
            return outputField;
        }

        /// <summary>
        /// Lists metadata items by loading every field of the data source into memory, with no
        /// selection, filters or item. One item is built per row: column 0 is cast to string as the
        /// id, and column 1 is converted to text as the display name.
        /// </summary>
        public TaskHandle LoadMetadataItems(IDataLayerContext context, MetadataProviderChildrenRequest request, bool hasTabularData, DataLayerMetadataItemListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            InMemoryDataLoader loader = new InMemoryDataLoader();
            return LoadData(
                context,
                request.Context,
                null, // selected fields
                null, // parameters for filtering by field
                request.DataSource,
                null, // data source item
                loader,
                delegate ()
                {
                    loader.GetDataset().GetTabularData(
                        context, 
                        request.Context, 
                        0,
                        delegate (InMemoryDataTable table)
                        {
                            List<MetadataItem> itemList = new List<MetadataItem>();
                            for (int i = 0; i < table.RowCount; i++)
                            {
                                MetadataItem item = new MetadataItem();
                                item.DataSource = request.DataSource;
                                item.DisplayName = NativeDataLayerUtility.CellValueToString(table.GetDataColumn(1).GetObjectValue(i));
                                string idValue = (string) table.GetDataColumn(0).GetObjectValue(i);
                                item.DataSourceItem = new DataSourceItem(item.DisplayName, idValue, request.DataSource.Id, hasTabularData, item.Properties);
                                item.Id = idValue;
                                itemList.Add(item);
                            }

                            handler((List<MetadataItem>)itemList);
                        },
                        errorHandler
                    );
                },
                errorHandler
                );
        }
    }
}
