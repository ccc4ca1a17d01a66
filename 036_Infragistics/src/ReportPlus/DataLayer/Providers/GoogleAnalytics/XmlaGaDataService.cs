using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DataLayer.Engine.Db;
using Infragistics.ReportPlus.DataLayer.Engine.Xmla;

namespace Infragistics.ReportPlus.DataLayer.Providers.GoogleAnalytics
{
    /// <summary>
    /// An XMLA To GA data service that gets its data from a GA data provider instance
    /// </summary>
    public class XmlaGaDataService : IXmlaDataService, IXmlaDimensionsAndMeasures
    {
        #region Members
        /// <summary>
        /// Parameter keys read by the request that carries the date range; both must be written
        /// together (see CopyDateRange).
        /// </summary>
        public static readonly String START_DATE = "start-date"; // From our InMemoryGARequest class
        public static readonly String END_DATE = "end-date"; // From our InMemoryGARequest class

        /// <summary>
        /// Get the dimension type for dimension with the specified column name.
        /// </summary>
        /// <param name="columnName">The column's name.</param>
        /// <returns>The dashboard dimension type.</returns>
        private static DashboardXmlaDimensionEnumType GetDimensionTypeForColumn(String columnName)
        {
            DashboardDataType dataType = GetDataTypeForColumn(columnName);
            if (dataType == DashboardDataType.Date ||
                    dataType == DashboardDataType.DateTime ||
                    dataType == DashboardDataType.Time)
            {
                return DashboardXmlaDimensionEnumType.Date;
            }
            return DashboardXmlaDimensionEnumType.Regular;
        }

        /// <summary>
        /// Get the date aggregation type for dimension with the specified column name.
        /// </summary>
        /// <param name="columnName">The column's name.</param>
        /// <returns>The dashboard dimension type.</returns>
        private static DashboardDateAggregationType GetDateAggregationTypeForColumn(String columnName)
        {
            if (columnName.Equals("ga:date"))
            {
                return DashboardDateAggregationType.Day;
            }
            if (columnName.Equals("ga:yearMonth"))
            {
                return DashboardDateAggregationType.Month;
            }
            if (columnName.Equals("ga:dateHourMinute"))
            {
                return DashboardDateAggregationType.Minute;
            }
            if (columnName.Equals("ga:dateHour"))
            {
                return DashboardDateAggregationType.Hour;
            }
            // Any column not listed falls back to Year, including non-date columns, whose value is
            // then ignored because their type is Regular.
            return DashboardDateAggregationType.Year;
        }

        /// <summary>
        /// Get the data type for dimension with the specified column name.
        /// </summary>
        /// <param name="columnName">The column's name.</param>
        /// <returns>The dashboard dimension type.</returns>
        public static DashboardDataType GetDataTypeForColumn(String columnName)
        {
            // Both the day and year-month columns are Date typed; they differ only in the
            // aggregation from GetDateAggregationTypeForColumn.
            if (columnName.Equals("ga:date") || columnName.Equals("ga:yearMonth"))
            {
                return DashboardDataType.Date;
            }
            if (columnName.Equals("ga:dateHourMinute") || columnName.Equals("ga:dateHour"))
            {
                return DashboardDataType.DateTime;
            }
            // Name-based guess: for example "ga:sessionCount" becomes Number. Names are compared
            // exactly, so case matters.
            if (NativeStringUtility.EndsWith(columnName, "Count"))
            {
                return DashboardDataType.Number;
            }
            return DashboardDataType.String;
        }
        #endregion

        /// <summary>
        /// The cache object for all loaded data
        /// </summary>
        IObjectCacheStorage cache;

        /// <summary>
        /// Constructor for the XmlaGaDataService class.
        /// </summary>
        public XmlaGaDataService()
        {
            cache = new InMemoryCacheStorage("GA Metadata");
        }

        /// <summary>
        /// Clears the cached metadata.
        /// </summary>
        /// <param name="handler">The listener will be called when the cache is cleared.</param>
        public void ClearCache(DataLayerSuccessBlock handler)
        {
            // Clearing errors are swallowed; the handler runs on success and on failure alike, so
            // callers always continue.
            cache.ClearCache(handler, (ReportPlusError e) =>
            {
                handler();
            });
        }

        /// <summary>
        /// Retrieves data using the specified GA data provider and XMLA request.
        /// </summary>
        /// <param name="context">The given data provider.</param>
        /// <param name="request">The data request object.</param>
        /// <param name="handler">The listener will be called when the query is finished.</param>
        /// <param name="errorHandler">The listener will be called if there is any error.</param>
        /// <returns>The task handle object.</returns>
        public TaskHandle GetData(IDataLayerContext context, XmlaDataServiceDataRequest request, DataLayerWidgetSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            errorHandler(new ReportPlusError("Not implemented"));

            return new TaskHandle();
        }

        /// <summary>
        /// Retrieves the dimensions using the specified GA data provider and XMLA request.
        ///
        /// NOTE: the dimensions are the groups of the dimension columns.
        /// </summary>
        /// <param name="context">The given data provider.</param>
        /// <param name="request">The data request object.</param>
        /// <param name="skipCache">Whether or not to skip cache.</param>
        /// <param name="handler">The listener will be called when the query is finished.</param>
        /// <param name="errorHandler">The listener will be called if there is any error.</param>
        /// <returns>The task handle object.</returns>
        public TaskHandle GetDimensions(IDataLayerContext context, BaseXmlaEditorRequest request, bool skipCache, DataLayerXmlaDimensionListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            return GetGaColumns(context, request.Context, skipCache, request.DataSource, request.DataSourceItem, (List<MetadataItem> items) =>
            {
                handler(GetDimensionsFromColumns(items));
            }, errorHandler);
        }

