/*
 * Sorts a dashboard's data sources into usable and missing lists using a caller-supplied
 * predicate, so that widgets whose data depends on a missing source can be reported.
 * LoadValidDataSources must run first: its first call builds both lists, and later calls move
 * sources between them. RemoveValidDatasource moves one widget's source to the missing list, and
 * GetUnavailableOAuthDsForWidget reads the missing list to find the data source id a widget cannot
 * reach.
 */
using System;
using System.Collections.Generic;
using System.Linq;

using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.Native;
using Infragistics.ReportPlus.Altair;
using Infragistics.ReportPlus.DataLayer.Engine.ObjectModel;
using Infragistics.ReportPlus.DataLayer.Engine.ObjectModel.Filters;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.ReportPlus.DataLayer.Status;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.TorraRix.WPF;


namespace Infragistics {
    class DashboardViewDataSourcesSupport {

        /// <summary>
        /// Both lists stay null until the first LoadValidDataSources call, which creates them
        /// together, so a null _validDatasources marks that first call.
        /// </summary>
        private CPList _missingDatasources;
        private CPList _validDatasources;

        /// <summary>
        /// Returns false on the first call even when sources were sorted; later calls return true
        /// only if at least one source moved between the lists.
        /// </summary>
        public bool LoadValidDataSources (string contextId, IDashboardDocument dashboard, BoolForObjectBlock validDataSourceBlock) {
            if (_validDatasources == null) {
                _missingDatasources = new CPList ();
                _validDatasources = new CPList ();
                // Only sources whose provider passes the rule below enter either list; sources
                // with no registered metadata or with another provider go into neither.
                for (int i = 0; i < dashboard.DataSources.Count; i++) {
                    BaseDataSource dbSource = (BaseDataSource)dashboard.DataSources[i];
                    DatasourceUIMetadata metadata = DatasourceUIMetadataRegistry.Instance(contextId).GetMetadataForProvider(dbSource.Provider);
                    string key = metadata?.ProviderKey;
                    if (metadata != null) {
                        // A source qualifies if it is a content manager other than local file, S3
                        // or on-premises SharePoint, one of the listed cloud providers, or a
                        // provider-based data source.
                        if ((metadata.Group.Equals(DatasourceGroup.ContentManagers) && !key.Equals(ProviderKeys.LocalFileProviderKey) && !key.Equals(ProviderKeys.S3ProviderKey) && !RPDatasourceHelper.IsSharePointOnPrem(dbSource))
                            || (key.Equals(ProviderKeys.GoogleAnalyticsProviderKey) || key.Equals(ProviderKeys.BigQueryProviderKey) || key.Equals(ProviderKeys.DataDotWorldProviderKey) || key.Equals(ProviderKeys.AzureAnalysisServicesKey) || key.Equals(ProviderKeys.QuickBooksProviderKey) || key.Equals(ProviderKeys.SalesforceProviderKey) || key.Equals(ProviderKeys.HubSpotProviderKey) || key.Equals(ProviderKeys.MarketoProviderKey) || key.Equals(ProviderKeys.GoogleAdsProviderKey))
                            || metadata.IsProviderBaseDataSource) {
                            if (validDataSourceBlock(dbSource)) {
                                _validDatasources.Add(dbSource);
                            } else {
                                _missingDatasources.Add(dbSource);
                            }
                        }
                    }
                }
                return false;
            } else {
                bool changed = false;
                for (int j = 0; j < _validDatasources.Count; j++) {
                    BaseDataSource dbSource = (BaseDataSource)_validDatasources[j];
                    if (!validDataSourceBlock(dbSource)) {
                        _validDatasources.Remove(dbSource);
                        _missingDatasources.Add(dbSource);
                        changed = true;
                        // Removing an item shifts later items down by one, so the index steps back
                        // to check the item that now sits at j.
                        j--;
                    }
                }
                for (int j = 0; j < _missingDatasources.Count; j++) {
                    BaseDataSource dbSource = (BaseDataSource)_missingDatasources[j];
                    if (validDataSourceBlock(dbSource)) {
                        _validDatasources.Add(dbSource);
                        _missingDatasources.Remove(dbSource);
                        changed = true;
                        // Same step back as above; sources moved to the valid list here are not
                        // checked again by the first loop.
                        j--;
                    }
                }
                return changed;
            }
        }

        public void RemoveValidDatasource (IDashboardDocument dashboard, Widget widget) {
            if (widget.DataSpec != null) {
                // When the widget has a resource item, that item's data source id is used instead
                // of the item's own.
                string id = widget.DataSpec.DataSourceItem.DataSourceId;
                if (widget.DataSpec.DataSourceItem.ResourceItem != null) {
                    id = ((BaseDataSourceItem)widget.DataSpec.DataSourceItem.ResourceItem).DataSourceId;
                }
                for (int i = 0; i < dashboard.DataSources.Count; i++) {
                    BaseDataSource dbSource = (BaseDataSource)dashboard.DataSources[i];
                    if (dbSource.Id == id) {
                        if (_validDatasources != null && _validDatasources.Contains(dbSource)) {
                            _validDatasources.Remove(dbSource);
                            _missingDatasources.Add(dbSource);
                        }
                        // The first source with a matching id ends the search, whether or not it
                        // was in the valid list.
                        return;
                    }
                }
            }
        }

        /// <summary>
        /// Looks only at the item's resource item: returns its data source id when that id belongs
        /// to a missing source and the resource item has no public link id property, otherwise
        /// null. The lists must already be built.
        /// </summary>
        private string GetOAuthDsUnavailableForDatasourceItem(BaseDataSourceItem dbItem) {
            if (dbItem != null && dbItem.ResourceItem != null) {
                for (int i = 0; i < _missingDatasources.Count; i++) {
                    if (((BaseDataSource)_missingDatasources[i]).Id.Equals(((BaseDataSourceItem)dbItem.ResourceItem).DataSourceId) &&
                            (!((BaseDataSourceItem)dbItem.ResourceItem).Properties.ContainsKey(EngineConstants.PublicLinkId))) {
                        return ((BaseDataSourceItem)dbItem.ResourceItem).DataSourceId;
                    }
                }
            }
            return null;
        }

        /// <summary>
        /// Checks the widget's main data source item, then each additional table of a tabular spec,
        /// and returns the first unavailable id found; returns null when nothing is missing or the
        /// lists were never loaded.
        /// </summary>
        public string GetUnavailableOAuthDsForWidget(Widget widget) {
            if (_missingDatasources != null && _missingDatasources.Count > 0) {
                string ds = GetOAuthDsUnavailableForDatasourceItem(widget.DataSpec?.DataSourceItem);
                if (ds != null) {
                    return ds;
                }

                if (widget.DataSpec is Infragistics.ReportPlus.DashboardModel.TabularDataSpec) {
                    TabularDataSpec tbspec = (TabularDataSpec)widget.DataSpec;
                    for (int i = 0; i < tbspec.AdditionalTables.Count; i++) {
                        AdditionalTable table = tbspec.AdditionalTables[i];
                        ds = GetOAuthDsUnavailableForDatasourceItem(table.DataSpec.DataSourceItem);
                        if (ds != null) {
                            return ds;
                        }
                    }
                }
            }
            return null;
        }
    }
}
