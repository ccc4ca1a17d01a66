/*
 * Resolves data sources, global filters and widgets inside a dashboard document, mostly by linear
 * scans of its CPList collections that compare Id strings. Data source lookup searches the
 * dashboard's own list first, then falls back to four predefined sources. The provider helpers and
 * widget predicates all build on that lookup. The global filter helpers keep the filter list
 * ordered: non-cross date filters go at the top, other non-cross filters go before the cross
 * filters, and cross filters go at the end. Removing a filter also prunes widget bindings that
 * point at it. The file also holds factories that copy dashboard data into server contexts, a
 * title editor that can also edit the description, and a helper that maps a widget count to a
 * divisor.
 */
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics
{
    /// <summary>
    /// Utils class containing methods that involve <see cref="IDashboardDocument"/>. 
    /// Also provides uniform (static) methods for the go-to operations on dashboard such as access to data sources,
    /// widgets, global filters.
    /// </summary>

    public class DashboardDocumentUtils
    {

        /// <summary>
        /// Return the data source of given dataSourceItem. 
        /// </summary>
        public static BaseDataSource GetDataSourceForItem(CPList dataSources, BaseDataSourceItem dsItem)
        {
            // dsItem is dereferenced without a null check, so callers must pass a non-null item.
            // The predefined-source fallback comes from GetDataSource, not from a direct list
            // search.
            return GetDataSource(dataSources, dsItem.DataSourceId);
        }

        /// <summary>
        /// Returns {@code true} if the {@code list} contains a dataSource with dsId. 
        /// </summary>
        public static bool ContainsDataSource(CPList dataSources, BaseDataSource ds)
        {

            // A null source counts as absent. Only the given list is searched, so a predefined
            // source that was never added to the list gives false here, even though GetDataSource
            // would resolve it.
            if (ds == null)
            {

                return false;

            }

            return GetDataSourceFromList(dataSources, ds.Id) != null;

        }

        /// <summary>
        /// Returns a data source defined in dashboard with given identifier. 
        /// In case there is no data source with such id in the dashboard's data sources list 
        /// and in case the identifier is any of the special predefined sources (excel, local, google sheets, csv)
        /// the created instance of the given source will be returned. Such instance is not a part of the dashboard and
        /// will not be serialized.  
        /// </summary>
        public static BaseDataSource GetDataSource(CPList dataSources, string dsId)
        {
            // A null id returns null before any search, so the list scan never compares against
            // null.
            if (dsId == null)
                return null;

            // The dashboard's own sources win over a predefined source with the same id, because
            // the list is searched first.
            BaseDataSource ds = GetDataSourceFromList(dataSources, dsId);
            if (ds != null)
                return ds;

            // The fallbacks are tried in this order: Excel, Google Sheets, CSV, local. Each
            // predefined source is fetched once to read its Id and again for the return value.
            if (dsId == DashboardModelUtils.GetExcelDataSource().Id)
                return DashboardModelUtils.GetExcelDataSource();

            if (dsId == DashboardModelUtils.GetGoogleSheetDataSource().Id)
                return DashboardModelUtils.GetGoogleSheetDataSource();

            if (dsId == DashboardModelUtils.GetCsvDataSource().Id)
                return DashboardModelUtils.GetCsvDataSource();

            if (dsId == DashboardModelUtils.GetLocalDataSource().Id)
                return DashboardModelUtils.GetLocalDataSource();

            // The id is neither in the list nor one of the predefined ids.
            return null;

        }


        /// <summary>
        /// Return the data source of given widget. 
        /// </summary>
        public static BaseDataSource GetMainDataSource(IDashboardDocument dashboard, Widget widget)
        {

            // A null widget or a widget without a DataSpec yields null instead of throwing.
            DataSpec dataSpec = widget?.DataSpec;

            if (dataSpec == null)
            {
                return null;
            }

            BaseDataSourceItem dsItem = dataSpec.DataSourceItem;

            if (dsItem != null)
            {
                // dashboard is dereferenced only here, so a null dashboard is tolerated only when
                // the widget has no data source item.
                return GetDataSourceForItem(dashboard.DataSources, dsItem);

            }

            return null;

        }


        /// <summary>
        /// Return the global filter of the dashboard with the given identifier. 
        /// </summary>
        public static GlobalFilter GetGlobalFilter(IDashboardDocument dashboard, string globalFilterId)
        {

            // The scan compares ids with string equality, which is ordinal and case-sensitive. The
            // first match wins, and a missing id returns null.
            CPList gfs = dashboard.GlobalFilters;

            int gfsCount = gfs.Count;

            for (int i = 0; i < gfsCount; i++)
            {

                GlobalFilter globalFilter = (GlobalFilter)gfs[i];

                if (globalFilter.Id == globalFilterId)
                {
                    return globalFilter;
                }
            }

            return null;
        }


        // return index in Widgets list
        public static int GetWidgetIndexById(IDashboardDocument dashboard, string widgetId)
        {
            // Returns the position of the first widget whose Id equals widgetId, or -1 when no
            // widget matches. The index is only valid until the Widgets list changes.
            CPList widgets = dashboard.Widgets;
            int widgetsCount = widgets.Count;

            for (int i = 0; i < widgetsCount; i++)
            {
                if (((Widget)widgets[i]).Id == widgetId)
                {
                    return i;
                }
            }

            return -1;
        }


        /// <summary>
        /// Collects the distinct field names a global filter needs, in first-seen order. A tabular
        /// filter contributes its selected field, plus its expansion parameter fields when it is
        /// hierarchy based. An XMLA filter contributes two fixed member columns. After that, every
        /// widget binding that targets the filter id adds its field. The widget scan runs even when
        /// no filter with that id exists.
        /// </summary>
        public static List<string> GetGlobalFilterRequiredFields(IDashboardDocument dashboard, string globalFilterId)
        {

            // Used as a set, with each key mapped to itself, for duplicate checks. The fields list
            // keeps the order in which names were first added.
            CPDictionary fieldsSet = new CPDictionary();

            List<string> fields = new List<string>();
            GlobalFilter globalFilter = GetGlobalFilter(dashboard, globalFilterId);

            if (globalFilter is TabularGlobalFilter)
            {

                TabularGlobalFilter tabularGlobalFilter = (TabularGlobalFilter)globalFilter;

                var fieldName = tabularGlobalFilter.SelectedFieldName;
                // No duplicate check is needed here, because the set is still empty at this point.
                if (fieldName != null)                {

                    fields.Add(fieldName);
                    fieldsSet[fieldName] = fieldName;

                }
                // The cast below is on the tabular variable. This works because hierarchy filters
                // are only reached inside the tabular branch.
                if(globalFilter is ParameterBasedHierarchyGlobalFilter)
                {

                    List<ParameterMapping> expansionParameters = ((ParameterBasedHierarchyGlobalFilter)tabularGlobalFilter).ExpansionParameters;
                    if(expansionParameters != null)                    {

                        int parametersCount = expansionParameters.Count;
                        for (int i = 0; i < parametersCount; i++) {

                            var parameterFieldName = expansionParameters[i].FieldName;

                            // Null names and names already collected are skipped. A parameter that
                            // reuses the selected field is therefore listed once.
                            if (parameterFieldName != null && !NativeDictionaryUtility.ContainsKey(fieldsSet, parameterFieldName))
                            {

                                fields.Add(parameterFieldName);
                                fieldsSet[parameterFieldName] = parameterFieldName;

                            }

                        }

                    }

                }
                
            }
            else if (globalFilter is XmlaGlobalFilter)
            {

                // XMLA filters always need the member caption and unique name columns. They are
                // added unchecked because the set is empty at this point.
                string fieldName = "MEMBER_CAPTION";
                fields.Add(fieldName);
                fieldsSet[fieldName] = fieldName;
                fieldName = "MEMBER_UNIQUE_NAME";
                fields.Add(fieldName);
                fieldsSet[fieldName] = fieldName;

            }
            
            // Example: the filter selects "Region", one widget binds it through "Region" and
            // another through "Country". The result is ["Region", "Country"], because the repeated
            // "Region" is skipped.
            int widgetsCount = dashboard.Widgets.Count;
            for (int i = 0; i < widgetsCount; i++)
            {

                DataSpec dataSpec = ((Widget)dashboard.Widgets[i]).DataSpec;

                if (dataSpec == null)
                {
                    continue;
                }

                DataSpecBindings specBindings = dataSpec.Bindings;
                List<Binding> bindingsList = specBindings != null ? specBindings.Bindings : null;

                if (bindingsList == null)
                {
                    continue;
                }

                int bindingsCount = bindingsList.Count;
                for (int j = 0; j < bindingsCount; j++)
                {

                    Binding binding = bindingsList[j];

                    // Only data-based filter binding targets contribute fields. Other binding
                    // targets are ignored even if they refer to the same filter.
                    if (binding.Target is DataBasedGlobalFilterBindingTarget)
                    {
                        var widgetTarget = (DataBasedGlobalFilterBindingTarget)binding.Target;
                        if (widgetTarget.GlobalFilterId == globalFilterId)
                        {
                            string fieldName = widgetTarget.GlobalFilterFieldName;
                            if (fieldName != null && !NativeDictionaryUtility.ContainsKey(fieldsSet, fieldName))
                            {
                                fields.Add(fieldName);
                                fieldsSet[fieldName] = fieldName;
                            }
                        }

                    }
                }
            }

            // Returns null rather than an empty list when nothing was collected, for example an
            // unknown id with no bindings.
            return fields.Count != 0 ? fields : null;
        }
        

        /// <summary>
        /// Return the data source items used by the global filters and widgets of the dashboard. 
        /// </summary>
        public static CPList GetAllDataSourceItems(IDashboardDocument dashboard, bool skipResources, bool removeDuplicates)
        {

            // Both lists are created per call. resCache is passed to the DashboardModelUtils
            // helpers together with removeDuplicates, alongside the result list.
            CPList res = new CPList();
            CPList resCache = new CPList();

            CPList gfs = dashboard.GlobalFilters;

            int gfsCount = gfs.Count;
            for (int i = 0; i < gfsCount; i++)
            {

                BaseDataSourceItem dsItem = null;

                GlobalFilter gFilter = (GlobalFilter)gfs[i];
                // A tabular filter reaches its item through a DataSpec that may be null. An XMLA
                // filter holds the item directly. Any other filter type contributes nothing.
                if (gFilter is TabularGlobalFilter)
                {
                    TabularGlobalFilter tFilter = (TabularGlobalFilter)gFilter;
                    dsItem = tFilter.DataSpec?.DataSourceItem;

                }
                else if (gFilter is XmlaGlobalFilter)
                {
                    dsItem = ((XmlaGlobalFilter)gFilter).DataSourceItem;

                }

                if (dsItem != null)
                {

                    DashboardModelUtils.AddUniqueDataSourceItem(res, dsItem, resCache, removeDuplicates);

                }
            }

            // Global filter items are added before widget items, so they come first in the result.
            CPList widgets = dashboard.Widgets;

            int widgetsCount = widgets.Count;
            for (int i = 0; i < widgetsCount; i++)
            {

                Widget widget = (Widget)widgets[i];
                if (widget.DataSpec != null && widget.DataSpec.DataSourceItem != null)
                {
                    // With skipResources set, widgets whose DataSpec is a ResourceDataSpec are
                    // left out. Otherwise every widget that has an item is included. Unlike
                    // filters, widgets pass their whole DataSpec to the plural helper.
                    if (!skipResources || !(widget.DataSpec is ResourceDataSpec))
                    {
                        DashboardModelUtils.AddUniqueDataSourceItems(res, widget.DataSpec, resCache, removeDuplicates);
                    }
                }

            }

            return res;
        }

        /// <summary>
        /// Converts a CPList of data sources to a list for serializations purposes.
        /// </summary>
        public static List<BaseDataSource> GetDataSourcesList(CPList list)
        {
            // Copies the element references into a typed list. The cast throws
            // InvalidCastException if an element is not a BaseDataSource.
            List<BaseDataSource> res = new List<BaseDataSource>();
            int count = list.Count;
            for (int i = 0; i < count; i++)
            {
                res.Add((BaseDataSource)list[i]);
            }

            return res;
        }

        /// <summary>
        /// Converts a CPList of global filters into a list for serialization purposes.
        /// </summary>
        public static List<GlobalFilter> GetGlobalFiltersList(CPList list)
        {
            // Copies the element references in order. The cast throws InvalidCastException for any
            // element that is not a GlobalFilter.
            List<GlobalFilter> res = new List<GlobalFilter>();
            int count = list.Count;
            for (int i = 0; i < count; i++)
            {
                res.Add((GlobalFilter)list[i]);
            }

            return res;
        }

        /// <summary>
        /// Creates a new <see cref="WidgetContext"/> object and adds dashboard objects to the given instance to be used later 
        /// for communication with server. 
        /// </summary>
        public static WidgetContext CreateWidgetContext(IDashboardDocument dashboard)
        {
            // Widget contexts always carry all of the dashboard's global filters.
            WidgetContext context = new WidgetContext();
            ApplyDashboard(context, dashboard, null);
            return context;
        }

        /// <summary>
        /// Creates a new <see cref="GlobalFilterContext"/> object and adds dashboard objects to the given instance to be used later 
        /// for communication with server. 
        /// </summary>
        public static GlobalFilterContext CreateGlobalFilterContext(IDashboardDocument dashboard)
        {
            // Passing null means the dashboard's full filter list is used.
            return CreateGlobalFilterContext(dashboard, null);
        }

        /// <summary>
        /// Creates a new <see cref="GlobalFilterContext"/> object and adds dashboard objects to the given instance to be used later 
        /// for communication with server. 
        /// </summary>
        public static GlobalFilterContext CreateGlobalFilterContext(IDashboardDocument dashboard, CPList globalFilters)
        {
            // When globalFilters is null, the dashboard's list is used both by ApplyDashboard and
            // for the GlobalFilters property, so the two always come from the same list.
            GlobalFilterContext context = new GlobalFilterContext();
            ApplyDashboard(context, dashboard, globalFilters);
            context.GlobalFilters = GetGlobalFiltersList(globalFilters == null ? dashboard.GlobalFilters : globalFilters);
            return context;
        }

        /// <summary>
        /// Fills the fields shared by every context type. The data sources are always the
        /// dashboard's full list, even when only a subset of filters is passed in.
        /// </summary>
        private static void ApplyDashboard(DashboardContext context, IDashboardDocument dashboard, CPList globalFilters)
        {
            context.ApplicationContextId = dashboard.ContextId;
            context.DataSources = GetDataSourcesList(dashboard.DataSources);
            context.ApplyGlobalFilters(globalFilters==null ? dashboard.GlobalFilters : globalFilters);
        }

        /// <summary>
        /// Creates a new <see cref="ResourceContext"/> object and adds dashboard objects to the given instance to be used later 
        /// for communication with server. 
        /// </summary>
        public static ResourceContext CreateResourceContext(IDashboardDocument dashboard)
        {
            // Resource contexts are filled from all of the dashboard's filters, like widget
            // contexts.
            ResourceContext context = new ResourceContext();
            ApplyDashboard(context, dashboard, null);
            return context;
        }

        /// <summary>
        /// Builds a new one-widget dashboard whose data source is a web service pointing at the URL
        /// found in the first row of data. It returns null when there is no table, no usable URL
        /// column, no rows, or an empty URL.
        /// </summary>
        public static IDashboardDocument GetDashboardForAssetVisualization(string contextId, IDataTableResult data, Widget widget)
        {

            if (data == null || data.Table == null)
            {
                return null;
            }

            string urlColumn;
            // For a newer asset spec, a missing UrlColumn field name returns null at once. For
            // older widgets the settings are cast, which throws if they are not
            // AssetVisualizationSettings.
            if (widget.VisualizationDataSpec is AssetVisualizationDataSpec)
            {
                var spec = ((AssetVisualizationDataSpec)widget.VisualizationDataSpec).UrlColumn;
                urlColumn = spec?.FieldName;
                if (urlColumn == null)
                {
                    return null;
                }
            }
            else
            { // backward
                urlColumn = ((AssetVisualizationSettings)widget.VisualizationSettings).UrlColumn;
            }

            // A missing name, or a name not found in the table, falls back to
            // DashboardModelUtils.GetUrlColumnIndex. For example, a column name "Link" that is
            // absent from the table gives -1, so the fallback is tried.
            int urlColumnIndex = urlColumn != null ? DashboardModelUtils.GetIndexForColumnName(data, urlColumn) : -1;
            if (urlColumnIndex == -1)
            {
                urlColumnIndex = DashboardModelUtils.GetUrlColumnIndex(data);
            }

            if (urlColumnIndex != -1 && data.Table.RowCount > 0)
            {
                // Only the formatted value of row 0 is used; all other rows are ignored.
                string url = data.Table.GetFormattedValue(0, urlColumnIndex);
                if (url != null && url != "")
                {
                    // The data source reuses the widget id as its own id, so the item's
                    // DataSourceId below resolves to it. Access is anonymous.
                    DataSource ds = new DataSource();
                    ds.Id = widget.Id;
                    ds.Provider = "WEBSERVICE";
                    ds.Properties.SetObjectValue("Url", url);
                    ds.Properties.SetBoolValue(EngineConstants.UseAnonymousAuthentication, true);
                    DataSourceItem si = new DataSourceItem();
                    si.DataSourceId = ds.Id;
                    si.Properties.SetObjectValue("Url", url);
                    // The new widget copies only the id. The spec is attached before its
                    // DataSourceItem is set, which is fine because the widget holds a reference to
                    // the spec.
                    ResourceDataSpec rds = new ResourceDataSpec();
                    Widget visualizationWidget = new Widget();
                    visualizationWidget.Id = widget.Id;
                    visualizationWidget.DataSpec = rds;
                    rds.DataSourceItem = si;
                    IDashboardDocument doc = RVUtility.Utility(contextId).CreateNewDashboard();
                    // The data source list is read, extended and then assigned back through the
                    // DataSources setter.
                    CPList ds1 = doc.DataSources;
                    ds1.Add(ds);
                    doc.DataSources = ds1;
                    doc.AddWidget(visualizationWidget);
                    return doc;
                }
            }

            return null;
        }

        /// <summary>
        /// Return the provider of given dsItem. 
        /// </summary>
        public static string GetProvider(BaseDataSourceItem dsItem, CPList dataSources)
        {

            // dsItem must be non-null. Predefined sources resolve too, so their providers are
            // returned even when they are absent from the list.
            BaseDataSource ds = GetDataSource(dataSources, dsItem.DataSourceId);

            if (ds == null)
            {
                return null;
            }

            return ds.Provider;
        }

        /// <summary>
        /// Each provider check resolves the item's source and compares its Provider with a
        /// ProviderKeys constant. An unresolved source always gives false.
        /// </summary>
        public static bool IsGoogleAds(BaseDataSourceItem dsItem, CPList dataSources)
        {

            BaseDataSource ds = GetDataSource(dataSources, dsItem.DataSourceId);

            return ds != null && ds.Provider == ProviderKeys.GoogleAdsProviderKey;
        }
        
        public static bool IsAnalysisServices(BaseDataSourceItem dsItem, CPList dataSources)
        {

            BaseDataSource ds = GetDataSource(dataSources, dsItem.DataSourceId);

            // Both on-premises and Azure Analysis Services keys count as Analysis Services.
            return ds != null && (ds.Provider == ProviderKeys.SSASProviderKey || ds.Provider == ProviderKeys.AzureAnalysisServicesKey);
        }

        public static bool IsReportingServices(BaseDataSourceItem dsItem, CPList dataSources)
        {

            BaseDataSource ds = GetDataSource(dataSources, dsItem.DataSourceId);

            return ds != null && ds.Provider == ProviderKeys.SSRSProviderKey;
        }

        public static bool IsBigQuery(BaseDataSourceItem dsItem, CPList dataSources)
        {

            BaseDataSource ds = GetDataSource(dataSources, dsItem.DataSourceId);

            return ds != null && ds.Provider == ProviderKeys.BigQueryProviderKey;
        }

        /// <summary>
        /// Return the data source provider of given widget. 
        /// </summary>
        public static string GetWidgetDataSourceProvider(IDashboardDocument dashboard, Widget widget)
        {

            // Any missing link in the chain, from dashboard to widget to spec to item, logs a
            // warning and returns null. Null-conditional access keeps the log call from throwing.
            BaseDataSourceItem dsItem = (dashboard != null && widget != null && widget.DataSpec != null) ? widget.DataSpec.DataSourceItem : null;
            if (dsItem == null)
            {
                LoggerFactory.Instance.GetLogger().Warn("Unable to get data source item for widget, dashboard: {}, widget: {}", dashboard?.Identifier, widget?.Id);
                return null;
            }

            // A null provider, usually from an unresolved data source, is logged but still
            // returned to the caller.
            string provider = GetProvider(dsItem, dashboard.DataSources);
            if (provider == null)
            {
                LoggerFactory.Instance.GetLogger().Warn("Unable to get data source for widget {}, dsId: {}", (dashboard.Identifier + "/" + widget.Id), dsItem.DataSourceId);
            }
            
            return provider;
        }

        public static bool IsGoogleAdsWidget(IDashboardDocument dashboard, Widget widget)
        {
            // These widget predicates check every link before the source-level test runs, so null
            // inputs give false instead of throwing.
            return dashboard != null && widget != null && widget.DataSpec != null && widget.DataSpec.DataSourceItem != null && IsGoogleAds(widget.DataSpec.DataSourceItem, dashboard.DataSources);
        }

        public static bool IsAnalysisServicesWidget(IDashboardDocument dashboard, Widget widget)
        {
            return dashboard != null && widget != null && widget.DataSpec != null && widget.DataSpec.DataSourceItem != null && IsAnalysisServices(widget.DataSpec.DataSourceItem, dashboard.DataSources);
        }

        public static bool IsReportingServicesWidget(IDashboardDocument dashboard, Widget widget)
        {
            return dashboard != null && widget != null && widget.DataSpec != null && widget.DataSpec.DataSourceItem != null && IsReportingServices(widget.DataSpec.DataSourceItem, dashboard.DataSources);
        }

        public static bool IsBigQueryWidget(IDashboardDocument dashboard, Widget widget)
        {
            return dashboard != null && widget != null && widget.DataSpec != null && widget.DataSpec.DataSourceItem != null && IsBigQuery(widget.DataSpec.DataSourceItem, dashboard.DataSources);
        }

        /// <summary>
        /// Removes the specified filter and (!) any bindings to it on any widgets.
        /// Returns the previous index of the removed filter or -1 if it wasn't found.
        /// </summary>
        public static int RemoveGlobalFilter(IDashboardDocument dashboard, string filterId)
        {
            // The filter is removed from the document first, so later GetGlobalFilter calls for
            // this id return null. The returned index comes from the document's own removal.
            int result = dashboard.RemoveGlobalFilter(filterId);

            // Remove any bindings to it on widgets

            CPList widgets = dashboard.Widgets;
            // The widget count is read once; this is safe because the loop does not add or remove
            // widgets.
            for (int i = 0, n = widgets.Count; i < n; i++)
            {
                var widget = (Widget)widgets[i];
                var dataSpec = widget.DataSpec;
                var bindings = dataSpec?.Bindings?.Bindings;

                if (bindings != null && bindings.Count > 0)
                {
                    int numBindings = bindings.Count;
                    var newBindings = new List<Binding>();
                    for (int j = 0; j < numBindings; j++)
                    {
                        var binding = bindings[j];
                        BindingTarget globalFilterBindingTarget = binding.Target;
                        bool isFilterBinding = false;
                        // Bindings without a global filter id are always kept.
                        if (globalFilterBindingTarget.GlobalFilterId != null)
					    {
                            isFilterBinding = (globalFilterBindingTarget.GlobalFilterId == filterId);
					    }

                        // Example: a widget binds to A (the filter being removed), B (still
                        // exists) and C (already gone), and has one binding with no filter id.
                        // Only B and the binding without an id survive, so a call also prunes
                        // stale bindings.
                        if(!isFilterBinding && globalFilterBindingTarget.GlobalFilterId != null) 
                        {
                            // drop bindings to filters that no longer exist
                            isFilterBinding = GetGlobalFilter(dashboard, globalFilterBindingTarget.GlobalFilterId) == null;
						}

                        if (!isFilterBinding)
                        {
                            newBindings.Add(binding);
                        }
                    }
                    // The bindings list is replaced only when something was dropped; otherwise the
                    // widget's list is left untouched.
                    if (newBindings.Count < numBindings)
                    {
                        dataSpec.Bindings.Bindings = newBindings;
                    }
                }
            }

            return result;
        }

        /// <summary>
        /// A null list gives null. Otherwise the first source whose Id equals dsId is returned.
        /// </summary>
        private static BaseDataSource GetDataSourceFromList(CPList dataSources, string dsId)
        {
            if (dataSources == null)
                return null;

            int count = dataSources.Count;
            for (int i = 0; i < count; i++)
            {
                BaseDataSource dataSource = (BaseDataSource)dataSources[i];
                if (dataSource.Id == dsId)
                    return dataSource;
            }

            return null;
        }

        /// <summary>
        /// Returns a new list of the non-cross filters in their original order. The input list is
        /// not modified.
        /// </summary>
        public static CPList GlobalFiltersExcludingCrossFilters(CPList globalFilters)
        {
            CPList copy = new CPList();
            for(int i = 0; i < globalFilters.Count; i++)
            {
                if(!((GlobalFilter)globalFilters[i]).IsCrossFilter)
                {
                    copy.Add(globalFilters[i]);
                }
            }
            return copy;
        }

        /// <summary>
        /// Counts the filters whose IsCrossFilter flag is set, across the dashboard's whole filter
        /// list.
        /// </summary>
        public static int CrossFiltersCount(IDashboardDocument dashboardDoc)
        {
            CPList filters = dashboardDoc.GlobalFilters;
            int retval = 0;
            for (int i = 0; i < filters.Count; i++)
            {
                if (((GlobalFilter)filters[i]).IsCrossFilter)
                {
                    retval++;
                }
            }
            return retval;
        }

        /// <summary>
        /// -1 means no preference, so the filter is placed directly before the cross filters.
        /// </summary>
        public static int AddGlobalFilter(IDashboardDocument dashboardDoc, GlobalFilter gf)
        {
            return AddGlobalFilter(dashboardDoc, gf, -1);
        }

        /// <summary>
        /// Adds a new filter to the document. Returns the final position of the filter depending on its type:
        /// DateGlobalFilters are added to the top of the list, numeric/regular ones are added to the bottom of the list but before cross filters.
        /// The 'preferredPosition' argument is currently only respected by numeric/regular filters and the preferred position must be within bounds
        /// (not negative, not greater than the list size).
        /// </summary>
        public static int AddGlobalFilter(IDashboardDocument dashboardDoc, GlobalFilter gf, int preferredPosition)
        {

            // Non-cross date filters always go to index 0, and preferredPosition is ignored.
            if (gf is DateGlobalFilter && !gf.IsCrossFilter)
            {

                int position = 0;
                dashboardDoc.InsertGlobalFilter(position, gf);  // put at the top
                return position;

            }
            // Cross filters are appended, and the returned value is the new last index.
            if (gf.IsCrossFilter)
            {

                dashboardDoc.AddGlobalFilter(gf);               // to the end
                return dashboardDoc.GlobalFilters.Count - 1;

            }
            else
            {// regular or numeric filter, insert just before cross filters

                // Example: 5 filters, 2 of them cross, gives position 3. A preferred position of 1
                // is kept, while 4 or -1 becomes 3.
                int position = GetLastNonCrossFilterPosition(dashboardDoc);
                int preferredPositionChecked = (preferredPosition < 0 || preferredPosition > position) ? position : preferredPosition;

                dashboardDoc.InsertGlobalFilter(preferredPositionChecked, gf);
                return preferredPositionChecked;

            }
        }

        private static int GetLastNonCrossFilterPosition(IDashboardDocument dashboardDoc)
        {
            // This equals the number of non-cross filters. It is the index just before the first
            // cross filter only while all cross filters sit at the end of the list.
            return dashboardDoc.GlobalFilters.Count - DashboardDocumentUtils.CrossFiltersCount(dashboardDoc);
        }
    }

    /// <summary>
    /// A title editor that either uses the base edit behavior or, when EditDescription is set,
    /// opens a popup that writes both the name and the description into Dashboard.
    /// </summary>
    public class DashboardEditableTitle : CPEditableTitle
    {

        /// <summary>
        /// Invoked with the dashboard after the popup has applied both the new title and the new
        /// description.
        /// </summary>
        private ObjectBlock _dashboardModified;

        public DashboardEditableTitle(string contextId, string placeholderText,
                          string editPopupTitleText, ObjectBlock dashboardModified, ObjectBlock titleModified,
                          PathIcon editButtonIcon, string editButtonTooltip,
                          string acceptEditText, string cancelEditText, PathIcon acceptEditIcon) :
                              base(contextId, placeholderText, editPopupTitleText, titleModified, editButtonIcon,
                                   editButtonTooltip, acceptEditText, cancelEditText, acceptEditIcon)
        {
            // titleModified is passed to the base class, while dashboardModified is kept only for
            // the description popup path.
            _dashboardModified = dashboardModified;
        }

        /// <summary>
        /// Should be set if the title edit view should also hold the field for <see cref="IDashboardDocument.DescriptionText"/>.
        /// In that case the popup view title will be changed to Edit dashboard name and description.
        /// </summary>
        public bool EditDescription { get; set; }

        /// <summary>
        /// The dashboard to be modified from the editor popup. Should be set prior to opening the editor.
        /// </summary>
        public IDashboardDocument Dashboard { get; set; }

        /// <summary>
        /// When EditDescription is true, Dashboard must already be set. Otherwise reading its Title
        /// throws before the popup opens.
        /// </summary>
        public override void EditTitle()
        {

            if (EditDescription)
            {

                // The view starts with the current title and description. Its block receives the
                // edited values when the user accepts.
                RVNameDescriptionView nameDescriptionView
                    = new RVNameDescriptionView(
                        ContextId,
                        Dashboard.Title, Dashboard.DescriptionText,
                        new DoubleStringBlock(
                            (string newTitle, string newDescription) =>
                            {
                                UpdateDashboardTitleAndDescription(newTitle, newDescription);
                            }
                ), null, "dashboardName", "dashboardDescription");

                // The popup is centered and sized by the view's own calculated width and height.
                CPPopupManager.ShowContentPopup(
                  this,
                  null, // inactiveContent
                  nameDescriptionView, // content

                  ((RVNameDescriptionView)nameDescriptionView).GetCalculatedWidth(),
                  ((RVNameDescriptionView)nameDescriptionView).GetCalculatedHeight(),
                  CPPopupPosition.CENTER, null, null);

            }
            else
            {
                base.EditTitle();
            }

        }

        /// <summary>
        /// Both values are assigned before the callback runs, so the callback sees a consistent
        /// dashboard.
        /// </summary>
        private void UpdateDashboardTitleAndDescription(string newTitle, string newDescription)
        {
            Dashboard.Title = newTitle;
            Dashboard.DescriptionText = newDescription;
            _dashboardModified(Dashboard);
        }
    }

    public class DashboardFlowLayoutUtility
    {
        public int FlowLayoutMaxWidth = 60;

        
        public DashboardFlowLayoutUtility()
        {

        }

        /// <summary>
        /// Maps a widget count to a divisor: 1 for counts up to 1 (and for negative counts), 2 for
        /// 2 to 4, 3 for 5 to 6, and 4 for 7 or more. For example, 5 widgets gives 3.
        /// </summary>
        public double DivisorCountForWidgetsCount(int widgetsCount)
        {
            double divisorCount = 1;
            if(widgetsCount > 1 && widgetsCount < 5)  { 
                divisorCount = 2;

            }

            // This check is separate from the one above, but the ranges do not overlap, so a value
            // set by the first is never overwritten.
            if (widgetsCount > 4 && widgetsCount < 7){
                divisorCount = 3;
            } else if(widgetsCount >= 7){
                divisorCount = 4;
            }

            return divisorCount;
        }
    }
}