        /// <summary>
        /// Retrieves the dimensions from the groups of the dimension columns.
        /// </summary>
        /// <param name="items">The given column items.</param>
        /// <returns>The dimensions.</returns>
        private static List<XmlaDimension> GetDimensionsFromColumns(List<MetadataItem> items)
        {
            // The set removes duplicate groups, and the list keeps the names for sorting. Columns
            // without a "group" parameter or of other column types add no dimension.
            HashSet<object> groupNames = new HashSet<object>();
            List<string> groupNameList = new List<string>();
            foreach (MetadataItem item in items)
            {
                NativeTypedDictionary itemParams = item.DataSourceItem.Parameters;
                if (IsDimensionColumn(item))
                {
                    string groupName = itemParams.ContainsKey("group") ? (string)itemParams.GetObjectValue("group") : null;
                    if (groupName != null)
                    {
                        if (!groupNames.Contains(groupName))
                        {
                            groupNames.Add(groupName);
                            groupNameList.Add(groupName);
                        }
                    }
                }
            }
            NativeDataLayerUtility.SortStringList(groupNameList);

            List<XmlaDimension> list = new List<XmlaDimension>();
            foreach (string groupName in groupNameList)
            {
                XmlaDimension d = new XmlaDimension();
                // The "dim:" prefix must match the prefix built in GetHierarchiesFromColumns, or
                // filtering hierarchies by dimension finds nothing.
                d.UniqueName = "dim:" + groupName;
                d.Caption = groupName;
                list.Add(d);
            }
            return list;
        }

        /// <summary>
        /// Get GA columns.
        /// </summary>
        /// <param name="context">The given data provider.</param>
        /// <param name="requestContext">The request context.</param>
        /// <param name="skipCache">Whether or not to skip cache.</param>
        /// <param name="ds">The given data source.</param>
        /// <param name="dsItem">The given data source item.</param>
        /// <param name="handler">The listener will be called when the query is finished.</param>
        /// <param name="errorHandler">The listener will be called if there is any error.</param>
        /// <returns>The task handle object.</returns>
        private TaskHandle GetGaColumns(IDataLayerContext context, BaseRequestContext requestContext, bool skipCache, BaseDataSource ds, BaseDataSourceItem dsItem, DataLayerMetadataItemListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            IDataProvider dataProvider = context.GetDataProvider(ProviderKeys.GoogleAnalyticsProviderKey);
            IMetadataProvider mdProvider = dataProvider.GetMetadataProvider();

            TaskHandle task = new TaskHandle();

            // The "_columns" suffix keeps this entry apart from other XMLA metadata cached under
            // the same base key.
            String cacheKey = CacheKeyGenerator.GetCacheKeyForXmlaMetadata(context, ds, dsItem, null) + "_columns";

            // The same load path is used with and without the cache. It always stores the fresh
            // list, so a skip-cache call also refreshes the cache for later callers.
            DataLayerScheduledAsyncBlock loadBlock = (DataLayerBlock completion) =>
            {
                MetadataItem selItem = new MetadataItem();
                selItem.DataSource = ds;
                selItem.DataSourceItem = dsItem;
                selItem.ItemType = "TYPE-COLUMNS";

                MetadataProviderChildrenRequest r = new MetadataProviderChildrenRequest(ds, selItem);
                r.Context.CopyFromContext(requestContext);
                DataLayerErrorBlock loadErrorHandler = (ReportPlusError e) =>
                {
                    if (completion != null)
                    {
                        completion();
                    }
                    errorHandler(e);
                };
                task.InternalTask = mdProvider.GetChildren(context, r, (List<MetadataItem> items) =>
                {
                    // The handler runs only after the store succeeds. A storage error releases the
                    // unique task and goes to errorHandler, even though the columns were loaded.
                    cache.StoreObject(cacheKey, items, () =>
                    {
                        // completion is null on the skip-cache path. On the cached path it
                        // releases the unique task, so waiting requests for the same key can go
                        // on.
                        if (completion != null)
                        {
                            completion();
                        }
                        handler(items);
                    }, loadErrorHandler);
                }, loadErrorHandler);
            };

            context.TaskExecutor.ExecuteAsync(() =>
            {
                if (skipCache)
                {
                    loadBlock(null);
                }
                else
                {
                    cache.GetCachedObject(cacheKey, null, (object o) =>
                    {
                        if (o == null)
                        {
                            // Keyed by "GA" plus the cache key, so that concurrent cache misses
                            // for the same source share one metadata load instead of each calling
                            // the service.
                            context.TaskExecutor.ExecuteUniqueTask("GA", cacheKey, (DataLayerBlock completion) =>
                            {
                                loadBlock(completion);
                            }, errorHandler);
                        }
                        else
                        {
                            // Cached results are still delivered asynchronously, so the handler
                            // never runs inside the cache callback.
                            context.TaskExecutor.ExecuteAsync(() =>
                            {
                                handler((List<MetadataItem>)o);
                            }, errorHandler);
                        }
                    }, errorHandler);
                }
            }, errorHandler);

            // The handle is returned before the load starts. InternalTask is set only when the
            // metadata request is actually issued, so it stays empty on a cache hit.
            return task;
        }

        /// <summary>
        /// Retrieves the field data using the specified GA data provider and field data request.
        /// </summary>
        /// <param name="context">The given data provider.</param>
        /// <param name="request">The data request object.</param>
        /// <param name="handler">The listener will be called when the query is done.</param>
        /// <param name="errorHandler">The listener will be called if there is any error.</param>
        /// <returns>The task handle object.</returns>
        public TaskHandle GetFieldData(IDataLayerContext context, XmlaDataServiceFieldDataRequest request, DataLayerQuickFilterSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            BaseDataSource ds = request.DataSource;

            IDataProvider dataProvider = context.GetDataProvider(ds.Provider);
            if (dataProvider == null)
            {
                errorHandler(ReportPlusError.CreateProviderNotFoundError(ds, context.IsSDK));
                return new TaskHandle();
            }
            // The provider is assumed to be a table data provider; any other provider type makes
            // this cast throw.
            ITableDataProvider tableDataProvider = (ITableDataProvider)dataProvider;

            MetadataItem selItem = new MetadataItem();
            selItem.DataSource = request.DataSource;
            selItem.DataSourceItem = request.DataSourceItem;
            selItem.ItemType = "TYPE-SEGMENTS";

            MetadataProviderChildrenRequest r = new MetadataProviderChildrenRequest(request.DataSource, selItem);
            r.Context.CopyFromContext(request.RequestContext);

            IMetadataProvider mdProvider = tableDataProvider.GetMetadataProvider();
            return mdProvider.GetChildren(context, r, (List<MetadataItem> items) =>
            {
                ValuesResult result = new ValuesResult();
                CPList values = new CPList();
                int itemCount = items.Count;
                for (int i = 0; i < itemCount; i++)
                {
                    MetadataItem item = items[i];
                    HierarchicalFilterValue fv = new HierarchicalFilterValue();
                    // Segment id becomes the filter value and its type becomes the level name.
                    // GetSelectedSegment later reads this value back as the segment parameter.
                    fv.Value = (string)item.DataSourceItem.Parameters.GetObjectValue("segmentid");
                    fv.Name = item.DisplayName;
                    fv.LevelName = (string)item.DataSourceItem.Parameters.GetObjectValue("segmenttype");
                    values.Add(fv);
                }
                // Sorted case-insensitively by display name before being copied into the result.
                NativeDataLayerUtility.SortList(values, (object a, object b) =>
                {
                    return NativeDataLayerUtility.CompareLiteralCaseInsensitive(((FilterValue)a).Name, ((FilterValue)b).Name);
                });

                AddFilterValues(values, result);
                handler(result);
            }, errorHandler);
        }

