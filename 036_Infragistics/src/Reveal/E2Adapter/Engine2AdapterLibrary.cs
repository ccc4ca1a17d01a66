/*
 * Adapts a query-interpreter connector to the ReportPlus data-provider contract. The constructor
 * reads the connector's Disabilities map once and builds a list of query steps: optional rewrite
 * and sub-query steps, then a final step that invokes the connector. An Engine2AdapterQueryRunner
 * runs that list for every query. Plain loads, distinct-value loads and aggregation-dataset
 * queries each turn widget fields into a query tree through WidgetRequestToQueryTransformer,
 * prepare the loader with schema columns, and pass the tree to the shared runner. The capability
 * checks answer from the Queries and Sorting disabilities.
 */
using CPDictionary = System.Collections.Generic.Dictionary<string, object>;
using CPList = System.Collections.Generic.List<object>;

using CPReadOnlyDictionary = System.Collections.Generic.IReadOnlyDictionary<string, object>;
using CPReadOnlyList = System.Collections.Generic.IReadOnlyList<object>;
using Class = System.Type;
using System;
using System.Collections.Generic;
using Microsoft.Win32;
using System.Collections.Concurrent;
using System.Diagnostics;
using System.Windows.Resources;
using System.Windows.Markup;
using System.Security.Cryptography;
using System.Data.Common;
using System.Drawing.Imaging;
using System.Windows.Threading;
using System.Data;
using System.Net.Http.Headers;
using System.IO.Compression;
using System.Diagnostics.CodeAnalysis;
using Microsoft.Win32.SafeHandles;
using System.Security.Policy;
using System.Net.Http;
using System.Security.Cryptography.X509Certificates;
using System.Windows;
using System.Windows.Media;
using System.Windows.Documents;
using DocumentFormat.OpenXml;
using DocumentFormat.OpenXml.Packaging;
using Infragistics.Reveal.Core.Query.Nodes.Impl;
using Infragistics.Reveal.Engine;
using Infragistics.Reveal.Core.Query.Nodes;
using System.Runtime.Caching;
using Infragistics.Reveal.Core.Query.Impl;
using System.Windows.Media.Media3D;
using Infragistics.ReportPlus.DataLayer.Engine;
using System.Runtime.CompilerServices;
using Infragistics.ReportPlus.DataLayer.Engine.Db;
using Infragistics.ReportPlus.DataLayer.Custom;
using Infragistics.ReportPlus.DataLayer.Collections;
using Infragistics.ReportPlus.DataLayer.Engine.Functions.Concrete;
using Infragistics.ReportPlus.DataLayer.Engine.Functions;
using Infragistics.ReportPlus.DataLayer.Engine.Functions.Base;
using Infragistics.ReportPlus.DataLayer.Auxiliary;
using Infragistics.Reveal.Core.Sql;
using Antlr4.Runtime.Tree;


