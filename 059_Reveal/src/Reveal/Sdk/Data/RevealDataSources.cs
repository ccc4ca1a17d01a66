/*
 * Carries the data sources and data source items offered to the user, plus an optional item
 * filter, and turns them into the form the data layer consumes. RevealDataSources holds SDK-typed
 * lists, and GetInternal copies them into object lists and wraps Filter so the data layer can call
 * it with model objects. RevealDataSourcesInternal then converts every SDK entry to its model
 * counterpart. It also collects into AuxDataSources the data sources that items point at but the
 * main list lacks, except for Excel, CSV, JSON, local file and in-memory kinds.
 */
using Reveal.Sdk.Text;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;

using Infragistics;
using Infragistics.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.ExcelDataConnector;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.XmlaConnector;
using Infragistics.ReportPlus.SharePointDataConnector;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Reveal.Sdk.Data
{
    /// <summary>
    /// Public, SDK-typed container; either list may be null, and the lists are stored as given.
    /// </summary>
    public class RevealDataSources
    {
        public List<RVDashboardDataSource> DataSources { get; private set; }
        public List<RVDataSourceItem> DataSourceItems { get; private set; }
        public bool UseDataInDashboard { get; private set; }
        /// <summary>
        /// Optional; if it is left null, GetInternal passes a null filter block on.
        /// </summary>
        public RVDataSourceItemsFilter Filter
        {
            get; set;
        }

        public RevealDataSources(List<RVDashboardDataSource> dataSources, List<RVDataSourceItem> dataSourceItems, bool useDataInDashboard)
        {
            this.DataSources = dataSources;
            this.DataSourceItems = dataSourceItems;
            this.UseDataInDashboard = useDataInDashboard;
        }

        /// <summary>
        /// Casts every element eagerly through ToList, so an element of another type throws
        /// InvalidCastException here rather than later; a null list stays null.
        /// </summary>
        [Obsolete]
        public RevealDataSources(List<object> dataSources, List<object> dataSourceItems, bool useDataInDashboard) : this(ConvertDataSources(dataSources), ConvertDataSourceItems(dataSourceItems), useDataInDashboard)
        {

        }

        internal RevealDataSourcesInternal GetInternal()
        {
            // ConvertAll makes new object lists holding the same references; null lists stay null,
            // which the internal constructor treats as empty.
            List<object> dss = this.DataSources != null ? this.DataSources.ConvertAll<object>(o => o) : null;
            List<object> dsis = this.DataSourceItems != null ? this.DataSourceItems.ConvertAll<object>(o => o) : null;
            // The block takes the model data source, resource data source and item, rebuilds an
            // SDK item from them, and returns the user filter's answer; Filter is read again each
            // time the block runs, not captured now.
            DataSourceItemsFilterBlock filter = this.Filter != null ? new DataSourceItemsFilterBlock((ds, resourceDs, dsItem) => this.Filter(DataSourceUtility.CreateSdkDataSourceItem(dsItem, ds, resourceDs))) : null;
            return new RevealDataSourcesInternal(dss, dsis, filter, this.UseDataInDashboard);
        }

        private static List<RVDashboardDataSource> ConvertDataSources(List<object> dataSources)
        {
            if (dataSources == null) return null;
            return dataSources.Select(o => (RVDashboardDataSource)o).ToList();
        }

        private static List<RVDataSourceItem> ConvertDataSourceItems(List<object> dataSourceItems)
        {
            if (dataSourceItems == null) return null;
            return dataSourceItems.Select(o => (RVDataSourceItem)o).ToList();
        }
    }

    /// <summary>
    /// Model-typed form of the same lists; all three lists are built in the constructor and are
    /// never null afterwards, while Filter may be null.
    /// </summary>
    public class RevealDataSourcesInternal
    {
        public RevealDataSourcesInternal(List<object> dsList, List<object> dsItemList, DataSourceItemsFilterBlock itemsFilter, bool dataInDashboard)
        {
            var dss = new List<object>();
            this.AuxDataSources = new List<object>();
            if (dsList != null)
            {
                for (int i = 0; i < dsList.Count; i++)
                {
                    // Model data sources pass through untouched; anything else must be an
                    // RVDashboardDataSource or the cast throws.
                    if (dsList[i] is BaseDataSource)
                    {
                        dss.Add(dsList[i]);
                        continue;
                    }
                    dss.Add(DataSourceUtility.ConvertToModelDataSource((RVDashboardDataSource)dsList[i]));
                }
            }
            // Assigned before the items are read, because ContainsDatasource searches this list.
            this.DataSources = dss;

            var dsis = new List<object>();

            if (dsItemList != null)
            {
                for (int i = 0; i < dsItemList.Count; i++)
                {
                    if (dsItemList[i] is BaseDataSourceItem)
                    {
                        dsis.Add(dsItemList[i]);
                        continue;
                    }

                    RVDataSourceItem rvItem = (RVDataSourceItem)dsItemList[i];
                    var item = DataSourceUtility.ConvertToModelDataSourceItem(rvItem);
                    dsis.Add(item);

                    string dsId = item.DataSourceId;
                    // An item whose data source id is absent from DataSources gets that data
                    // source added to AuxDataSources. Example: an item pointing at id "a" while
                    // DataSources holds only "b" adds its converted source, unless it is a
                    // well-known kind.
                    if (dsId != null && !this.ContainsDatasource(dsId))
                    {
                        if (!IsWellKnownDataSource(rvItem.DataSource))
                        {
                            this.AuxDataSources.Add(DataSourceUtility.ConvertToModelDataSource(rvItem.DataSource));
                        }
                    }
                    // Resource-based items also reference a second data source through their
                    // resource item; the same absent-id and well-known checks apply to it.
                    if (rvItem is RVResourceBasedDataSourceItem)
                    {
                        var resItem = item.ResourceItem;
                        if (resItem != null)
                        {
                            var rvResourceItem = (RVDataSourceItem)((RVResourceBasedDataSourceItem)rvItem).ResourceItem;
                            string resDsId = resItem.DataSourceId;
                            if (rvResourceItem != null && rvResourceItem.DataSource != null && resDsId != null && !this.ContainsDatasource(resDsId))
                            {
                                if (!IsWellKnownDataSource(rvResourceItem.DataSource))
                                {
                                    this.AuxDataSources.Add(DataSourceUtility.ConvertToModelDataSource(rvResourceItem.DataSource));
                                }
                            }
                        }
                    }
                }
            }
            this.DataSourceItems = dsis;
            this.UseDataInDashboard = dataInDashboard;
            this.Filter = itemsFilter;
        }

        /// <summary>
        /// Sources of these five kinds are never added to AuxDataSources.
        /// </summary>
        static bool IsWellKnownDataSource(RVDashboardDataSource ds)
        {
            return ds is Reveal.Sdk.Data.Excel.RVExcelDataSource || ds is Reveal.Sdk.Data.Csv.RVCsvDataSource
                || ds is Reveal.Sdk.Data.Json.RVJsonDataSource || ds is RVLocalFileDataSource || ds is RVInMemoryDataSource;
        }

        /// <summary>
        /// Linear search by Id over DataSources only; the cast holds because the constructor stores
        /// only model data sources there.
        /// </summary>
        bool ContainsDatasource(string id)
        {
            for (int i = 0; i < this.DataSources.Count; i++)
            {
                if (((BaseDataSource)this.DataSources[i]).Id == id) return true;
            }
            return false;
        }

        public List<object> AuxDataSources { get; private set; }

        public List<object> DataSources { get; private set; }
        public List<object> DataSourceItems { get; private set; }

        public bool UseDataInDashboard { get; private set; }

        public DataSourceItemsFilterBlock Filter
        {
            get;
            set;
        }
    }
}