        /// <summary>
        /// Adds the filterable values into the result.
        /// </summary>
        /// <param name="values">The filterable values.</param>
        /// <param name="result">The result.</param>
        private static void AddFilterValues(CPList values, ValuesResult result)
        {
            List<FilterValue> fvList = result.Values;
            int valueCount = values.Count;
            for (int i = 0; i < valueCount; i++)
            {
                fvList.Add((FilterValue)values[i]);
            }
        }

        /// <summary>
        /// Retrieves the field data using the specified GA data provider and field data request.
        /// </summary>
        /// <param name="context">The given data provider.</param>
        /// <param name="request">The data request object.</param>
        /// <param name="handler">The listener will be called when the query is done.</param>
        /// <param name="errorHandler">The listener will be called if there is any error.</param>
        /// <returns>The task handle object.</returns>
        public TaskHandle GetGlobalFilterData(IDataLayerContext context, XmlaDataServiceGlobalFilterDataRequest request, DataLayerGlobalFilterSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            errorHandler(new ReportPlusError("Not implemented"));

            return new TaskHandle();
        }

        /// <summary>
        /// Retrieves the hierarchies using the specified GA data provider and XMLA request.
        /// </summary>
        /// <param name="context">The given data provider.</param>
        /// <param name="request">The data request object.</param>
        /// <param name="skipCache">Whether or not to skip cache.</param>
        /// <param name="handler">The listener will be called when the query is finished.</param>
        /// <param name="errorHandler">The listener will be called if there is any error.</param>
        /// <returns>The task handle object.</returns>
        public TaskHandle GetHierarchies(IDataLayerContext context, XmlaEditorHierarchiesRequest request, bool skipCache, DataLayerXmlaHierarchyListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            return GetAllHierarchies(context, request, request.DimensionUniqueName, null, skipCache, handler, errorHandler);
        }

        /// <summary>
        /// Retrieves all hierarchies from the GA columns.
        /// NOTE: API no longer supports hierarchies and levels, so we just organize them by column type.
        /// </summary>
        /// <param name="context">The given data provider.</param>
        /// <param name="request">The data request object.</param>
        /// <param name="dimensionUniqueName">The given dimension name.</param>
        /// <param name="searchTerm">The given search term.</param>
        /// <param name="skipCache">Whether or not to skip cache.</param>
        /// <param name="handler">The listener will be called when the query is finished.</param>
        /// <param name="errorHandler">The listener will be called if there is any error.</param>
        /// <returns>The task handle object.</returns>
        private TaskHandle GetAllHierarchies(IDataLayerContext context, BaseXmlaEditorRequest request, string dimensionUniqueName, string searchTerm, bool skipCache, DataLayerXmlaHierarchyListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            return GetGaColumns(context, request.Context, skipCache, request.DataSource, request.DataSourceItem, (List<MetadataItem> items) =>
            {
                handler(GetHierarchiesFromColumns(items, dimensionUniqueName, searchTerm));
            }, errorHandler);
        }

        /// <summary>
        /// Retrieves the hierarchies from the given dimension group.
        /// NOTE: API no longer supports hierarchies and levels, so we just organize them by column type.
        /// </summary>
        /// <param name="items">The given column items.</param>
        /// <param name="dimensionUniqueName">The given dimension group.</param>
        /// <param name="searchTerm">The given search term.</param>
        /// <returns>The hierarchies.</returns>
        private static List<XmlaHierarchy> GetHierarchiesFromColumns(List<MetadataItem> items, string dimensionUniqueName, string searchTerm)
        {
            // The term is lowered once here. Values are lowered per comparison, so matching is
            // case-insensitive on both id and title.
            string term = searchTerm == null ? null : searchTerm.ToLowerInvariant();
            CPList list = new CPList();
            foreach (MetadataItem item in items)
            {
                if (IsDimensionColumn(item))
                {
                    NativeTypedDictionary itemParams = item.DataSourceItem.Parameters;
                    // A dimension column with no "group" is left out entirely, even from search
                    // results.
                    string columnDimension = itemParams.ContainsKey("group") ? "dim:" + (string)itemParams.GetObjectValue("group") : null;
                    String id = item.DataSourceItem.Id;
                    String title = item.DataSourceItem.Title;
                    if (columnDimension != null)
                    {
                        // A null dimension name means every group, which is used by the search.
                        if (dimensionUniqueName != null && columnDimension != dimensionUniqueName)
                        {
                            continue;
                        }

                        if (searchTerm != null)
                        {
                            // Either the id or the title may match. Title must not be null,
                            // because MatchesSearchTerm lowers it unconditionally.
                            if (!MatchesSearchTerm(id, term) && !MatchesSearchTerm(title, term))
                            {
                                continue;
                            }
                        }
                        XmlaHierarchy hierarchy = new XmlaHierarchy();
                        hierarchy.UniqueName = id;
                        hierarchy.Caption = title;
                        hierarchy.DimensionUniqueName = columnDimension;
                        hierarchy.Description = itemParams.ContainsKey("description") ? (string)itemParams.GetObjectValue("description") : null;
                        // Every column is reported with the same origin value and a single
                        // implicit level, since hierarchies here are flat columns.
                        hierarchy.Origin = 0;
                        hierarchy.DimensionType = GetDimensionTypeForColumn(id);
                        hierarchy.DateAggregationType = GetDateAggregationTypeForColumn(id);
                        list.Add(hierarchy);
                    }
                }
            }
            // Hierarchies are sorted case-insensitively by caption. A null caption is passed as
            // null to the comparer.
            NativeDataLayerUtility.SortList(list, (object a, object b) =>
            {
                String aCaption = ((XmlaHierarchy)a).Caption;
                String bCaption = ((XmlaHierarchy)b).Caption;
                return NativeStringUtility.Compare(aCaption == null ? null : aCaption.ToLowerInvariant(), bCaption == null ? null : bCaption.ToLowerInvariant());
            });

            return CreateHierarchyList(list);
        }

