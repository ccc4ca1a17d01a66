/*
 * Answers the XMLA editor's metadata queries for Google Ads by reshaping a table schema instead of
 * reading cube metadata. GetResourceSchema fetches the column list from the Google Ads table
 * provider through the task executor and caches it per data source and item. GetDimensions,
 * GetHierarchies, GetMeasures and SearchDimensionElements all go through it and convert the
 * columns. Column names decide each column's role: names starting with "metrics." become measures,
 * and all other columns become hierarchies grouped by their parent resource display name. Any
 * "segments." column also adds one Segments dimension. Requests for data, field values, filters,
 * levels and measure groups report "Not implemented".
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DataLayer.Engine.Xmla;
using Infragistics.ReportPlus.ServiceModels;
using System;
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DataLayer.Providers.GoogleAds
{
    /// <summary>
    /// Class implements IXmlaDataService.  It is used for the editor UI (to select dimensions,
    /// measures, etc) and for widgets that use native charts created from within RPP.  It does not
    /// support native (pivot) widgets, this interface does not natively support pivot semantics.
    /// 
    /// The service uses the GAdsTableDataProvider.  The data service does not make any data requests to GAds.
    /// It gathers the information from the metadata.
    /// </summary>
    public class XmlaGoogleAdsDataService : IXmlaDataService, IXmlaDimensionsAndMeasures
    {
        #region Constructors

        public XmlaGoogleAdsDataService()
        {
            // Each service instance keeps its own in-memory schema cache; ClearCache empties it.
            this.cache = new InMemoryCacheStorage("GoogleAds Metadata");
        }

        #endregion

        #region Public Methods

        public static bool IsDateSchemaColumn (TableSchemaColumn column)
        {
            // Date, DateTime and Time columns all count as dates; GetHierarchiesFromSchema uses
            // this to give such hierarchies a Date dimension type.
            return column.Type == DashboardDataType.Date ||
                column.Type == DashboardDataType.DateTime ||
                column.Type == DashboardDataType.Time;
        }

        #endregion

        #region Interface IXmlaDataService

        public void ClearCache(DataLayerSuccessBlock handler)
        {
            // Errors while clearing are swallowed: the error callback just runs handler, so the
            // caller is told the clear finished either way.
            this.cache.ClearCache(handler, (ReportPlusError e) => { handler(); });
        }
        public TaskHandle GetData(IDataLayerContext context, XmlaDataServiceDataRequest request, DataLayerWidgetSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            // Reported synchronously through errorHandler, with an empty handle returned; the same
            // pattern is used by the other unsupported requests below.
            errorHandler(new ReportPlusError("Not implemented"));
            return new TaskHandle();
        }
        public TaskHandle GetCubeInfo(IDataLayerContext dataLayerContext, BaseXmlaEditorRequest request, Action<XmlaCubeInfo> handler, DataLayerErrorBlock errorHandler)
        {
            // There is no cube behind this service, so placeholder cube info is handed back
            // immediately.
            handler(XmlaCubeInfo.DummyCubeInfo);
            return new TaskHandle();
        }
        public TaskHandle GetDimensions(IDataLayerContext context, BaseXmlaEditorRequest request, bool skipCache, DataLayerXmlaDimensionListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            // Dimensions are recomputed from the cached or freshly loaded schema on each call;
            // only the schema itself is cached.
            return GetResourceSchema(context, request.Context, skipCache, request.DataSource, request.DataSourceItem, (List<TableSchemaColumn> schema) =>
            {
                handler(GetDimensionsFromSchema(schema));
            }, errorHandler);
        }
        private static List<XmlaDimension> GetDimensionsFromSchema(List<TableSchemaColumn> schema)
        {
            // The set removes duplicate group names, while groupNames keeps the distinct names for
            // sorting.
            HashSet<Object> map = new HashSet<object>();
            List<String> groupNames = new List<string>();
            Boolean hasSegments = false;
            foreach (TableSchemaColumn item in schema)
            {
                // Metric and segment columns are excluded here. A column without a parent resource
                // display name yields null and is skipped.
                if (IsDimensionColumn(item))
                {
                    String groupName = GetGroupName(item);
                    if (groupName != null && !map.Contains(groupName)) {
                        map.Add(groupName);
                        groupNames.Add(groupName);
                    }
                }
                // Segment columns add no group of their own; they only switch on the single
                // Segments dimension.
                hasSegments = hasSegments || IsSegmentColumn(item);
            }
            // Segments is appended after the sort, so it stays at the end. For example, columns
            // grouped under "Campaign" and "Ad Group" plus a segments.date column give the two
            // sorted group dimensions followed by "dim:Segments".
            NativeDataLayerUtility.SortStringList(groupNames);
            if (hasSegments) {
                groupNames.Add(SEGMENTS_GROUP);
            }

            // Convert to XmlaDimensions
            List<XmlaDimension> answer = new List<XmlaDimension>();
            foreach (String groupName in groupNames) {
                XmlaDimension dim = new XmlaDimension();
                // The "dim:" prefix forms the unique name. GetHierarchiesFromSchema builds the
                // same prefix to tie hierarchies to their dimension.
                dim.UniqueName = "dim:" + groupName;
                dim.Caption = groupName;
                answer.Add(dim);
            }

            return answer;
        }

        private TaskHandle GetResourceSchema(IDataLayerContext context, BaseRequestContext requestContext, Boolean skipCache, BaseDataSource ds, BaseDataSourceItem dsItem, DataLayerSchemaSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            // The schema comes from the Google Ads provider registered in the context, used
            // through its table-provider interface.
            ITableDataProvider gaProvider = (ITableDataProvider)context.GetDataProvider(ProviderKeys.GoogleAdsProviderKey);
            TaskHandle task = new TaskHandle();
            // The key comes from the XMLA metadata key for this data source and item plus a
            // "_schema" suffix, so all editor queries on the same item share one cached schema.
            String cacheKey = CacheKeyGenerator.GetCacheKeyForXmlaMetadata(context, ds, dsItem, null) + "_schema";
            
            // loadBlock fetches the schema, stores it in the cache, and only then calls handler.
            // completion comes from the unique task and runs after storage or on failure; it is
            // null when the cache was bypassed.
            DataLayerScheduledAsyncBlock loadBlock = (DataLayerBlock completion) =>
            {
                ProviderSchemaRequest gadsRequest = ProviderSchemaRequest.Create(ds, dsItem, requestContext, skipCache);
                // On failure, completion runs before the caller's error handler, so the unique
                // task is marked done either way.
                DataLayerErrorBlock loadErrorHandler = (ReportPlusError e) => {
                    if (completion != null) {
                        completion();
                    }
                    errorHandler(e);
                };
                // The provider's task is attached to the returned handle only once the load
                // starts, and that happens asynchronously after this method has returned.
                task.AddInternalTask(gaProvider.GetSchema(context, gadsRequest, (List<TableSchemaColumn> schema) => {
                    cache.StoreObject(cacheKey, schema, () => {
                        if (completion != null) {
                            completion(); // Do cache storage in the background
                        }
                        handler(schema); // Run with the next available thread
                    }, loadErrorHandler);
                }, loadErrorHandler));
            };

            context.TaskExecutor.ExecuteAsync(() =>
            {
                // skipCache bypasses the cache read, but loadBlock still stores the fresh schema,
                // which refreshes the cache entry.
                if (skipCache)
                {
                    loadBlock(null);
                    return;
                }

                cache.GetCachedObject(cacheKey, null, (object o) =>
                {
                    // A miss schedules the load as a unique task identified by "GoogleAds" and the
                    // cache key.
                    if (o == null)
                    {
                        // Perform load on background threads
                        context.TaskExecutor.ExecuteUniqueTask("GoogleAds", cacheKey, (DataLayerBlock completion) =>
                        {
                            loadBlock(completion);
                        }, errorHandler);
                    }
                    else
                    {
                        // Retrieved from cache
                        context.TaskExecutor.ExecuteAsync(() =>
                        {
                            // A hit is delivered on a separate executor task rather than inside
                            // the cache callback.
                            handler((List<TableSchemaColumn>)o);
                        }, errorHandler);
                    }
                }, errorHandler);
            }, errorHandler);

            return task;
        }
        public TaskHandle GetFieldData(IDataLayerContext context, XmlaDataServiceFieldDataRequest request, DataLayerQuickFilterSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            errorHandler(new ReportPlusError("Not implemented"));
            return new TaskHandle();
        }
        public TaskHandle GetGlobalFilterData(IDataLayerContext context, XmlaDataServiceGlobalFilterDataRequest request, DataLayerGlobalFilterSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            errorHandler(new ReportPlusError("Not implemented"));
            return new TaskHandle();
        }
        public TaskHandle GetHierarchies(IDataLayerContext context, XmlaEditorHierarchiesRequest request, bool skipCache, DataLayerXmlaHierarchyListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            // Passing a null search term returns every hierarchy of the requested dimension.
            return GetAllHierarchies(context, request, request.DimensionUniqueName, null, skipCache, handler, errorHandler);
        }

        private TaskHandle GetAllHierarchies(IDataLayerContext context, BaseXmlaEditorRequest request, String dimensionUniqueName, String searchTerm, Boolean skipCache, DataLayerXmlaHierarchyListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            return GetResourceSchema(context, request.Context, skipCache, request.DataSource, request.DataSourceItem, (List<TableSchemaColumn> schema) =>
            {
                handler(GetHierarchiesFromSchema(schema, dimensionUniqueName, searchTerm));
            }, errorHandler);
        }

        private static List<XmlaHierarchy> GetHierarchiesFromSchema(List<TableSchemaColumn> schema, String dimensionUniqueName, String searchTerm)
        {
            // The term is lowercased once here, and MatchesSearchTerm lowercases each value, so
            // matching ignores case.
            String searchStr = searchTerm?.ToLowerInvariant();
            CPList answerList = new CPList();

            // Iterate over the metrics
            foreach (TableSchemaColumn item in schema)
            {
                // Every non-metric column becomes a hierarchy. A segment column takes a dimension
                // name built from its own parent resource display name.
                if (IsDimensionColumn(item) || IsSegmentColumn(item)) {
                    String groupName = "dim:" + GetGroupName(item);
                    String fieldName = item.Name;
                    String caption = item.Label;
                    if (groupName != null)
                    {
                        // A null dimensionUniqueName, as passed on the search path, accepts every
                        // dimension.
                        if (dimensionUniqueName != null && groupName != dimensionUniqueName)
                        {
                            continue; // Wrong dimension
                        }
                        // The term may match either the field name or the label as a substring;
                        // for example, "click" matches a label "Clicks".
                        if (searchTerm != null && !MatchesSearchTerm(fieldName, searchStr) && !MatchesSearchTerm(caption, searchStr))
                        {
                            continue; // Does not match search string
                        }

                        XmlaHierarchy h = new XmlaHierarchy();
                        h.UniqueName = fieldName;
                        h.Caption = caption;
                        h.DimensionUniqueName = groupName;
                        h.Origin = XmlaHierarchyOrigin.Cube;
                        // Date-typed columns get a Date dimension type. The aggregation comes from
                        // the field name through GetDateAggregation.
                        h.DimensionType = IsDateSchemaColumn(item) ? DashboardXmlaDimensionEnumType.Date : DashboardXmlaDimensionEnumType.Regular;
                        h.DateAggregationType = GetDateAggregation(h.UniqueName);
                        // Properties are cloned, so the hierarchy gets its own dictionary rather
                        // than the one held by the schema column.
                        h.Properties = DashboardModel.CloneUtils.CloneDictionary(item.Properties);

                        answerList.Add(h);
                    }
                }
            }
            // Sorted by caption, ignoring case.
            NativeDataLayerUtility.SortList(answerList, (object a, object b) =>
            {
                String ac = ((XmlaHierarchy)a).Caption, bc = ((XmlaHierarchy)b).Caption;
                return NativeStringUtility.Compare(ac?.ToLowerInvariant(), bc?.ToLowerInvariant());
            });
            return CreateHierarchyList(answerList);
        }

        private static List<XmlaHierarchy> CreateHierarchyList(CPList list)
        {
            List<XmlaHierarchy> answer = new List<XmlaHierarchy>();
            // Copies the untyped CPList into a typed list in the same order; i holds the count and
            // n the index.
            for (int i = list.Count, n = 0; n < i; n++)
            {
                answer.Add((XmlaHierarchy)list[n]);
            }
            return answer;
        }

        private static Boolean MatchesSearchTerm(String value, String term)
        {
            return NativeDataLayerUtility.StringIndexOf(value.ToLowerInvariant(), term) >= 0;
        }

        private static string GetGroupName(TableSchemaColumn item)
        {
            // Reads the parent resource display name; a null result is skipped by
            // GetDimensionsFromSchema.
            return (String)item.Properties.GetObjectValue("ParentResourceDisplayName");
        }

        private static bool IsDimensionColumn(TableSchemaColumn item)
        {
            // Role is decided only by name prefix: anything not starting with "metrics." or
            // "segments." is a dimension column.
            return !NativeStringUtility.StartsWith(item.Name, "metrics.") && !NativeStringUtility.StartsWith(item.Name, "segments.");
        }

        private static bool IsMetricColumn(TableSchemaColumn item)
        {
            return NativeStringUtility.StartsWith(item.Name, "metrics.");
        }

        private static bool IsSegmentColumn(TableSchemaColumn item)
        {
            return NativeStringUtility.StartsWith(item.Name, "segments.");
        }
        public TaskHandle GetHierarchyLevels(IDataLayerContext context, XmlaEditorHierarchyLevelsRequest request, bool skipCache, DataLayerXmlaLevelListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            errorHandler(new ReportPlusError("Not implemented"));
            return new TaskHandle();
        }
        public TaskHandle GetMeasureGroups(IDataLayerContext context, XmlaEditorMeasureGroupsRequest request, bool skipCache, DataLayerXmlaMeasureGroupListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            errorHandler(new ReportPlusError("Not implemented"));
            return new TaskHandle();
        }

        /// <summary>
        /// Every measure is placed in the Metrics group. Segments names the extra dimension that is
        /// added when segment columns exist.
        /// </summary>
        private static readonly String METRICS_GROUP = "Metrics";
        private static readonly String SEGMENTS_GROUP = "Segments";

        public TaskHandle GetMeasures(IDataLayerContext context, XmlaEditorMeasuresRequest request, bool skipCache, DataLayerXmlaMeasureListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            return GetResourceSchema(context, request.Context, skipCache, request.DataSource, request.DataSourceItem, (List<TableSchemaColumn> schema) =>
            {
                handler(GetMeasuresFromSchema(schema));
            }, errorHandler);
        }

        private static List<XmlaMeasure> GetMeasuresFromSchema(List<TableSchemaColumn> schema)
        {
            List<XmlaMeasure> list = new List<XmlaMeasure>();
            foreach (TableSchemaColumn item in schema)
            {
                // Only "metrics." columns become measures; the name becomes the unique name and
                // the label the caption. Properties are cloned as for hierarchies.
                if (IsMetricColumn(item))
                {
                    XmlaMeasure measure = new XmlaMeasure();
                    measure.UniqueName = item.Name;
                    measure.Caption = item.Label;
                    measure.MeasureGroupName = METRICS_GROUP;
                    measure.Properties = DashboardModel.CloneUtils.CloneDictionary(item.Properties);
                    list.Add(measure);
                }
            }
            return list;
        }
        public TaskHandle GetSets(IDataLayerContext context, XmlaEditorSetsRequest request, bool skipCache, DataLayerXmlaSetListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            // No named sets exist, so an empty list is returned at once.
            handler(new List<XmlaSet>());
            return new TaskHandle();
        }
        public TaskHandle GetDimensionElementPath(IDataLayerContext context, XmlaEditorElementPathRequest request, bool skipCache, DataLayerXmlaDimensionElementListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            TaskHandle task = new TaskHandle();
            List<XmlaDimensionElement> result = new List<XmlaDimensionElement>();
            XmlaDimensionElement element = request.DimensionElement;
            if (element is XmlaHierarchyLevel)
            {
                String hierarchyUniqueName = ((XmlaHierarchyLevel)element).HierarchyUniqueName;
            }
            // The path is the element's dimension, looked up by unique name among the current
            // dimensions, followed by the element itself. If no dimension matches, the path holds
            // only the element.
            task.AddInternalTask(GetDimensions(context, request, skipCache, (List<XmlaDimension> dimensions) => {
                XmlaDimension dimension = XmlaUtils.GetDimension(dimensions, element.DimensionUniqueName);
                if (dimension != null) {
                    result.Add(dimension);
                }
                result.Add(element);
                handler(result);
            }, errorHandler));
            return task;
        }
        public TaskHandle SearchDimensionElements(IDataLayerContext context, XmlaEditorSearchRequest request, bool skipCache, DataLayerObjectSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            CPDictionary result = new CPDictionary();
            var token = "";
            // Searches across all dimensions. Each matching hierarchy adds its dimension and
            // hierarchy unique names as keys with the same token value, and repeated dimension
            // names overwrite the same entry.
            return GetAllHierarchies(context, request, null, request.SearchTerm, skipCache, (List<XmlaHierarchy> hierarchies) =>
            {
                for (int i = hierarchies.Count, j = 0; j < i; j++)
                {
                    XmlaHierarchy hier = hierarchies[j];
                    result[hier.DimensionUniqueName] = token;
                    result[hier.UniqueName] = token;
                }
                handler(result);
            }, errorHandler);
        }

        private static DashboardDateAggregationType GetDateAggregation(String fieldName)
        {
            // segments.date and segments.week give Day, month gives Month, quarter gives Quarter
            // and year gives Year.
            if (fieldName == "segments.date") {
                return DashboardDateAggregationType.Day;
            }
            if (fieldName == "segments.week") {
                return DashboardDateAggregationType.Day;
            }
            if (fieldName == "segments.month") {
                return DashboardDateAggregationType.Month;
            }
            if (fieldName == "segments.quarter") {
                return DashboardDateAggregationType.Quarter;
            }
            if (fieldName == "segments.year") {
                return DashboardDateAggregationType.Year;
            }

            // default date type
            return DashboardDateAggregationType.Day;
        }
        #endregion

        #region Fields
        /// <summary>
        /// Holds the cached schema column lists; GetResourceSchema writes them and ClearCache
        /// empties them.
        /// </summary>
        private IObjectCacheStorage cache;

        #endregion
    }
}
