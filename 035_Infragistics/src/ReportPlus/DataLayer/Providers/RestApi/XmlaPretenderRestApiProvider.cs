/*
 * Presents a REST API provider as an XMLA cube-like data service. InitFields runs once in the
 * constructor. It groups the dimension fields of the configuration by Category and builds the
 * sorted list of dimension names, which later calls read. Non-date dimension fields surface as
 * hierarchies, date-typed dimension fields as levels under the hierarchy named by dateFieldName,
 * and measure fields as measures. Some lookups run through the context's TaskExecutor and return a
 * new TaskHandle, while others call their handler synchronously. SearchDimensionElements chains a
 * hierarchy search and a level search into one set of matching names.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi
{
    public class XmlaPretenderRestApiProvider : RestApiConfigurableProvider, IXmlaDataServicePretender
    {
        /// <summary>
        /// Category given to fields that have none. When it is null, such fields stay out of the
        /// dimension map.
        /// </summary>
        private readonly string singleRootName;
        /// <summary>
        /// Provider name of the field treated as the date hierarchy. When it is null, date-typed
        /// dimensions are exposed as plain hierarchies and no levels are returned.
        /// </summary>
        protected readonly string dateFieldName;
        /// <summary>
        /// Sorted category names that own at least one dimension field. GetDimensions reads this
        /// list.
        /// </summary>
        private CPList allDimensionRootsNames;

        protected XmlaPretenderRestApiProvider(RestApiConfiguration configuration, string singleRootName, string dateFieldName) : base(configuration)
        {
            this.singleRootName = singleRootName;
            this.dateFieldName = dateFieldName;

            InitFields();
        }

        /// <summary>
        /// Maps each category to a CPList of its dimension fields, kept in configuration order.
        /// </summary>
        protected CPDictionary DimensionFieldsByCategory { get; private set; }
        /// <summary>
        /// Mutates the shared configuration fields by assigning them a category. Example with
        /// singleRootName "Main": A (no category, dimension), B ("Sales", dimension) and C
        /// ("Sales", measure) give {Main:[A], Sales:[B]}, and C is left out because it is not a
        /// dimension. The roots become "Main" and "Sales" after sorting.
        /// </summary>
        private void InitFields()
        {
            CPDictionary dimensionFieldsByCategory = new CPDictionary();

            for (int i = 0; i < Configuration.ProviderFields.Count; i++)
            {
                RestApiProviderField field = (RestApiProviderField)Configuration.ProviderFields[i];

                if (field.Category == null)
                {
                    if (singleRootName == null)
                    {
                        // An uncategorized field skipped here is missing only from lookups by
                        // dimension. Lookups with no dimension iterate all ProviderFields and
                        // still see it.
                        continue;
                    }
                    field.Category = singleRootName;
                }

                string category = field.Category;
                if (field.IsDimension)
                {
                    CPList listOfDims;
                    if (dimensionFieldsByCategory.ContainsKey(category))
                    {
                        listOfDims = (CPList)dimensionFieldsByCategory[category];
                    }
                    else
                    {
                        listOfDims = new CPList();
                        dimensionFieldsByCategory[category] = listOfDims;
                    }
                    listOfDims.Add(field);
                }
            }
            DimensionFieldsByCategory = dimensionFieldsByCategory;
            allDimensionRootsNames = NativeDictionaryUtility.GetKeys(dimensionFieldsByCategory);
            // Alphabetical order makes GetDimensions list the roots by name rather than in
            // dictionary key order.
            allDimensionRootsNames = NativeSortUtility.SortListAlpha(new CPPropertySortConverter(null), allDimensionRootsNames, true);
        }

        public override IMetadataProvider GetMetadataProvider()
        {
            return null;
        }

        public TaskHandle GetCubeInfo(IDataLayerContext dataLayerContext, BaseXmlaEditorRequest request, Action<XmlaCubeInfo> handler, DataLayerErrorBlock errorHandler)
        {
            // The handler runs synchronously with the placeholder cube info before the handle is
            // returned.
            handler(XmlaCubeInfo.DummyCubeInfo);
            return new TaskHandle();
        }

        public TaskHandle GetDimensions(IDataLayerContext context, BaseXmlaEditorRequest request, bool skipCache, DataLayerXmlaDimensionListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            context.TaskExecutor.ExecuteAsync(new DataLayerAsyncBlock(() =>
            {
                // Each category becomes a non-queryable dimension whose caption and unique name
                // are both the category name.
                List<XmlaDimension> dimensionsBasedOnInitialFieldLabels = new List<XmlaDimension>();
                for (int i = 0; i < allDimensionRootsNames.Count; i++)
                {
                    string dimensionName = (string)allDimensionRootsNames[i];
                    XmlaDimension dimension = new XmlaDimension()
                    {
                        Caption = dimensionName,
                        UniqueName = dimensionName,
                        DimensionType = DashboardXmlaDimensionEnumType.DIMENSION,
                        NotQueryable = true
                    };

                    dimensionsBasedOnInitialFieldLabels.Add(dimension);
                }
                
                handler(dimensionsBasedOnInitialFieldLabels);
            }), errorHandler);
            return new TaskHandle();
        }

        public TaskHandle GetHierarchies(IDataLayerContext context, XmlaEditorHierarchiesRequest request, bool skipCache, DataLayerXmlaHierarchyListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            // A null search term lets every field of the requested dimension qualify.
            return GetHierarchiesInternal(context, request.DimensionUniqueName, null, handler, errorHandler);
        }

        private TaskHandle GetHierarchiesInternal(IDataLayerContext context, string dimensionUniqueName, string searchTerm, DataLayerXmlaHierarchyListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            context.TaskExecutor.ExecuteAsync(new DataLayerAsyncBlock(() =>
            {
                handler(GetFieldsAsXmlaHierarchies(searchTerm, dimensionUniqueName));
            }), errorHandler);
            return new TaskHandle();
        }

        public TaskHandle GetHierarchyLevels(IDataLayerContext context, XmlaEditorHierarchyLevelsRequest request, bool skipCache, DataLayerXmlaLevelListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            return GetHierarchyLevelsInternal(context, request.HierarchyUniqueName, null, handler, errorHandler);
        }

        private TaskHandle GetHierarchyLevelsInternal(IDataLayerContext context,
            string hierarchyUniqueName, string searchTerm,
            DataLayerXmlaLevelListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            context.TaskExecutor.ExecuteAsync(new DataLayerAsyncBlock(() =>
            {
                ProcessGetHierarchyLevelsResult(searchTerm, hierarchyUniqueName, handler);
            }), errorHandler);
            return new TaskHandle();
        }

        /// <summary>
        /// Scans every configured field and keeps the date-typed dimension fields whose label
        /// contains the search term, compared case-insensitively. When hierarchyUniqueName is
        /// given, the provider name must also start with it plus a dot. Example: "OrderDate"
        /// matches "OrderDate.Year" but not "OrderDate" or "OrderDateX".
        /// </summary>
        private void ProcessGetHierarchyLevelsResult(string searchTerm, string hierarchyUniqueName,
            DataLayerXmlaLevelListSuccessBlock handler)
        {
            List<XmlaHierarchyLevel> hierarchyLevels = new List<XmlaHierarchyLevel>();

            List<string> fieldNames = Configuration.AllFieldNames();
            // Lowercased once outside the loop. When searchTerm is null, the short-circuit below
            // keeps the null value from being used.
            string searchTermLC = searchTerm?.ToLowerInvariant();
            foreach (string providerName in fieldNames)
            {
                RestApiProviderField field = Configuration.Field(providerName);
                if (searchTerm == null || field.ProviderLabel.ToLowerInvariant().Contains(searchTermLC))
                {
                    if (field.IsDimension && DashboardModelUtils.IsDateBasedDataType(field.Type))
                    {
                        // With no hierarchy name, every matching date dimension becomes a level.
                        if (hierarchyUniqueName == null || NativeStringUtility.StartsWith(field.ProviderName, hierarchyUniqueName + "."))
                        {
                            XmlaHierarchyLevel level = new XmlaHierarchyLevel
                            {
                                Caption = field.ProviderLabel,
                                UniqueName = field.ProviderName,
                                HierarchyUniqueName = dateFieldName,
                                DimensionType = DashboardXmlaDimensionEnumType.LEVEL,
                                DateAggregationType = field.DateAggregationType,
                                DimensionUniqueName = field.Category,
                                NotFilterable = true
                            };
                            hierarchyLevels.Add(level);
                        }
                    }
                }
            }
            handler(hierarchyLevels);
        }

        public TaskHandle SearchDimensionElements(IDataLayerContext context, XmlaEditorSearchRequest request,
            bool skipCache, DataLayerObjectSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            // The handle returned here is new and is not tied to the inner asynchronous work. The
            // handler fires later from the nested callbacks.
            GetHierarchiesInternal(context, null, request.SearchTerm, (hlist) =>
            {
                ProcessSearchDimensionElementsResult(context, request.SearchTerm, handler, errorHandler, hlist);
            }, errorHandler);
            return new TaskHandle();
        }

        /// <summary>
        /// Uses the dictionary as a set of names. Values are empty strings, and a name found
        /// several times collapses to one key. Example: a hierarchy "Region" in dimension "Sales"
        /// adds the keys Region and Sales.
        /// </summary>
        private void ProcessSearchDimensionElementsResult(IDataLayerContext context, string searchTerm,
            DataLayerObjectSuccessBlock handler, DataLayerErrorBlock errorHandler, List<XmlaHierarchy> hlist)
        {
            CPDictionary result = new CPDictionary();
            foreach (XmlaHierarchy hierarchy in hlist)
            {
                result[hierarchy.UniqueName] = "";
                result[hierarchy.DimensionUniqueName] = "";
            }

            // Without a date hierarchy there are no levels to search, so the handler gets the
            // hierarchy matches right away.
            if (dateFieldName == null)
            {
                handler(result);
                return;
            }

            // A second asynchronous step. The handler is called once, after both the hierarchy
            // matches and the level matches are in the dictionary.
            GetHierarchyLevelsInternal(context, null, searchTerm, (hLevelList) =>
            {
                foreach (XmlaHierarchyLevel hLevel in hLevelList)
                {
                    result[hLevel.UniqueName] = ""; // sets the name of the Level itself
                    result[hLevel.HierarchyUniqueName] = ""; // The name of the hierarchy
                    result[hLevel.DimensionUniqueName] = ""; // The name of the dimension
                }

                handler(result);
            }, errorHandler);
        }

        public TaskHandle GetMeasures(IDataLayerContext context, XmlaEditorMeasuresRequest request, bool skipCache, DataLayerXmlaMeasureListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            // Runs synchronously. Every measure field is included whatever its category, and the
            // category becomes the measure group name.
            List<XmlaMeasure> measures = new List<XmlaMeasure>();

            List<string> fieldNames = Configuration.AllFieldNames();
            foreach (string fieldName in fieldNames)
            {
                RestApiProviderField field = Configuration.Field(fieldName);
                if (field.IsMeasure)
                {
                    XmlaMeasure measure = new XmlaMeasure
                    {
                        UniqueName = field.ProviderName,
                        Caption = field.ProviderLabel,
                        MeasureGroupName = field.Category,
                        Description = field.Description
                    };
                    measures.Add(measure);
                }
            }

            handler(measures);
            return new TaskHandle();
        }

        public TaskHandle GetSets(IDataLayerContext context, XmlaEditorSetsRequest request, bool skipCache, DataLayerXmlaSetListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            // Sets and measure groups are always reported as empty lists.
            handler(new List<XmlaSet>());
            return new TaskHandle();
        }

        /// <param name="searchTerm">if null do not search</param>
        /// <param name="dimensionUniqueName">if dimension is null return all posible hierarchies</param>
        public List<XmlaHierarchy> GetFieldsAsXmlaHierarchies(string searchTerm,
            string dimensionUniqueName)
        {
            // A null dimension takes every configured field. An unknown dimension name returns an
            // empty list. A known dimension takes only its dimension fields.
            List<XmlaHierarchy> hierarchys = new List<XmlaHierarchy>();
            
            CPList fieldsInDimension = dimensionUniqueName == null ?
              Configuration.ProviderFields : // if null use all fields
              (CPList)DimensionFieldsByCategory.Get(dimensionUniqueName); // else filter based on the dimension
            
            if (fieldsInDimension == null)
            {
                return hierarchys;
            }

            // Label matching is a case-insensitive substring test, and a null term accepts every
            // field.
            string searchTermLC = searchTerm?.ToLowerInvariant();
            for (int i = 0; i < fieldsInDimension.Count; i++)
            {
                RestApiProviderField field = (RestApiProviderField)fieldsInDimension[i];
                if (searchTerm == null || field.ProviderLabel.ToLowerInvariant().Contains(searchTermLC))
                {
                    if (field.IsDimension)
                    {
                        // Example with dateFieldName "OrderDate": Region (string dimension)
                        // becomes a DIMENSION hierarchy here. OrderDate (date dimension) skips
                        // this branch and gets the LEVEL hierarchy below. OrderDate.Year gets
                        // nothing here and appears only through the level lookup.
                        if (dateFieldName == null || !DashboardModelUtils.IsDateBasedDataType(field.Type))
                        {
                            XmlaHierarchy dimHierarchy = new XmlaHierarchy
                            {
                                Caption = field.ProviderLabel,
                                UniqueName = field.ProviderName,
                                DimensionType = DashboardModelUtils.IsDateBasedDataType(field.Type) ? DashboardXmlaDimensionEnumType.LEVEL : DashboardXmlaDimensionEnumType.DIMENSION,
                                DimensionUniqueName = field.Category,
                                Description = field.Description
                            };
                            // A LEVEL type arises here only when dateFieldName is null, because
                            // otherwise date fields never reach this branch.
                            if (dimHierarchy.DimensionType == DashboardXmlaDimensionEnumType.LEVEL)
                            {
                                dimHierarchy.DateAggregationType = field.DateAggregationType;
                            }
                            hierarchys.Add(dimHierarchy);
                            // The continue stops a field that already became a hierarchy from also
                            // matching the date-field branch.
                            continue;
                        }
                    }

                    // Matches on name alone, so the date field gets this hierarchy even if it is
                    // not marked as a dimension.
                    if (dateFieldName != null && field.ProviderName == dateFieldName)
                    {
                        // if the field is a date-field we create also a hierarchy

                        XmlaHierarchy hierarchy = new XmlaHierarchy
                        {
                            Caption = field.ProviderLabel,
                            UniqueName = field.ProviderName,
                            DimensionType = DashboardXmlaDimensionEnumType.LEVEL,
                            DateAggregationType = field.DateAggregationType,
                            DimensionUniqueName = field.Category,
                            Description = field.Description,
                            Origin = 1
                        };
                        hierarchys.Add(hierarchy);
                    }
                }
            }
            return hierarchys;
        }

        public TaskHandle GetMeasureGroups(IDataLayerContext context, XmlaEditorMeasureGroupsRequest request, bool skipCache, DataLayerXmlaMeasureGroupListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            handler(new List<XmlaMeasureGroup>());
            return new TaskHandle();
        }

        public IXmlaDimensionsAndMeasures XmlaDataServiceAdapter()
        {
            return this;
        }

        public TaskHandle ToTabularDataSpec(IDataLayerContext context, WidgetDataRequest request, bool pivotTableSourceDataRequest,
            DataLayerObjectSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            // The converter receives dateFieldName. In the callback, the data source item is
            // rebuilt from its JSON, so the flag is set on a new copy rather than on the item the
            // converter built.
            return new XmlaToTabularDataSpecConverter().GetTabularDataSpecForRequest(context, request, dateFieldName, (object tdsO) =>
            {
                TabularDataSpec tds = (TabularDataSpec)tdsO;
                tds.DataSourceItem = new DataSourceItem(tds.DataSourceItem.ToJson());
                tds.DataSourceItem.Parameters.SetBoolValue(Engine.Util.EngineConstants.PIVOT_TABLE_SOURCE_DATA_REQUEST, pivotTableSourceDataRequest);
                handler(tds);
            }, errorHandler);
        }

        public FieldAggregationInfo GetFieldAggregationInfo(BaseDataSourceItem dsi, string valueFieldName)
        {
            // The data source item is ignored, and only the value field name is passed on.
            return GetFieldAggregationInfo(valueFieldName);
        }

        public List<Field> RequiresId(ProviderDataRequest request)
        {
            return null;
        }

        /// <summary>
        /// Adds a default PAST date-rule filter on the date field. When dateFieldName names no
        /// existing field, no filter is added.
        /// </summary>
        public TaskHandle InitializeDataSpec(IDataLayerContext context, RequestContext requestContext, XmlaDataSpec xmlaSpec,
            DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            RestApiProviderField dateField = Configuration.Field(dateFieldName);
            if (dateField != null)
                xmlaSpec.DataFilters.Add(DashboardModelUtils.CreateXmlaDateFilter(dateField.ProviderName, dateField.ProviderLabel, DashboardDateRuleType.PAST));
            // The handler runs synchronously whether or not a filter was added.
            handler();
            return new TaskHandle();
        }
    }
}