        /// <summary>
        /// Create the hierarchy list.
        /// </summary>
        /// <param name="list">The list to work with.</param>
        /// <returns>The list.</returns>
        private static List<XmlaHierarchy> CreateHierarchyList(CPList list)
        {
            List<XmlaHierarchy> result = new List<XmlaHierarchy>();
            int count = list.Count;
            for (int i = 0; i < count; i++)
            {
                result.Add((XmlaHierarchy)list[i]);
            }
            return result;
        }

        /// <summary>
        /// Whether or not the given value matches the search term.
        /// </summary>
        /// <param name="value">The given value.</param>
        /// <param name="term">The given search term.</param>
        /// <returns>True if the value contains the term, false if not.</returns>
        private static bool MatchesSearchTerm(String value, String term)
        {
            return NativeDataLayerUtility.StringIndexOf(value.ToLowerInvariant(), term) >= 0;
        }

        /// <summary>
        /// Gets the column type, but handles the case where the columns do not have the param.
        /// </summary>
        /// <param name="item">The given column item.</param>
        /// <returns>The columntype param, or null.</returns>
        private static string GetColumnType(MetadataItem item)
        {
            NativeTypedDictionary itemParams = item.DataSourceItem.Parameters;
            if (!itemParams.ContainsKey("columntype"))
            {
                return null;
            }
            return (string)itemParams.GetObjectValue("columntype");
        }

        /// <summary>
        /// Whether or not the metadata item is a dimension column.
        /// </summary>
        /// <param name="item">The given metadata item.</param>
        /// <returns>True if the metadata item is a dimension column.</returns>
        private static bool IsDimensionColumn(MetadataItem item)
        {
            return GetColumnType(item) == "DIMENSION";
        }


        /// <summary>
        /// Whether or not the metadata item is a metric column.
        /// </summary>
        /// <param name="item">The given metadata item.</param>
        /// <returns>True if the metadata item is a metric column.</returns>
        private static bool IsMetricColumn(MetadataItem item)
        {
            return GetColumnType(item) == "METRIC";
        }

        /// <summary>
        /// Retrieves the hierarchies levels using the specified GA data provider and XMLA request.
        /// </summary>
        /// <param name="context">The given data provider.</param>
        /// <param name="request">The data request object.</param>
        /// <param name="skipCache">Whether or not to skip cache.</param>
        /// <param name="handler">The listener will be called when the query is finished.</param>
        /// <param name="errorHandler">The listener will be called if there is any error.</param>
        /// <returns>The task handle object.</returns>
        public TaskHandle GetHierarchyLevels(IDataLayerContext context, XmlaEditorHierarchyLevelsRequest request, bool skipCache, DataLayerXmlaLevelListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            errorHandler(new ReportPlusError("Not implemented"));

            return new TaskHandle();
        }

        /// <summary>
        /// Retrieves the measure groups using the specified GA data provider and XMLA request.
        /// </summary>
        /// <param name="context">The given data provider.</param>
        /// <param name="request">The data request object.</param>
        /// <param name="skipCache">Whether or not to skip cache.</param>
        /// <param name="handler">The listener will be called when the query is finished.</param>
        /// <param name="errorHandler">The listener will be called if there is any error.</param>
        /// <returns>The task handle object.</returns>
        public TaskHandle GetMeasureGroups(IDataLayerContext context, XmlaEditorMeasureGroupsRequest request, bool skipCache, DataLayerXmlaMeasureGroupListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            errorHandler(new ReportPlusError("Not implemented"));

            return new TaskHandle();
        }

        /// <summary>
        /// Retrieves the measures using the specified GA data provider and data request.
        /// </summary>
        /// <param name="context">The given data provider.</param>
        /// <param name="request">The data request object.</param>
        /// <param name="skipCache">Whether or not to skip cache.</param>
        /// <param name="handler">The listener will be called when the query is finished.</param>
        /// <param name="errorHandler">The listener will be called if there is any error.</param>
        /// <returns>The task handle object.</returns>
        public TaskHandle GetMeasures(IDataLayerContext context, XmlaEditorMeasuresRequest request, bool skipCache, DataLayerXmlaMeasureListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            return GetGaColumns(context, request.Context, skipCache, request.DataSource, request.DataSourceItem, (List<MetadataItem> items) =>
            {
                handler(GetMeasuresFromColumns(items, request.MeasureGroupName));
            }, errorHandler);
        }

        /// <summary>
        /// Retrieves the measures from the given measure group.
        /// </summary>
        /// <param name="items">The given column items.</param>
        /// <param name="measureGroupName">The given measure group name.</param>
        /// <returns>The measures.</returns>
        private static List<XmlaMeasure> GetMeasuresFromColumns(List<MetadataItem> items, string measureGroupName)
        {
            List<XmlaMeasure> list = new List<XmlaMeasure>();
            foreach (MetadataItem item in items)
            {
                if (IsMetricColumn(item))
                {
                    NativeTypedDictionary itemParams = item.DataSourceItem.Parameters;
                    String groupName = itemParams.ContainsKey("group") ? (string)itemParams.GetObjectValue("group") : null;
                    if (groupName != null)
                    {
                        // A null group name returns the metrics of all groups. Metrics without a
                        // "group" parameter are never returned.
                        if (measureGroupName != null && groupName != measureGroupName)
                        {
                            continue;
                        }
                        XmlaMeasure m = new XmlaMeasure();
                        m.UniqueName = item.DataSourceItem.Id;
                        m.Caption = item.DataSourceItem.Title;
                        m.MeasureGroupName = groupName;
                        m.Description = itemParams.ContainsKey("description") ? (string)itemParams.GetObjectValue("description") : null;
                        list.Add(m);
                    }
                }
            }
            return list;
        }

        /// <summary>
        /// Retrieves the sets using the specified GA data provider and XMLA request.
        /// </summary>
        /// <param name="context">The given data provider.</param>
        /// <param name="request">The data request object.</param>
        /// <param name="skipCache">Whether or not to skip cache.</param>
        /// <param name="handler">The listener will be called when the query is finished.</param>
        /// <param name="errorHandler">The listener will be called if there is any error.</param>
        /// <returns>The task handle object.</returns>
        public TaskHandle GetSets(IDataLayerContext context, XmlaEditorSetsRequest request, bool skipCache, DataLayerXmlaSetListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            handler(new List<XmlaSet>());

            return new TaskHandle();
        }

