/*
 * Serves a SQL table to the dashboard as if it were an XMLA cube. Metadata calls load a Cube from
 * the MDM metadata provider, mapping Dimension attributes to hierarchies and levels and Measure
 * attributes to measures, all under one root dimension named All. LoadData first rewrites the
 * request: a filter on the configured date field becomes exact-match filters on range start and
 * end columns, and a selected date level becomes the plain date column plus a granularity
 * pre-filter. It then builds SQL with DefaultSqlQueryBuilder and runs it through SqlClientAdapter.
 * Date rewriting applies only to items for which the resolver returns DateHandlingProperties.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.CommandModel;
using Infragistics.ReportPlus.DataLayer.Engine.Execution.Planning;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.ReportPlus.DataLayer.Providers;
using Infragistics.Reveal.Core.Mdm;
using Infragistics.Reveal.Core.Sql;
using Infragistics.Documents.Utility;
using Attribute = Infragistics.Reveal.Core.Mdm.Attribute;

// This sample implements a Data Source Adapter that is capable of working with MDM cubes and SQL.
// It is based on the MoreBasicXmlaPretenderProvider.

namespace Infragistics.Reveal.E2Adapter.XmlaPretender
{
    public class XmlaPretenderAdapter : MoreBasicXmlaPretenderProvider
    {
        private readonly ISqlQueryConnector sqlConnector;
        private readonly IMdmMetadataProvider mdmMetadataProvider;
        /// <summary>
        /// Maps a data source item to its DateHandlingProperties; a null result turns off every
        /// date rewrite in this class.
        /// </summary>
        private readonly ObjectForObjectBlock dateHandingPropertiesResolver;
        /// <summary>
        /// Field names of metrics that cannot be shown when no granularity value matches the
        /// requested date aggregation; checked in TransformDateProjection.
        /// </summary>
        private readonly CPList nonAggregatableMetrics;
        public XmlaPretenderAdapter(string connectorId, ISqlQueryConnector sqlConnector, IMdmMetadataProvider mdmMetadataProvider, IMetadataProvider metadataProvider, ObjectForObjectBlock dateHandingPropertiesResolver, CPList nonAggregatableMetrics) : base(connectorId, metadataProvider)
        {
            this.sqlConnector = sqlConnector;
            this.mdmMetadataProvider = mdmMetadataProvider;
            this.dateHandingPropertiesResolver = dateHandingPropertiesResolver;
            this.nonAggregatableMetrics = nonAggregatableMetrics;
        }

        /// <summary>
        /// Every column selection and every filter is accepted, for any item.
        /// </summary>
        public override bool IsColumnSelectionSupported(BaseDataSource ds, BaseDataSourceItem dsItem)
        {
            return true;
        }

        public override bool IsFilterSupported(BaseDataSource ds, BaseDataSourceItem dsItem, Field field, Filter filter)
        {
            return true;
        }

        /// <summary>
        /// Name of the only dimension GetDimensions returns; every hierarchy and level uses it as
        /// DimensionUniqueName, so they all sit under it.
        /// </summary>
        private static readonly String ROOT_NAME = "All";
        public override TaskHandle GetDimensions(IDataLayerContext context, BaseXmlaEditorRequest request, bool skipCache, DataLayerXmlaDimensionListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            List<XmlaDimension> result = new List<XmlaDimension>();

            string name = ROOT_NAME;
            XmlaDimension xmlaDimension = new XmlaDimension();
            xmlaDimension.Caption = name;
            xmlaDimension.UniqueName = name;
            xmlaDimension.DimensionType = DashboardXmlaDimensionEnumType.Regular;
            xmlaDimension.NotQueryable = true;
            result.Add(xmlaDimension);

            // The handler is called synchronously, so the returned TaskHandle has nothing left to
            // track.
            handler.Invoke(result);

            return new TaskHandle();
        }

        /// <summary>
        /// Builds one hierarchy per Dimension attribute of the cube, in attribute order; Measure
        /// and any other attributes are skipped here.
        /// </summary>
        private static List<XmlaHierarchy> CreateXmlaHierarchies(Cube oc)
        {
            List<XmlaHierarchy> result = new List<XmlaHierarchy>();

            var dims = oc.Attributes;
            for (int i = 0; i < dims.Count; i++)
            {
                Attribute dim = dims[i];
                if (dim is Dimension)
                {
                    Dimension typeDim = (Dimension)dim;
                    XmlaHierarchy hier = new XmlaHierarchy();

                    hier.Caption = dim.DisplayName;
                    // CreateXmlaHierarchyLevels passes the requested hierarchy name to
                    // cube.GetDimension, so this Id is the key that finds the dimension again.
                    hier.UniqueName = dim.Id;
                    hier.DimensionType = typeDim.DimensionType;
                    if (hier.DimensionType == DashboardXmlaDimensionEnumType.Date)
                    {
                        // this is used for filtering and is a must have
                        hier.DateAggregationType = DashboardDateAggregationType.Day;
                    }
                    hier.DimensionUniqueName = ROOT_NAME;
                    if (typeDim.HasHierarchy)
                    {
                        // it means that if the attribute is selected a new dialog is shown
                        hier.Origin = 1;
                    }

                    result.Add(hier);
                }
            }

            return result;
        }

        public override TaskHandle GetHierarchies(IDataLayerContext context, XmlaEditorHierarchiesRequest request, bool skipCache, DataLayerXmlaHierarchyListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            // The cube arrives through the ObjectBlock callback; the TaskHandle returned is the
            // metadata provider's own.
            return mdmMetadataProvider.GetCube(context.ServiceLocatorFactory.Create(context, request.Context), request.DataSource,
            request.DataSourceItem, new ObjectBlock((oc) =>
            {
                handler.Invoke(CreateXmlaHierarchies((Cube)oc));
            }), errorHandler);
        }

        public override TaskHandle GetHierarchyLevels(IDataLayerContext context, XmlaEditorHierarchyLevelsRequest request, bool skipCache, DataLayerXmlaLevelListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            return mdmMetadataProvider.GetCube(context.ServiceLocatorFactory.Create(context, request.Context), request.DataSource,
            request.DataSourceItem, new ObjectBlock((oc) =>
            {
                handler.Invoke(CreateXmlaHierarchyLevels((Cube)oc, request.HierarchyUniqueName, request.DataSourceItem));
            }), errorHandler);

        }
        /// <summary>
        /// Lists the levels of the dimension named by hierarchyUniqueName. When date handling is
        /// configured, each level's date aggregation is derived from the configured date field name
        /// together with the level Id.
        /// </summary>
        private List<XmlaHierarchyLevel> CreateXmlaHierarchyLevels(Cube cube, string hierarchyUniqueName, BaseDataSourceItem dsItem)
        {
            // The cast result may be null, as in LoadData and InitializeDataSpec.
            DateHandlingProperties dateHandlingProperties = (DateHandlingProperties)dateHandingPropertiesResolver(dsItem);
            string dateFieldName = dateHandlingProperties?.DateFieldName;

            // The name has to match a dimension in the cube, since its levels are read without a
            // null check.
            Dimension dimension = cube.GetDimension(hierarchyUniqueName);
            List<XmlaHierarchyLevel> result = new List<XmlaHierarchyLevel>();
            var hierarchyLevels = dimension.HierarchyLevels;
            for (int i = 0; i < hierarchyLevels.Count; i++)
            {
                Dimension level = hierarchyLevels[i];
                XmlaHierarchyLevel res = new XmlaHierarchyLevel();
                res.Caption = level.DisplayName;
                res.UniqueName = level.Id;
                res.HierarchyUniqueName = hierarchyUniqueName;
                res.DimensionType = level.DimensionType;
                if (dateHandlingProperties != null)
                {
                    res.DateAggregationType = XmlaPretenderUtils.DateAggregation(XmlaPretenderUtils.FieldNameToAggregation(dateFieldName), level.Id);
                }
                res.DimensionUniqueName = ROOT_NAME;
                res.NotFilterable = true;
                result.Add(res);
            }
            return result;
        }

        public override TaskHandle GetMeasures(IDataLayerContext context, XmlaEditorMeasuresRequest request, bool skipCache, DataLayerXmlaMeasureListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            return mdmMetadataProvider.GetCube(context.ServiceLocatorFactory.Create(context, request.Context), request.DataSource,
            request.DataSourceItem, new ObjectBlock((oc) =>
            {
                handler.Invoke(CreateXmlaMeasures((Cube)oc));
            }), errorHandler);

        }
        /// <summary>
        /// Maps each Measure attribute to an XmlaMeasure with the same Id and display name;
        /// Dimension attributes are skipped.
        /// </summary>
        private static List<XmlaMeasure> CreateXmlaMeasures(Cube oc)
        {
            List<XmlaMeasure> result = new List<XmlaMeasure>();

            var attributes = oc.Attributes;
            for (int i = 0; i < attributes.Count; i++)
            {
                Attribute measure = attributes[i];
                if (measure is Measure)
                {
                    XmlaMeasure map = new XmlaMeasure();
                    map.UniqueName = measure.Id;
                    map.Caption = measure.DisplayName;

                    result.Add(map);
                }
            }
            return result;
        }

        /// <summary>
        /// Builds and runs one SQL query against the table named in the data source item's
        /// properties.
        /// </summary>
        public override TaskHandle LoadData(IDataLayerContext context, ProviderDataRequest request, IDataLoader loader, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            var table = (string)request.DataSourceItem.Properties.GetObjectValue(EngineConstants.TablePropertyName);
            // Both rewrites change request.Filters and request.SelectedFields in place, so they
            // run before the query builder reads them.
            TransformDateFilters(context, request);
            loader = TransformDateProjection(context, request, loader, errorHandler);
            // A null loader means TransformDateProjection has already reported an error; no query
            // is run and the success handler is not called.
            if (loader == null)
            {
                return new TaskHandle();
            }
            // The builder receives the rewritten filters and selected fields, and SqlClientAdapter
            // executes the resulting text, filling the loader, which may now be the renaming
            // adapter.
            var q = new E2Adapter.Sql.DefaultSqlQueryBuilder(table, request.Filters, sqlConnector.SqlDialect, context, request.RequestContext, null, null){ SelectedFields = request.SelectedFields};
            string query = q.GetQuery(0);
            var adapterSqlClient = new Sql.SqlClientAdapter(sqlConnector.SqlQueryLoader);
            return adapterSqlClient.RunDataQuery(context, request.RequestContext, request.DataSource, request.DataSourceItem, query, request.SelectedFields, loader, handler, errorHandler);
        }

        /// <summary>
        /// Rewrites a selected date-level field into the raw date column plus a filter on the
        /// granularity column, and returns a loader that maps results back to the requested field
        /// name. It returns the loader unchanged when date handling is not configured or no
        /// selected field is the date field, and null after reporting an error.
        /// </summary>
        private IDataLoader TransformDateProjection(IDataLayerContext context, ProviderDataRequest request, IDataLoader loader, DataLayerErrorBlock errorHandler)
        {
            DateHandlingProperties dateHandlingProperties = (DateHandlingProperties)dateHandingPropertiesResolver(request.DataSourceItem);
            if (dateHandlingProperties == null)
            {
                return loader;
            }

            string dateFieldName = dateHandlingProperties.DateFieldName;
            Field dateField = XmlaPretenderUtils.DateField(request.SelectedFields, dateFieldName);
            if (dateField == null)
            {
                return loader;
            }

            // The aggregation comes from the date field name and the selected field's name; its
            // serialized form is the key looked up in GranularityForAggregation to find the
            // granularity value stored in the source.
            DashboardDateAggregationType aggregation = XmlaPretenderUtils.DateAggregation(XmlaPretenderUtils.FieldNameToAggregation(dateFieldName), dateField.FieldName);
            string granularityField = (string)dateHandlingProperties.GranularityForAggregation.Get(DashboardEnumSerialization.WriteDateAggregationType(aggregation));
            // No value for this exact aggregation: the request is refused if any selected metric
            // is in the non-aggregatable list, otherwise another aggregation is searched for.
            if (granularityField == null)
            {
                CPList ungoodOnes = GetNonAggregatableMetrics(request.SelectedFields);
                if (ungoodOnes.Count > 0)
                {
                    errorHandler.Invoke(new ReportPlusError("The metric '" + ungoodOnes[0] + "' cannot be calculated with the given dimensions"));
                    return null;
                }
                // Try weaker aggregations, for example: month => week => day
                Array values = Enum.GetValues(typeof(DashboardDateAggregationType));
                // Enum.GetValues orders values by their numbers, so the search starts just after
                // the requested aggregation and takes the first later value with a granularity
                // entry; if none has one, no granularity filter is added.
                for (int i = Array.IndexOf(values, aggregation) + 1; i < values.Length; i++)
                {
                    granularityField = (string)dateHandlingProperties.GranularityForAggregation.Get(DashboardEnumSerialization.WriteDateAggregationType((DashboardDateAggregationType)values.GetValue(i)));
                    if (granularityField != null)
                    {
                        break;
                    }
                }
            }
            if (granularityField != null)
            {
                // If matching granularity field is declared, use its values as a pre-filter
                Field timeGranularityField = new Field(dateHandlingProperties.TimeGranularityFieldName, null, DashboardDataType.String);
                StringFilter filter = new StringFilter();
                filter.FilterType = DashboardFilterEnumType.SelectedValues;
                filter.SelectedValues.Add(new FilterValue(granularityField, granularityField));
                timeGranularityField.Filter = filter;
                request.Filters.Add(timeGranularityField);
            }

            // Example: with selected fields [Region, L], where L is the date-level field and
            // DateFieldName is D, the query selects [Region, D].
            int index = request.SelectedFields.IndexOf(dateField);
            request.SelectedFields[index] = new Field(dateFieldName, null, dateField.FieldType);

            // The wrapped loader is prepared with the original names, [Region, L] in the example,
            // while the adapter is handed on with the rewritten selected fields; values line up by
            // position.
            List<TableSchemaColumn> schemaForWrapped = new List<TableSchemaColumn>();
            for (int i = 0; i < request.SelectedFields.Count; i++)
            {
                Field selectedField = request.SelectedFields[i];
                string schemaFieldName = i == index ? dateField.FieldName : selectedField.FieldName;
                schemaForWrapped.Add(new TableSchemaColumn(schemaFieldName, null, selectedField.FieldType));
            }

            return new ColumnRenamingDataLoaderAdapter(loader, schemaForWrapped);
        }

        /// <summary>
        /// Returns the selected fields whose names appear in nonAggregatableMetrics, in selection
        /// order.
        /// </summary>
        private CPList GetNonAggregatableMetrics(List<Field> selectedFields)
        {
            CPList list = new CPList();
            foreach (Field field in selectedFields)
            {
                if (nonAggregatableMetrics.Contains(field.FieldName))
                {
                    list.Add(field);
                }
            }
            return list;
        }

        /// <summary>
        /// Replaces the first filter on the configured date field with two exact-match filters: the
        /// range start column equal to the resolved start date, and the range end column equal to
        /// the resolved end date.
        /// </summary>
        private void TransformDateFilters(IDataLayerContext context, ProviderDataRequest request)
        {
            DateHandlingProperties dateHandlingProperties = (DateHandlingProperties)dateHandingPropertiesResolver(request.DataSourceItem);
            if (dateHandlingProperties == null)
            {
                return;
            }
            Field dateFilterField = null;
            foreach (Field field in request.Filters)
            {
                if (field.FieldName == dateHandlingProperties.DateFieldName)
                {
                    dateFilterField = field;
                    break;
                }
            }
            if (dateFilterField == null)
            {
                return;
            }
            // The filter's rule, such as last month, is resolved to concrete dates for this
            // request context; the filter on the date field is expected to be a DateTimeFilter.
            DateRange range = ((DateTimeFilter)dateFilterField.Filter).FilterByRuleDateRange(context, request.RequestContext);
            DateTime fromDateTime = NativeNullableUtility.UnwrapDateTime(range.From);
            // When the start column is exclusive, the stored start lies one unit before the first
            // included date, so the value is moved back through AddToUTCDate; an exclusive end is
            // moved forward the same way.
            if (!dateHandlingProperties.RangeStartInclusive)
            {
                fromDateTime = NativeDateUtility.AddToUTCDate(fromDateTime, 0, 0, -1, 0, 0, 0);
            }
            DateTime toDateTime = NativeNullableUtility.UnwrapDateTime(range.To);
            if (!dateHandlingProperties.RangeEndInclusive)
            {
                toDateTime = NativeDateUtility.AddToUTCDate(toDateTime, 0, 0, 1, 0, 0, 0);
            }
            // Removing the original keeps the date field itself out of the SQL filter, leaving
            // only the start and end columns to be matched.
            request.Filters.Remove(dateFilterField);
            request.Filters.Add(CreateSelectedValueFilter(dateFilterField, fromDateTime, dateHandlingProperties.RangeStartFieldName));
            request.Filters.Add(CreateSelectedValueFilter(dateFilterField, toDateTime, dateHandlingProperties.RangeEndFieldName));
        }
        /// <summary>
        /// Builds a field named fieldName, typed like the original date filter field, with a
        /// SelectedValues DateTimeFilter holding dateTime and its formatted text.
        /// </summary>
        private static Field CreateSelectedValueFilter(Field dateFilterField, DateTime dateTime, string fieldName)
        {
            Field field = new Field(fieldName, null, dateFilterField.FieldType);
            DateTimeFilter filter = new DateTimeFilter();
            filter.FilterType = DashboardFilterEnumType.SelectedValues;
            String str = NativeDataLayerUtility.FormatDate(dateTime);
            filter.SelectedValues.Add(new FilterValue(str, dateTime));
            field.Filter = filter;
            return field;
        }

        public override TaskHandle SearchDimensionElements(IDataLayerContext context, XmlaEditorSearchRequest request, bool skipCache, DataLayerObjectSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {

            throw new Exception();
        }

        /// <summary>
        /// Converts the XMLA request to a tabular spec, then swaps in a DataSourceItem rebuilt from
        /// the spec item's JSON and stores the pivot-source flag in its Parameters before passing
        /// the spec on.
        /// </summary>
        public override TaskHandle ToTabularDataSpec(IDataLayerContext context, WidgetDataRequest request, bool pivotTableSourceDataRequest, DataLayerObjectSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            return new XmlaToTabularDataSpecConverter().GetTabularDataSpecForRequest(context, request, null, new DataLayerObjectSuccessBlock(delegate (object tdsO)
            {
                TabularDataSpec tds = (TabularDataSpec)tdsO;
                tds.DataSourceItem = new DataSourceItem((IReadOnlyDictionary<string, object>)tds.DataSourceItem.ToJson());
                tds.DataSourceItem.Parameters.SetBoolValue(EngineConstants.PIVOT_TABLE_SOURCE_DATA_REQUEST, pivotTableSourceDataRequest);
                handler(tds);
            }), errorHandler);
        }

        /// <summary>
        /// With date handling configured, a new spec starts with a last-month filter on the date
        /// field, the kind of filter TransformDateFilters rewrites at load time.
        /// </summary>
        public override TaskHandle InitializeDataSpec(IDataLayerContext context, RequestContext requestContext, XmlaDataSpec xmlaSpec, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            DateHandlingProperties dateHandlingProperties = (DateHandlingProperties)dateHandingPropertiesResolver(xmlaSpec.DataSourceItem);
            if (dateHandlingProperties != null)
            {
                string dateFieldName = dateHandlingProperties.DateFieldName;
                xmlaSpec.DataFilters.Add(DashboardModelUtils.CreateXmlaDateFilter(dateFieldName, dateFieldName, DashboardDateRuleType.LastMonth));
            }
            handler.Invoke();
            return new TaskHandle();
        }

        /// <summary>
        /// Reports success at once without contacting the SQL or metadata sources.
        /// </summary>
        public override TaskHandle VerifyConnection(IDataLayerContext context, ProviderVerifyConnectionRequest request, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            handler.Invoke();
            return new TaskHandle();
        }

    }
}