namespace Infragistics.Reveal.E2Adapter {
/// <summary>
/// Most work goes to collaborators built in the constructor, and their presence depends on the
/// connector's type: the schema adapter needs ISqlDataStore, and the server-side transformer needs
/// IProvideServerSideProcessingDelegate.
/// </summary>
public class Engine2ConnectorAdapter
    : Infragistics.ReportPlus.DataLayer.Providers.BaseDataProvider
    , Infragistics.ReportPlus.DataLayer.ITableAggregationDataProvider
    , Infragistics.ReportPlus.DataLayer.IServerSideProcessingTransformer {

    /// <summary>
    /// May be null; CreateQuerySteps checks for that before publishing the supported-function list
    /// to it.
    /// </summary>
    private readonly Infragistics.Reveal.E2Adapter.Sql.SqlMetadataProviderAdapter metadataProvider;
    private readonly Infragistics.Reveal.Core.IQueryInterpreterConnector interpreterConnector;
    /// <summary>
    /// Set only when the connector is an ISqlDataStore; GetSchema delegates to it.
    /// </summary>
    private readonly Infragistics.Reveal.E2Adapter.Sql.SqlSchemaAdapter sqlSchemaAdapter;
    private readonly Engine2AdapterQueryRunner queryRunner;
    /// <summary>
    /// True unless the connector lists the Queries disability; filter, distinct and aggregation
    /// support all follow this flag.
    /// </summary>
    private readonly bool hasQuerySupport;
    private readonly bool hasSortingSupport;
    /// <summary>
    /// Set only when the connector implements IProvideServerSideProcessingDelegate; otherwise
    /// TransformToServerSideProcessing reports an error.
    /// </summary>
    private readonly Infragistics.ReportPlus.DataLayer.Engine.Blending.ServerSideProcessingTransformer serverSideProcessingTransformer;

    private readonly string connectorId;

    public Engine2ConnectorAdapter(
        Infragistics.Reveal.E2Adapter.Sql.SqlMetadataProviderAdapter metadataProvider,
        Infragistics.Reveal.Core.IQueryInterpreterConnector interpreterConnector,
        string connectorId)
        {
        this.metadataProvider = metadataProvider;
        this.interpreterConnector = interpreterConnector;
        this.connectorId = connectorId;

        if (interpreterConnector is Infragistics.Reveal.Core.Sql.ISqlDataStore) {
            sqlSchemaAdapter = new Infragistics.Reveal.E2Adapter.Sql.SqlSchemaAdapter((Infragistics.Reveal.Core.Sql.ISqlDataStore)interpreterConnector);
        }
        hasQuerySupport = !interpreterConnector.Disabilities.ContainsKey(Infragistics.Reveal.Core.Disabilities.Queries);
        hasSortingSupport = !interpreterConnector.Disabilities.ContainsKey(Infragistics.Reveal.Core.Disabilities.Sorting);
        // This must come after the field assignments above, because CreateQuerySteps reads
        // interpreterConnector, metadataProvider and connectorId.
        queryRunner = new Engine2AdapterQueryRunner(CreateQuerySteps());

        if (interpreterConnector is Infragistics.ReportPlus.DataLayer.Engine.Blending.IProvideServerSideProcessingDelegate) {
            serverSideProcessingTransformer = new Infragistics.ReportPlus.DataLayer.Engine.Blending.ServerSideProcessingTransformer(
                (Infragistics.ReportPlus.DataLayer.Engine.Blending.IProvideServerSideProcessingDelegate)interpreterConnector);
        }
    }

    private static readonly ILogger logger = LoggerFactory.Instance.GetLogger("Engine2ConnectorAdapter");

    /// <summary>
    /// Each disability that gets a rewriter or step is removed from remainingDisabilities as it is
    /// handled. The keys left over are logged and are taken out of the supported-function list.
    /// </summary>
    private CPList CreateQuerySteps() {
        CPList stepList = new CPList();
        CPDictionary remainingDisabilities = NativeDictionaryUtility.CopyDictionary(interpreterConnector.Disabilities);
        // When queries are disabled, no rewriting or sub-query steps are added, so the list holds
        // only the connector-invoking step.
        if (remainingDisabilities.ContainsKey(Infragistics.Reveal.Core.Disabilities.Queries)) {
            remainingDisabilities.Remove(Infragistics.Reveal.Core.Disabilities.Queries);
        } else {
            // A connector that supports queries must also list PostSummarizationFilters; if it
            // doesn't, the constructor throws and no adapter is built.
            if (remainingDisabilities.ContainsKey(Infragistics.Reveal.Core.Disabilities.PostSummarizationFilters)) {
                remainingDisabilities.Remove(Infragistics.Reveal.Core.Disabilities.PostSummarizationFilters);
            } else {
                throw new Exception("PostSummarizationFilter transformation not yet implemented");
            }
            CPList rewritingStepList = new CPList();
            // Rewriters are appended in the order of these calls. For example, a connector that
            // disables NOW and QUARTER gets [FixedValueFunctionRewriter(NOW), QuarterRewriter] in
            // that order.
            EnsureDisabilityHandling(remainingDisabilities, rewritingStepList, Infragistics.Reveal.Core.Disabilities.AggregationTypeDisability(Infragistics.ReportPlus.DashboardModel.DashboardAggregationType.Variance), () => {
                return new Infragistics.Reveal.Engine.VarianceToSquaredStdRewriter();
            });
            EnsureDisabilityHandling(remainingDisabilities, rewritingStepList, Infragistics.Reveal.Core.Disabilities.AggregationTypeDisability(Infragistics.ReportPlus.DashboardModel.DashboardAggregationType.CountNonEmpty), () => {
                return new Infragistics.Reveal.Engine.CountNonEmptyRewriter();
            });
            // FYEAR2 and FYEAR share FYearRewriter and differ only in the boolean passed to it.
            EnsureDisabilityHandling(remainingDisabilities, rewritingStepList, Infragistics.Reveal.Core.Functions.FYEAR2, () => {
                return new Infragistics.Reveal.Engine.FYearRewriter(false);
            });
            EnsureDisabilityHandling(remainingDisabilities, rewritingStepList, Infragistics.Reveal.Core.Functions.FYEAR, () => {
                return new Infragistics.Reveal.Engine.FYearRewriter(true);
            });
            EnsureDisabilityHandling(remainingDisabilities, rewritingStepList, Infragistics.Reveal.Core.Functions.FQUARTER, () => {
                return new Infragistics.Reveal.Engine.FQuarterRewriter();
            });
            EnsureDisabilityHandling(remainingDisabilities, rewritingStepList, Infragistics.Reveal.Core.Functions.NOW, () => {
                // The rewriter gets a delegate that produces the value, not the value itself; when
                // the delegate runs is up to the rewriter.
                return new Infragistics.Reveal.Engine.FixedValueFunctionRewriter(Infragistics.Reveal.Core.Functions.NOW, () => {
                    return NativeDateUtility.UtcNow();
                });
            });
            EnsureDisabilityHandling(remainingDisabilities, rewritingStepList, Infragistics.Reveal.Core.Functions.TODAY, () => {
                return new Infragistics.Reveal.Engine.FixedValueFunctionRewriter(Infragistics.Reveal.Core.Functions.TODAY, () => {
                    return NativeDateUtility.UtcToday();
                });
            });
            // EMPTY is rewritten to the value null.
            EnsureDisabilityHandling(remainingDisabilities, rewritingStepList, Infragistics.Reveal.Core.Functions.EMPTY, () => {
                return new Infragistics.Reveal.Engine.FixedValueFunctionRewriter(Infragistics.Reveal.Core.Functions.EMPTY, () => {
                    return null;
                });
            });
            EnsureDisabilityHandling(remainingDisabilities, rewritingStepList, Infragistics.Reveal.Core.Functions.FMONTH2, () => {
                return new Infragistics.Reveal.Engine.FMonthRewriter();
            });
            EnsureDisabilityHandling(remainingDisabilities, rewritingStepList, Infragistics.Reveal.Core.Functions.QUARTER, () => {
                return new Infragistics.Reveal.Engine.QuarterRewriter();
            });
            EnsureDisabilityHandling(remainingDisabilities, rewritingStepList, Infragistics.Reveal.Core.Functions.CURRENTTIMEZONE, () => {
                return new Infragistics.Reveal.Engine.CurrentTimeZoneRewriter();
            });
            // All rewriters are bundled into one QueryRewriteStep, which is added only when at
            // least one exists. It precedes the sub-query steps.
            if (rewritingStepList.Count > 0) {
                stepList.Add(new Infragistics.Reveal.Engine.QueryRewriteStep(rewritingStepList));
            }
            // If both sub-query disabilities are present, the scalar step is placed before the
            // table step.
            if (remainingDisabilities.ContainsKey(Infragistics.Reveal.Core.Disabilities.ScalarSubQueryForFilters)) {
                remainingDisabilities.Remove(Infragistics.Reveal.Core.Disabilities.ScalarSubQueryForFilters);
                stepList.Add(new Infragistics.Reveal.Engine.ScalarSubQueryStep());
            }
            if (remainingDisabilities.ContainsKey(Infragistics.Reveal.Core.Disabilities.TableSubQueryForFilters)) {
                remainingDisabilities.Remove(Infragistics.Reveal.Core.Disabilities.TableSubQueryForFilters);
                stepList.Add(new Infragistics.Reveal.Engine.TableSubQueryStep());
            }
        }
        // Leftover keys are disabilities that no step here handles; they are only logged.
        if (remainingDisabilities.Count > 0) {
            logger.Debug("Connector {} has the following disabilities: {}", connectorId, NativeDictionaryUtility.GetKeys(remainingDisabilities));
        }
        // Every path appends this step last, so the connector receives the query after all
        // rewriting and sub-query steps.
        stepList.Add(new Infragistics.Reveal.Engine.ConnectorInvokingExecutionStep());
        if (metadataProvider != null) {
            // Side effect: functions that were handled by a rewriter were removed from
            // remainingDisabilities, so they still count as supported here.
            metadataProvider.SupportedFunctions = GetSupportedFunctions(remainingDisabilities);
        }
        return stepList;
    }

    /// <summary>
    /// The factory runs only when the disability is present, so no rewriter is created for
    /// disabilities the connector lacks. Removing the key keeps a handled disability out of the log
    /// and out of the unsupported set.
    /// </summary>
    private void EnsureDisabilityHandling(CPDictionary remainingDisabilities, CPList rewriteList, 
        string disability, ObjectExecutionBlock rewriterFactory) {
        if (remainingDisabilities.ContainsKey(disability)) {
            remainingDisabilities.Remove(disability);
            rewriteList.Add(rewriterFactory());
        }
    }

    /// <summary>
    /// Starts from the list returned by CopyList over allFunctions and removes every key still left
    /// in remainingDisabilities. For example, a connector that disables NOW still reports NOW as
    /// supported because a rewriter supplies its value, while an unhandled disabled function is
    /// dropped. Keys that are not function names have no matching entry.
    /// </summary>
    private static List<string> GetSupportedFunctions(CPDictionary remainingDisabilities) {
        CPList sf = Infragistics.ReportPlus.DataLayer.NativeDataLayerUtility.CopyList(Infragistics.Reveal.Core.Functions.allFunctions);
        sf.RemoveAllInList((CPReadOnlyList)NativeDictionaryUtility.GetKeys(remainingDisabilities));
        return Infragistics.ReportPlus.DataLayer.Api.DataLayerUtility.ConvertNativeStringListFromCPList(sf);
    }

    /// <summary>
    /// Returns whatever was passed to the constructor, possibly null.
    /// </summary>
    public override Infragistics.ReportPlus.DataLayer.Api.IMetadataProvider GetMetadataProvider() {
        return metadataProvider;
    }

    /// <summary>
    /// The provider key is the connector id given to the constructor.
    /// </summary>
    public override string ProviderKey {
        get {
            return this.connectorId;
        }
    }

    /// <summary>
    /// Verification succeeds when the root's children can be listed. The root is fetched
    /// synchronously, its children asynchronously, and the child list is discarded before handler
    /// is called. Errors from the children call go to errorHandler.
    /// </summary>
    public override Infragistics.ReportPlus.DataLayer.Api.TaskHandle VerifyConnection(
            Infragistics.ReportPlus.DataLayer.IDataLayerContext context,
            Infragistics.ReportPlus.DataLayer.ProviderVerifyConnectionRequest request,
            Infragistics.ReportPlus.DataLayer.DataLayerSuccessBlock handler,
            Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorHandler) {
        var metadataRequest = new Infragistics.ReportPlus.DataLayer.Api.MetadataProviderRootRequest(request.DataSource);
        Infragistics.ReportPlus.DataLayer.Api.MetadataItem topLevel = metadataProvider.GetRoot(context, metadataRequest);
        var req = new Infragistics.ReportPlus.DataLayer.Api.MetadataProviderChildrenRequest(request.DataSource, topLevel);
        return metadataProvider.GetChildren(context, req, (List<Infragistics.ReportPlus.DataLayer.Api.MetadataItem> obj) => {
            handler();
        }, errorHandler);
    }

    public override Infragistics.ReportPlus.DataLayer.Api.TaskHandle GetSchema(
            Infragistics.ReportPlus.DataLayer.IDataLayerContext context,
            Infragistics.ReportPlus.DataLayer.ProviderSchemaRequest request,
            Infragistics.ReportPlus.DataLayer.DataLayerSchemaSuccessBlock handler,
            Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorHandler) {
         // Delegates to the adapter that exists only for ISqlDataStore connectors.
         return sqlSchemaAdapter.GetSchema(context, request, handler, errorHandler);
    }

    public override Infragistics.ReportPlus.DataLayer.Api.TaskHandle LoadData(
            Infragistics.ReportPlus.DataLayer.IDataLayerContext context,
            Infragistics.ReportPlus.DataLayer.ProviderDataRequest request,
            Infragistics.ReportPlus.DataLayer.IDataLoader loader,
            Infragistics.ReportPlus.DataLayer.DataLayerSuccessBlock handler,
            Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorHandler) {
        // Forwards to the static overload, which the aggregation storage adapter also uses for
        // DummyFiltersQuery.
        return LoadData(interpreterConnector, queryRunner, context,
                        request.RequestContext,
                        request.DataSource, request.DataSourceItem, request.SelectedFields, request.Filters,
                        loader, request.MaxRows, handler, errorHandler);
    }

    /// <summary>
    /// Builds a table query from the selected fields and filters, with maxRows passed as given. The
    /// query then runs asynchronously, and results or errors arrive only through handler or
    /// errorHandler. The returned TaskHandle is a fresh one in both the early-return and the run
    /// case.
    /// </summary>
    internal static Infragistics.ReportPlus.DataLayer.Api.TaskHandle LoadData
        (Infragistics.Reveal.Core.IQueryInterpreterConnector interpreterConnector,
         Engine2AdapterQueryRunner queryRunner,
         Infragistics.ReportPlus.DataLayer.IDataLayerContext context,
         Infragistics.ReportPlus.DataLayer.IDataLayerRequestContext requestContext,
         Infragistics.ReportPlus.DashboardModel.BaseDataSource dataSource,
         Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem dataSourceItem,
         List<Infragistics.ReportPlus.DashboardModel.Field> selectedFields,
         List<Infragistics.ReportPlus.DashboardModel.Field> filters,
         Infragistics.ReportPlus.DataLayer.IDataLoader loader,
         int? maxRows,
         Infragistics.ReportPlus.DataLayer.DataLayerSuccessBlock handler,
         Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorHandler) {
        Infragistics.Reveal.Core.Query.TableNode query =
            new WidgetRequestToQueryTransformer(context, requestContext).Transform(selectedFields, filters, maxRows);
        // No metadata for Filters columns
        List<Infragistics.ReportPlus.DataLayer.TableSchemaColumn> actualSchemaFields = Infragistics.ReportPlus.DataLayer.Engine.Util.EngineUtility.TableSchemaColumnList(selectedFields);
        // When Prepare returns null, the query is not run and handler is not called.
        if (loader.Prepare(actualSchemaFields, context, errorHandler) == null) {
            return new Infragistics.ReportPlus.DataLayer.Api.TaskHandle();
        }
        // A new service locator is created per call from the context's factory for this request
        // context.
        queryRunner.Run(context.ServiceLocatorFactory.Create(context, requestContext),
                        interpreterConnector,
                        dataSource, dataSourceItem, query, loader, handler, errorHandler);

        return new Infragistics.ReportPlus.DataLayer.Api.TaskHandle();
    }

    /// <summary>
    /// Builds a one-field request and runs it through the summarization path with that field as the
    /// only row and no aggregations. Null MaxRows becomes 0, which RunColumnsQuery turns back into
    /// no row limit.
    /// </summary>
    public override Infragistics.ReportPlus.DataLayer.Api.TaskHandle LoadDistinctValues(
            Infragistics.ReportPlus.DataLayer.IDataLayerContext context,
            Infragistics.ReportPlus.DataLayer.ProviderFieldDataRequest request,
            Infragistics.ReportPlus.DataLayer.IDataLoader loader,
            Infragistics.ReportPlus.DataLayer.DataLayerSuccessBlock handler,
            Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorHandler) {
        // Fields to select
        List<Infragistics.ReportPlus.DashboardModel.Field> selectedFields =
            new List<Infragistics.ReportPlus.DashboardModel.Field>();
        // The same Field instance goes into selectedFields and may also go into filters. Setting
        // Filter or Sorting on it changes the field in both lists.
        Infragistics.ReportPlus.DashboardModel.Field theField =
            new Infragistics.ReportPlus.DashboardModel.Field(request.FieldName, request.FieldType);
        selectedFields.Add(theField);

        // Query filters
        List<Infragistics.ReportPlus.DashboardModel.Field> filters =
            new List<Infragistics.ReportPlus.DashboardModel.Field>();
        // Copies the request filters into a new list, so the search-term and sort additions don't
        // change request.Filters.
        filters.AddRange(request.Filters);
        // A non-empty search term becomes a Contains rule on the field itself. The field is then
        // added to filters so the rule takes effect.
        if (!string.IsNullOrEmpty(request.SearchTerm)) {
            Infragistics.ReportPlus.DashboardModel.StringFilter stringFilter = new Infragistics.ReportPlus.DashboardModel.StringFilter();
            stringFilter.FilterType = Infragistics.ReportPlus.DashboardModel.DashboardFilterEnumType.FilterByRule;
            stringFilter.RuleType = Infragistics.ReportPlus.DashboardModel.DashboardStringRuleType.Contains;
            stringFilter.Value = request.SearchTerm;
            theField.Filter = stringFilter;
            filters.Add(theField);
        }

        // Sorting
        if (request.Sort) {
            theField.Sorting = Infragistics.ReportPlus.DashboardModel.DashboardSortingType.Asc;
            // The check stops a second copy of theField when the search-term branch already added
            // it. For example, with a search term and Sort both set, filters gains theField once,
            // carrying both the rule and ascending order.
            if (!FieldListContains(filters, theField)) {
                filters.Add(theField);
            }
        }

        // We need a populated request.SummarizationSpec.
        Infragistics.ReportPlus.DashboardModel.SummarizationSpec summSpec =
            new Infragistics.ReportPlus.DashboardModel.SummarizationSpec();
        // No aggregations
        summSpec.AddRegularRow(request.FieldName);

        // Through this call, the loader is prepared from the columns the transformer produces
        // rather than from selectedFields.
        Engine2AggregationDatasetStorageAdapter.
            RunColumnsQuery(queryRunner,
              context, request.RequestContext,
              interpreterConnector, loader, request.DataSource, request.DataSourceItem,
              selectedFields, filters, summSpec,
              NativeNullableUtility.IsNullInt(request.MaxRows) ? 0 : NativeNullableUtility.UnwrapInt(request.MaxRows),
              handler, errorHandler);

        return new Infragistics.ReportPlus.DataLayer.Api.TaskHandle();
    }

    /// <summary>
    /// Compares entries with ==. For LoadDistinctValues this finds the exact theField instance
    /// added earlier.
    /// </summary>
    private bool FieldListContains(List<Infragistics.ReportPlus.DashboardModel.Field> list, Infragistics.ReportPlus.DashboardModel.Field item) {
        for (int i = 0; i < list.Count; i++) {
            if (list[i] == item) {
                return true;
            }
        }
        return false;
    }

    /// <summary>
    /// Column selection is reported as supported for every data source.
    /// </summary>
    public override bool IsColumnSelectionSupported(Infragistics.ReportPlus.DashboardModel.BaseDataSource ds, Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem dsItem) {
        return true;
    }

    public override bool IsFilterSupported(Infragistics.ReportPlus.DashboardModel.BaseDataSource ds, Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem dsItem, Infragistics.ReportPlus.DashboardModel.Field field, Infragistics.ReportPlus.DashboardModel.Filter filter) {
        return this.hasQuerySupport;
    }

    /// <summary>
    /// Depends only on the Sorting disability, not on query support.
    /// </summary>
    public override bool IsSortingSupported(Infragistics.ReportPlus.DashboardModel.BaseDataSource ds, Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem dsItem) {
        return this.hasSortingSupport;
    }

    public override bool IsDistinctSupported(Infragistics.ReportPlus.DashboardModel.BaseDataSource ds, Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem dsItem, Infragistics.ReportPlus.DashboardModel.Field field) {
        return this.hasQuerySupport;
    }

    public override bool IsDistinctWithAdditionalFieldsSupported(Infragistics.ReportPlus.DashboardModel.BaseDataSource ds, Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem dsItem) {
        return this.hasQuerySupport;
    }

    /// <summary>
    /// Also requires the item's ServerAggregationMode property to be true; when the property is
    /// absent, it counts as false.
    /// </summary>
    public override bool IsAggregationSupported(Infragistics.ReportPlus.DashboardModel.BaseDataSource ds, Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem dsItem, Infragistics.ReportPlus.DashboardModel.SummarizationSpec summarization) {
        return this.hasQuerySupport &&
               dsItem.Properties.GetBoolValue(Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.ServerAggregationMode, false);
    }

    /// <summary>
    /// No query runs here. The dataset wraps a storage adapter that runs queries later, and handler
    /// receives it synchronously before the handle is returned.
    /// </summary>
    public Infragistics.ReportPlus.DataLayer.Api.TaskHandle GetAggregationDataset(Infragistics.ReportPlus.DataLayer.IDataLayerContext context, Infragistics.ReportPlus.DataLayer.ProviderDataRequest request, List<Infragistics.ReportPlus.DashboardModel.Field> sortedCalculatedFields, Infragistics.ReportPlus.DataLayer.DataLayerObjectSuccessBlock handler, Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorHandler) {
        var dataset = new Infragistics.ReportPlus.DataLayer.Engine.Db.DbDataset(
            new Engine2AggregationDatasetStorageAdapter(queryRunner, context, request.DataSource, request.DataSourceItem, interpreterConnector)
         );
        handler(dataset);
        return new Infragistics.ReportPlus.DataLayer.Api.TaskHandle();
    }

    /// <summary>
    /// With no transformer, this reports an error through errorHandler and returns false instead of
    /// throwing.
    /// </summary>
    public bool TransformToServerSideProcessing(Infragistics.ReportPlus.DataLayer.IDataLayerContext context, Infragistics.ReportPlus.DashboardModel.Widget newWidget, Infragistics.ReportPlus.DataLayer.WidgetContext widgetContext, Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorHandler) {
        if (this.serverSideProcessingTransformer != null)
            return this.serverSideProcessingTransformer.TransformToServerSideProcessing(context, newWidget, widgetContext, errorHandler);

        errorHandler(new Infragistics.ReportPlus.DataLayer.ReportPlusError("Missing server side processing transformer."));
        return false;
    }
}

/// <summary>
/// Dataset storage that answers queries through the adapter's query runner instead of SQL text. The
/// dataset's query objects are routed back to the same transform, prepare and run path that the
/// connector adapter uses.
/// </summary>
internal class Engine2AggregationDatasetStorageAdapter
    : Infragistics.ReportPlus.DataLayer.Engine.NoNonsenseAggregationDbDatasetStorage
    , Infragistics.ReportPlus.DataLayer.Engine.IDbDatasetQueryStorage {

    private readonly Infragistics.Reveal.Core.IQueryInterpreterConnector connector;
    private readonly Engine2AdapterQueryRunner queryRunner;

    public Engine2AggregationDatasetStorageAdapter(
            Engine2AdapterQueryRunner queryRunner,
            Infragistics.ReportPlus.DataLayer.IDataLayerContext dataLayerContext,
            Infragistics.ReportPlus.DashboardModel.BaseDataSource dataSource,
            Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem dataSourceItem,
            Infragistics.Reveal.Core.IQueryInterpreterConnector connector
        ) : base(dataLayerContext, dataSource, dataSourceItem, null) {
        this.queryRunner = queryRunner;
        this.connector = connector;
    }

    /// <summary>
    /// A new generator is created for every call.
    /// </summary>
    public override Infragistics.ReportPlus.DataLayer.IQueryGenerator GetQueryGenerator() {
        return new Engine2AdapterQueryGenerator();
    }

    public override void RunColumnsQuery(Infragistics.ReportPlus.DataLayer.IDataLayerRequestContext requestContext, string sql, List<DatasetField> fields, int maxRowsToRead, Infragistics.ReportPlus.DataLayer.DataLayerObjectSuccessBlock handler, Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorHandler) {
        // This storage cannot run SQL strings, so the overload reports an error instead.
        errorHandler(new Infragistics.ReportPlus.DataLayer.ReportPlusError("This is not a sql-based provider"));
    }

    /// <summary>
    /// Results are loaded into a fresh loader. Once the run succeeds, they are read back as an
    /// in-memory table capped at maxRowsToRead and wrapped in an InMemoryQueryResult for handler.
    /// </summary>
    public void RunColumnsQuery(Infragistics.ReportPlus.DataLayer.IDataLayerRequestContext requestContext, Infragistics.ReportPlus.DataLayer.IQuery query, int maxRowsToRead,
        Infragistics.ReportPlus.DataLayer.DataLayerObjectSuccessBlock handler, Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorHandler) {
        Infragistics.ReportPlus.DataLayer.IDataLoader loader = _dataLayerContext.Dataset.GetNewDataLoader(false, false, requestContext.UserContext);
        Infragistics.ReportPlus.DataLayer.DataLayerSuccessBlock successHandler = delegate () {
            loader.GetDataset().GetTabularData(_dataLayerContext, requestContext, maxRowsToRead, 
                delegate (Infragistics.ReportPlus.DataLayer.InMemoryDataTable imTable) {
                handler(new Infragistics.ReportPlus.DataLayer.Engine.InMemoryQueryResult(imTable, null));
            }, errorHandler);
        };
        // DummyQuery carries a SummarizationSpec, so it goes through the summarization path.
        if (query is DummyQuery) {
            DummyQuery q = (DummyQuery)query;
            List<Infragistics.ReportPlus.DashboardModel.Field> fields = q.DataSpec.Fields;
            List<Infragistics.ReportPlus.DashboardModel.Field> filters = q.Filters;
            Infragistics.ReportPlus.DashboardModel.SummarizationSpec summSpec = q.DataSpec.SummarizationSpec;

            RunColumnsQuery(queryRunner, _dataLayerContext, requestContext, this.connector, loader, _dataSource, _dataSourceItem, fields, filters, summSpec, maxRowsToRead, successHandler, errorHandler);
        } else if(query is DummyFiltersQuery) {
            // Runs as a plain table load with null maxRows, so the query has no row limit; the cap
            // applies only when reading the tabular data back.
            DummyFiltersQuery q = (DummyFiltersQuery)query;
            // The only difference with query type "DummyQuery" is that DummyFiltersQuery does
            // not have a populated SummarizationSpec
            Engine2ConnectorAdapter.LoadData(this.connector, queryRunner, _dataLayerContext, requestContext, _dataSource, _dataSourceItem,
            q.SelectedFields,
            q.Filters,
             loader, null, successHandler, errorHandler);
        } else {
            // Any other IQuery type throws here instead of going to errorHandler.
            throw new Exception("Unexpected IQuery implementation");
        }
    }

    /// <summary>
    /// Shared by LoadDistinctValues and DummyQuery handling. The transformer fills
    /// querySchemaColumns while building the summarization query, so Prepare must come after
    /// Transform. A maxRowsToRead of 0 means no row limit.
    /// </summary>
    internal static void RunColumnsQuery(
            Engine2AdapterQueryRunner queryRunner,
            Infragistics.ReportPlus.DataLayer.IDataLayerContext dataLayerContext,
            Infragistics.ReportPlus.DataLayer.IDataLayerRequestContext requestContext,
            Infragistics.Reveal.Core.IQueryInterpreterConnector connector,
            Infragistics.ReportPlus.DataLayer.IDataLoader loader,
            Infragistics.ReportPlus.DashboardModel.BaseDataSource dataSource,
            Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem dataSourceItem,
            List<Infragistics.ReportPlus.DashboardModel.Field> selectedFields,
            List<Infragistics.ReportPlus.DashboardModel.Field> filters,
            Infragistics.ReportPlus.DashboardModel.SummarizationSpec summSpec,
            int maxRowsToRead,
            Infragistics.ReportPlus.DataLayer.DataLayerSuccessBlock handler,
            Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorHandler) {
        List<Infragistics.ReportPlus.DataLayer.TableSchemaColumn> querySchemaColumns = new List<Infragistics.ReportPlus.DataLayer.TableSchemaColumn>();
        Infragistics.Reveal.Core.Query.SummarizationNode query =
            new WidgetRequestToQueryTransformer(dataLayerContext, requestContext).
                Transform(summSpec, selectedFields, filters, maxRowsToRead == 0 ? default(int?) : maxRowsToRead, querySchemaColumns);

        // When Prepare returns null, the method returns without calling handler or errorHandler.
        if (loader.Prepare(querySchemaColumns, dataLayerContext, errorHandler) == null) {
            return;
        }
        // The wrapped error handler first calls loader.Finished(false) and ignores any error that
        // raises, then reports the original error. The loader is therefore closed before the
        // caller sees the failure.
        queryRunner.Run(dataLayerContext.ServiceLocatorFactory.Create(dataLayerContext, requestContext), connector,
            dataSource, dataSourceItem, query, loader, handler, delegate (Infragistics.ReportPlus.DataLayer.ReportPlusError e) {
                loader.Finished(false, delegate (Infragistics.ReportPlus.DataLayer.ReportPlusError ignored) {
                });
                errorHandler(e);
            });
    }
}

/// <summary>
/// Holds the step list built once per connector adapter and shared by every query that adapter
/// runs.
/// </summary>
internal class Engine2AdapterQueryRunner {
    private readonly CPList stepList;

    public Engine2AdapterQueryRunner(CPList stepList) {
        this.stepList = stepList;
    }

    public void Run(Infragistics.Reveal.Core.IServiceLocator serviceLocator,
                      Infragistics.Reveal.Core.IQueryInterpreterConnector connector,
                      Infragistics.ReportPlus.DashboardModel.BaseDataSource dataSource,
              Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem dataSourceItem,
                      Infragistics.Reveal.Core.Query.BaseTableNode query,
                      Infragistics.ReportPlus.DataLayer.IDataLoader dataLoader,
                      Infragistics.ReportPlus.DataLayer.DataLayerSuccessBlock handler,
                      Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorHandler) {
        // A new chain runner is made for each run over the same step list, so separate queries
        // share the steps but not the runner object.
        Infragistics.Reveal.Engine.StepsChainRunner runner = new Infragistics.Reveal.Engine.StepsChainRunner(stepList);
        // Execution goes through the connector's QueryLoader, along with the data source, the item
        // and the loader that receives rows.
        runner.Run(serviceLocator, connector.QueryLoader, query, dataSource, dataSourceItem, dataLoader, handler, errorHandler);
    }
}

}