        /// <summary>
        /// Retrieves the dimension element path using the specified GA data provider and XMLA request.
        /// </summary>
        /// <param name="context">The given data provider.</param>
        /// <param name="request">The data request object.</param>
        /// <param name="skipCache">Whether or not to skip cache.</param>
        /// <param name="handler">The listener will be called when the query is finished.</param>
        /// <param name="errorHandler">The listener will be called if there is any error.</param>
        /// <returns>The task handle object.</returns>
        public TaskHandle GetDimensionElementPath(IDataLayerContext context, XmlaEditorElementPathRequest request, bool skipCache, DataLayerXmlaDimensionElementListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            TaskHandle task = new TaskHandle();

            List<XmlaDimensionElement> result = new List<XmlaDimensionElement>();
            XmlaDimensionElement element = request.DimensionElement;
            if (element is XmlaHierarchyLevel)
            {
                string hierarchyUniqueName = ((XmlaHierarchyLevel)element).HierarchyUniqueName;
            }
            // The path is the parent dimension, when found, followed by the element itself. A
            // missing dimension still yields a one-item path.
            task.AddInternalTask(GetDimensions(context, request, skipCache, (List<XmlaDimension> dimensions) =>
            {
                XmlaDimension d = XmlaUtils.GetDimension(dimensions, element.DimensionUniqueName);
                if (d != null)
                {
                    result.Add(d);
                }
                result.Add(element);
                handler(result);
            }, errorHandler));

            return task;
        }

        /// <summary>
        /// Loads the metadata.
        /// </summary>
        /// <param name="context">The given data layer context.</param>
        /// <param name="request">The data request object.</param>
        /// <param name="handler">The listener will be called when the query is done.</param>
        /// <param name="errorHandler">The listener will be called if there is any error.</param>
        /// <returns>The task handle object.</returns>
        public TaskHandle LoadMetadata(IDataLayerContext context, XmlaLoadMetadataRequest request, DataLayerObjectSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            errorHandler(new ReportPlusError("Not implemented"));

            return new TaskHandle();
        }

        /// <summary>
        /// Retrieves the search result using the specified GA data provider and XMLA request.
        /// </summary>
        /// <param name="context">The given data provider.</param>
        /// <param name="request">The data request object.</param>
        /// <param name="skipCache">Whether or not to skip cache.</param>
        /// <param name="handler">The listener will be called when the query is finished.</param>
        /// <param name="errorHandler">The listener will be called if there is any error.</param>
        /// <returns>The task handle object.</returns>
        public TaskHandle SearchDimensionElements(IDataLayerContext context, XmlaEditorSearchRequest request, bool skipCache, DataLayerObjectSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            CPDictionary result = new CPDictionary();

            // NOTE: There is just 1 big list (no hierarchies), so setting empty objects.
            string token = "";
            return GetAllHierarchies(context, request, null, request.SearchTerm, skipCache, (List<XmlaHierarchy> hierarchies) =>
            {
                int hierarchyCount = hierarchies.Count;
                for (int i = 0; i < hierarchyCount; i++)
                {
                    XmlaHierarchy hierarchy = hierarchies[i];
                    // Several hierarchies share a dimension key, so repeated writes just overwrite
                    // the same entry.
                    result[hierarchy.DimensionUniqueName] = token;
                    result[hierarchy.UniqueName] = token;
                }
                handler(result);
            }, errorHandler);
        }
        #region XML/A to GA Translation

        /// <summary>
        /// Translates the given tabular data spec request to a tabular data spec request for GA.
        /// </summary>
        /// <param name="request">The given data request.</param>
        /// <param name="dataLayerContext">The given data layer context.</param>
        /// <param name="handler">The listener will be called when the query is done.</param>
        /// <param name="errorHandler">The listener will be called if there is any error.</param>
        /// <returns>The task handle object.</returns>
        public static TaskHandle GetTabularDataSpecForGaRequest(WidgetDataRequest request, IDataLayerContext dataLayerContext, DataLayerObjectSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            XmlaDataSpec xmlaSpec = (XmlaDataSpec)request.Widget.DataSpec;

            // The data source item is cloned, so that the dimension, metric, segment and date
            // parameters written below do not change the widget's own item.
            BaseDataSourceItem dsi = (BaseDataSourceItem)xmlaSpec.DataSourceItem.Clone();
            TabularDataSpec spec = new TabularDataSpec();
            spec.DataSourceItem = dsi;
            spec.Bindings = xmlaSpec.Bindings;

            // Only rows and columns become service dimensions. Filter-only elements are added as
            // fields but are not requested as dimensions.
            dsi.Parameters.SetObjectValue("dimensions", GetGaDimensionList(xmlaSpec));
            dsi.Parameters.SetObjectValue("metrics", GetGaMetricList(xmlaSpec));

            XmlaDimensionElement quickFilterElement = null;
            if(request is QuickFilterDataRequest)
            {
                quickFilterElement = ((QuickFilterDataRequest)request).XmlaQuickFilter;
                if(quickFilterElement != null && IsSegmentDimensionElement(quickFilterElement))
                {
                    // A quick filter on the segment pseudo-dimension produces no tabular spec, so
                    // callers receive null instead of a task handle. The handler is never called
                    // on this path.
                    return null;
                }
            }

            // The order is Filters, DataFilters, Rows, Columns, then the quick-filter element. It
            // decides which segment selection is used and which occurrence defines each field.
            List<XmlaDimensionElement> allFields = new List<XmlaDimensionElement>();
            XmlaUtils.AddAllFields(allFields, xmlaSpec.Filters);
            XmlaUtils.AddAllFields(allFields, xmlaSpec.DataFilters);
            XmlaUtils.AddAllFields(allFields, xmlaSpec.Rows);
            XmlaUtils.AddAllFields(allFields, xmlaSpec.Columns);
            if (quickFilterElement != null)
            {
                allFields.Add(quickFilterElement);
            }

            // Only the first selected value of the first segment element with a selected-values
            // filter is used, because the request carries a single segment id.
            String selectedSegment = GetSelectedSegment(allFields);
            if (selectedSegment != null)
            {
                dsi.Parameters.SetObjectValue("segment", selectedSegment);
            }

            SummarizationSpec summSpec = new SummarizationSpec();
            // One flag hides both the grand-total row and the grand-total column.
            summSpec.HideGrandTotalCol = summSpec.HideGrandTotalRow = !xmlaSpec.ShowGrandTotals;
            // NOTE The field names returned by the GA result are already aggregated, so we need it to use the original names.
            summSpec.KeepOriginalNameForAggregatedFields = true;
            spec.SummarizationSpec = summSpec;

            foreach (XmlaDimensionElement de in allFields)
            {
                // NOTE Segment is not a field in GA.
                if (IsSegmentDimensionElement(de))
                {
                    continue;
                }

                // The same element can show up in several axes, for example as both a filter and a
                // row. Only the first occurrence creates the field, so its filter and sorting are
                // the ones that apply.
                if (DashboardModelUtils.GetField(spec.Fields, de.UniqueName) == null)
                {
                    spec.Fields.Add(CreateField(de));
                }
            }

            foreach (XmlaDimensionElement de in xmlaSpec.Rows)
            {
                summSpec.Rows.Add(CreateSummarizationDimensionField(spec, de));
            }
            foreach (XmlaDimensionElement de in xmlaSpec.Columns)
            {
                summSpec.Columns.Add(CreateSummarizationDimensionField(spec, de));
            }

            // Segment elements are skipped because the segment is sent as a request parameter, not
            // as a filterable field; it has no field in the spec.
            foreach (XmlaDimensionElement de in xmlaSpec.Filters)
            {
                // NOTE: There is no concept of actual segment in GA. We have an optional segment param for the data provider that can serve as a filter.
                if (IsSegmentDimensionElement(de))
                {
                    continue;
                }
                AddQuickFilter(spec, de);
            }
            if (quickFilterElement != null)
            {
                AddQuickFilter(spec, quickFilterElement);
                // The quick-filter element is added as an extra row, so the summarized result
                // lists its distinct values.
                summSpec.Rows.Add(CreateSummarizationDimensionField(spec, quickFilterElement));
            }

            // Every measure becomes a numeric field, even calculated ones. Only non-calculated
            // measures are requested from the service (see GetGaMetricList), so calculated ones
            // rely on their expression.
            foreach (XmlaMeasure measure in xmlaSpec.Measures)
            {
                Field field = new Field();
                field.FieldName = measure.UniqueName;
                field.FieldLabel = measure.DisplayCaption;
                field.FieldType = DashboardDataType.Number;
                spec.Fields.Add(field);

                SummarizationValueField vf = DashboardModelUtils.CreateSummarizationValueField(field);
                vf.Formatting = measure.Formatting;
                vf.ConditionalFormatting = measure.ConditionalFormatting;
                vf.IsHidden = measure.IsHidden;
                vf.IsCalculated = measure.IsCalculated;
                vf.Expression = measure.Expression;
                vf.Sorting = measure.Sorting;

                summSpec.Values.Add(vf);
            }

            // This must run after the dimension fields have been added, so that a bound field that
            // already exists keeps its label, sorting and filter. Fields added here carry only a
            // name and a type guessed from the name.
            EnsureBindingRequiredFields(spec);

            // Only "ga:date" is checked for the date range. A date filter on "ga:yearMonth" or the
            // hour-based columns does not set the start/end parameters.
            XmlaDateFilter xmlaDateFilter = GetDateFilter(xmlaSpec, spec, request, "ga:date");
            if (xmlaDateFilter != null)
            {
                CopyDateRange(xmlaDateFilter, dsi.Parameters, dataLayerContext, request.Context);
            }

            handler(spec);
            return new TaskHandle();
        }

        /// <summary>
        /// Whether or not the given dimension element is the Segment dimension element.
        /// </summary>
        /// <param name="de">The given dimension element.</param>
        /// <returns>True if the dimension element is the Segment dimension element.</returns>
        private static bool IsSegmentDimensionElement(XmlaDimensionElement de)
        {
            return de.UniqueName == "ga:segment";
        }

        /// <summary>
        /// Retrieves the selected segment from the dimensions that have been applied as a filter.
        /// </summary>
        /// <param name="allFields">The given dimension elements.</param>
        /// <returns>The selected segment.</returns>
        private static string GetSelectedSegment(List<XmlaDimensionElement> allFields)
        {
            foreach (XmlaDimensionElement de in allFields)
            {
                if(IsSegmentDimensionElement(de))
                {
                    Filter filter = de.XmlaFilter == null ? null : de.XmlaFilter.Filter;
                    if (filter is XmlaRegularFilter &&
                        filter.FilterType == DashboardFilterEnumType.SelectedValues &&
                        filter.SelectedValues != null &&
                        filter.SelectedValues.Count > 0)
                    {
                        return (string)filter.SelectedValues[0].Value;
                    }
                }
            }
            return null;
        }

        /// <summary>
        /// Adds a quick filter to the tabular data spec for the given dimension.
        /// </summary>
        /// <param name="tabularSpec">The given tabular data spec.</param>
        /// <param name="de">The given dimension element.</param>
        private static void AddQuickFilter(TabularDataSpec tabularSpec, XmlaDimensionElement de)
        {
            QuickFilter qffd = new QuickFilter();
            qffd.FieldName = de.UniqueName;
            // The quick filter is dynamic only when the element has an XMLA filter marked dynamic.
            qffd.IsDynamic = (de.XmlaFilter != null && de.XmlaFilter.IsDynamic);
            tabularSpec.QuickFilters.Add(qffd);
        }

        /// <summary>
        /// Creates a summmarization dimension field from its dimension element.
        /// </summary>
        /// <param name="tabularSpec">The tabular spec.</param>
        /// <param name="de">The given dimension element.</param>
        /// <returns>The summarization dimension field.</returns>
        private static SummarizationDimensionField CreateSummarizationDimensionField(TabularDataSpec tabularSpec, XmlaDimensionElement de)
        {
            // The field must already be in the spec. The callers add fields for all rows, columns
            // and the quick-filter element before calling this.
            Field field = DashboardModelUtils.GetField(tabularSpec.Fields, de.UniqueName);
            SummarizationDimensionField sdf = DashboardModelUtils.CreateSummarizationField(field);
            if (de.ExpandedItems != null && de.ExpandedItems.Count > 0)
            {
                sdf.ExpandedItems.AddRange(de.ExpandedItems);
            }
            if (de.DrillDownMembers != null && de.DrillDownMembers.Count > 0)
            {
                foreach (XmlaMember member in de.DrillDownMembers)
                {
                    sdf.DrillDownElements.Add(member.UniqueName);
                }
            }
            // Date summarization fields take their aggregation and fiscal start month from the
            // element. A field without DateTimeFieldSettings gets new settings first, so the cast
            // below cannot fail.
            if (sdf is SummarizationDateField)
            {
                ((SummarizationDateField)sdf).DateAggregationType = de.DateAggregationType;
                if (!(field.Settings is DateTimeFieldSettings))
                {
                    field.Settings = new DateTimeFieldSettings();
                }
                ((DateTimeFieldSettings)field.Settings).DateFiscalYearStartMonth = de.DateFiscalYearStartMonth;
            }
            return sdf;
        }

        /// <summary>
        /// Gets the xmla date filter from the given tabular spec and data request.
        /// </summary>
        /// <param name="xmlaSpec">The given xmla data spec.</param>
        /// <param name="spec">The given tabular data spec.</param>
        /// <param name="request">The given data request.</param>
        /// <param name="fieldName">The field name to get.</param>
        /// <returns>The xmla date filter. This may be null.</returns>
        public static XmlaDateFilter GetDateFilter(XmlaDataSpec xmlaSpec, TabularDataSpec spec, WidgetDataRequest request, String fieldName)
        {
            // When the date field is driven by a binding, the bound filter wins, and the widget's
            // own date element is never consulted. A bound filter that is not a DateTimeFilter
            // gives null rather than falling back.
            if (IsFieldBound(spec, fieldName))
            {
                Field dateField = DashboardModelUtils.GetField(spec.Fields, fieldName);
                Filter filter = BindingSupport.GetBindingFilterForField(request, dateField);
                if (filter is DateTimeFilter)
                {
                    DateTimeFilter dtf = (DateTimeFilter)filter;
                    return new XmlaDateFilter()
                    {
                        CustomDateRange = dtf.CustomDateRange,
                        FilterType = dtf.FilterType,
                        RuleType = dtf.RuleType,
                        SelectedValues = dtf.SelectedValues,
                        IncludeToday = dtf.IncludeToday
                    };
                }
                return null;
            }

            // Lookup order is Filters, DataFilters, Rows, Columns. The first element with a
            // matching name supplies the date filter.
            XmlaDimensionElement de = GetDateElement(xmlaSpec, fieldName);
            Filter f = de == null || de.XmlaFilter == null ? null : de.XmlaFilter.Filter;
            if (!(f is XmlaDateFilter))
            {
                return null;
            }
            return (XmlaDateFilter)f;
        }

        /// <summary>
        /// Whether or not the fieldName is bound to anything.
        /// </summary>
        /// <param name="spec">The tabular spec which contains the bindings.</param>
        /// <param name="fieldName">The fieldName to find.</param>
        /// <returns>True if the field is bound, false if not.</returns>
        private static bool IsFieldBound(TabularDataSpec spec, String fieldName)
        {
            List<Field> fields = spec.Fields;
            DataSpecBindings bindings = spec.Bindings;
            List<Binding> bindingCollection = bindings == null ? null : bindings.Bindings;
            // No bindings means no field can be bound, so the date filter comes from the spec
            // elements.
            if(bindingCollection == null || bindingCollection.Count == 0)
            {
                return false;
            }

            foreach(Binding binding in bindingCollection)
            {
                if (binding.Source is FieldBindingSource && ((FieldBindingSource)binding.Source).FieldName == fieldName)
                {
                    return true;
                }
            }
            return false;
        }
        
        /// <summary>
        /// Ensure the field specified by the binding is added to the tabular spec.
        /// </summary>
        /// <param name="spec">The tabular spec to add the field to.</param>
        private static void EnsureBindingRequiredFields(TabularDataSpec spec)
        {
            List<Field> fields = spec.Fields;
            DataSpecBindings specBindings = spec.Bindings;
            List<Binding> bindings = specBindings == null ? null : specBindings.Bindings;
            if (bindings == null || bindings.Count == 0)
            {
                return;
            }

            foreach (Binding binding in bindings)
            {
                if (binding.Source is FieldBindingSource)
                {
                    String fieldName = ((FieldBindingSource)binding.Source).FieldName;
                    if (DashboardModelUtils.GetField(fields, fieldName) == null)
                    {
                        fields.Add(CreateFieldWithName(fieldName));
                    }
                }
            }
        }

        /// <summary>
        /// Create a field from just the fieldName.
        /// </summary>
        /// <param name="fieldName">The fieldName to use.</param>
        /// <returns>A field.</returns>
        private static Field CreateFieldWithName(String fieldName)
        {
            Field f = new Field();
            f.FieldType = GetDataTypeForColumn(fieldName);
            f.FieldName = fieldName;
            return f;
        }

        /// <summary>
        /// Create a field from the given xmla dimension element.
        /// </summary>
        /// <param name="de">The xmla dimension element.</param>
        /// <returns>A field.</returns>
        private static Field CreateField(XmlaDimensionElement de)
        {
            Field f = new Field();
            f.FieldName = de.UniqueName;
            // An empty display caption falls back to the plain caption.
            f.FieldLabel = String.IsNullOrEmpty(de.DisplayCaption) ? de.Caption : de.DisplayCaption;
            // Only Date dimensions are typed Date; DateTime columns such as the hour-based ones
            // become Date fields too, and everything else becomes String.
            f.FieldType = de.DimensionType == DashboardXmlaDimensionEnumType.Date ? DashboardDataType.Date : DashboardDataType.String;
            f.Sorting = de.Sorting;
            f.Filter = ConvertXmlaFilter(de);
            return f;
        }

        /// <summary>
        /// Convert an xmla filter to a filter.
        /// </summary>
        /// <param name="de">The dimension element.</param>
        /// <returns>A Filter.</returns>
        private static Filter ConvertXmlaFilter(XmlaDimensionElement de)
        {
            XmlaFilter xmlaFilter = de.XmlaFilter;
            Filter filter = xmlaFilter == null ? null : xmlaFilter.Filter;

            // Only regular (non-date) dimensions with an XMLA regular filter are converted. Every
            // other case, including a rule that is not a string rule, leaves the field without a
            // filter.
            if (filter is XmlaRegularFilter && de.DimensionType == DashboardXmlaDimensionEnumType.Regular)
            {
                XmlaRegularFilter rf = (XmlaRegularFilter)filter;
                StringFilter sf = new StringFilter();
                sf.FilterType = rf.FilterType;
                if (rf.FilterType == DashboardFilterEnumType.FilterByRule)
                {
                    if (!(rf.FilterRule is XmlaStringFilterRule))
                    {
                        return null;
                    }
                    XmlaStringFilterRule sfr = (XmlaStringFilterRule)rf.FilterRule;
                    sf.RuleType = sfr.RuleType;
                    sf.Value = sfr.Value;
                }
                else if (rf.FilterType == DashboardFilterEnumType.SelectedValues)
                {
                    // The selected-values list is shared with the XMLA filter, not copied.
                    sf.SelectedValues = rf.SelectedValues;
                }
                return sf;
            }
            return null;
        }

        /// <summary>
        /// Retrive the filter that should be used as the QuickFilter for the given element.
        /// </summary>
        /// <param name="context">The given data layer context.</param>
        /// <param name="dataSpec">The tabular data spec.</param>
        /// <param name="element">A dimension element.</param>
        /// <returns>The first filter with the right uniqueName, or null.</returns>
        public static QuickFilter GetQuickFilter(IDataLayerContext context, TabularDataSpec dataSpec, XmlaDimensionElement element)
        {
            foreach (QuickFilter f in dataSpec.QuickFilters)
            {
                // Matches by exact unique name; the first quick filter wins if several share a
                // name.
                if (f.FieldName == element.UniqueName)
                {
                    return f;
                }
            }
            return null;
        }

        /// <summary>
        /// Retrieves the dimension element for the given name.
        /// </summary>
        /// <param name="spec">The given xmla data spec.</param>
        /// <param name="uniqueName">The given dimension element name.</param>
        /// <returns>The found dimension element or null.</returns>
        private static XmlaDimensionElement GetDateElement(XmlaDataSpec spec, String uniqueName)
        {
            XmlaDimensionElement de = XmlaUtils.GetElement(spec.Filters, uniqueName);
            if (de != null)
            {
                return de;
            }

            de = XmlaUtils.GetElement(spec.DataFilters, uniqueName);
            if (de != null)
            {
                return de;
            }

            de = XmlaUtils.GetElement(spec.Rows, uniqueName);
            if (de != null)
            {
                return de;
            }

            de = XmlaUtils.GetElement(spec.Columns, uniqueName);
            if (de != null)
            {
                return de;
            }

            return null;
        }

        /// <summary>
        /// Copy the date range from the given filter to the parameters.
        /// </summary>
        /// <param name="filter">The given filter to use as a source.</param>
        /// <param name="parameters">The parameters to use as a destination.</param>
        /// <param name="dataLayerContext">The given data layer context.</param>
        /// <param name="requestContext">The given request context.</param>
        public static void CopyDateRange(Filter filter, NativeTypedDictionary parameters, IDataLayerContext dataLayerContext, IDataLayerRequestContext requestContext)
        {
            // Only rule-based date filters turn into a start/end pair. Selected-values filters and
            // non-XMLA filters leave the parameters untouched.
            if (!(filter is XmlaDateFilter))
            {
                return;
            }

            XmlaDateFilter dfd = (XmlaDateFilter)filter;
            if (dfd.FilterType != DashboardFilterEnumType.FilterByRule)
            {
                return;
            }

            DateTime? from = null, to = null;

            if (dfd.RuleType == DashboardDateRuleType.CustomRange)
            {
                DateRange customDateRange = dfd.CustomDateRange;
                if (customDateRange != null && !NativeNullableUtility.IsNullDateTime(customDateRange.From) && !NativeNullableUtility.IsNullDateTime(customDateRange.To))
                {
                    from = NativeDateFilterUtility.AdjustCustomRangeFrom(customDateRange.From);
                    to = NativeDateFilterUtility.AdjustCustomRangeTo(customDateRange.To);
                }
            }
            else if (dfd.RuleType != DashboardDateRuleType.AllTime && dfd.RuleType != DashboardDateRuleType.None)
            {
                // Relative rules, such as a preset period, resolve against the current date from
                // the contexts. The 0 passed here is an offset that is not used further. AllTime
                // and None leave both ends null, and so no date parameters are written.
                DateRange dr = FilterUtility.GetDateRange(dfd.RuleType, 0, dfd.IncludeToday, dataLayerContext, requestContext);
                from = dr.From;
                to = dr.To;
            }
            // Both ends must be present, or neither parameter is set. A custom range with only one
            // end therefore adds no date limit at all.
            if (!NativeNullableUtility.IsNullDateTime(from) && !NativeNullableUtility.IsNullDateTime(to))
            {
                parameters.SetObjectValue(START_DATE, from);
                // The end date is moved back one day before being stored, so the stored end is the
                // last day included rather than the first day after the range. Dropping the -1
                // would widen every query by one day.
                parameters.SetObjectValue(END_DATE, NativeDateUtility.AddToDate(NativeNullableUtility.UnwrapDateTime(to), 0, 0, -1, 0, 0));
            }
        }

        /// <summary>
        /// Get the XMLA dimension list in GA-terms.
        /// </summary>
        /// <param name="spec">The xmla data spec to use.</param>
        /// <returns>The list of dimensions.</returns>
        private static List<String> GetGaDimensionList(XmlaDataSpec spec)
        {
            // We check the report rows and columns for dimensions to use
            List<XmlaDimensionElement> allFields = new List<XmlaDimensionElement>();
            XmlaUtils.AddAllFields(allFields, spec.Rows);
            XmlaUtils.AddAllFields(allFields, spec.Columns);

            List<String> list = new List<String>();
            HashSet<object> names = new HashSet<object>();
            // Duplicates are dropped, keeping first-seen order with rows before columns. A name
            // that is on both axes is requested once.
            foreach (XmlaDimensionElement de in allFields)
            {
                // NOTE These are column names. The use is the same as the uniqueName of the XmlaDimensionElement.
                String gaFieldName = de.UniqueName; // In case of date columns, this will be the field name and not the column name.
                if (!names.Contains(gaFieldName))
                {
                    names.Add(gaFieldName);
                    list.Add(gaFieldName);
                }
            }
            return list;
        }

        /// <summary>
        /// Get the XMLA metric list in GA-terms.
        /// </summary>
        /// <param name="spec">The xmla data spec to use.</param>
        /// <returns>The list of metrics.</returns>
        private static List<String> GetGaMetricList(XmlaDataSpec spec)
        {
            // We check the report measures for metrics to use
            List<String> list = new List<String>();
            foreach (XmlaMeasure measure in spec.Measures)
            {
                // Calculated measures have no service metric; their values come from the
                // expression set on the summarization value field.
                if (!measure.IsCalculated)
                {
                    list.Add(measure.UniqueName);
                }
            }
            return list;
        }
        #endregion
    }
}
