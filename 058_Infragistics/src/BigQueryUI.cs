/*
 * Supplies the BigQuery provider's screens for one context id: BigQueryUI hands out a data source
 * picker and a SQL metadata browser, both built with the context id it was created with. The
 * picker is a hierarchy of controllers of one type. At the top level, with no parent item, it
 * lists projects; choosing a project creates another picker of the same type, handed the chosen
 * item, which lists that project's datasets. The base selector drives the flow, and this subclass
 * supplies only localized text, icons, property copying and the next level.
 */
using System;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public class BigQueryUI : IProviderUI
    {    

        private string _contextId;
        public BigQueryUI(string contextId)
        {
            _contextId = contextId;
        }

        public string ContextId { get { return _contextId; } }

        /// <summary>
        /// Always starts at the top level through the four-argument constructor, so no account is
        /// marked selected and no item is passed.
        /// </summary>
        public ViewControllerBase DataSourceViewController(BaseDataSource datasource, bool isEditing, ObjectBlock onCompleted)
        {
            return new RPBigQueryDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
        }


        public RPViewControllerBase MetadataBrowserView(IDataClientFactory dataClientFactory, BaseDataSource datasource, MetadataItem metadataItem,
                                                                bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock closeAndRefreshBlock,
                                                                ExecutionBlock changeDatasourceClicked, ObjectBlock metadataBrowserBlock)
        {

            // The browser receives the factory, context id, data source, item, editing flag and
            // the selection and change-data-source callbacks.
            return new RPSqlMetadataBrowserViewController(dataClientFactory, ContextId, datasource, metadataItem, isEditing, dataSourceItemSelected, changeDatasourceClicked);
        }

    }

    public class RPBigQueryDataSourceViewController : RPDataSourceHierPropSelectorViewController
    {
        /// <summary>
        /// The fifth base argument is fixed at false; accountSelected and item are forwarded as
        /// given by the caller or by CreateNextViewController.
        /// </summary>
        public RPBigQueryDataSourceViewController(string contextId, BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted, bool accountSelected, MetadataItem item) : base(contextId, dataSource, isEditing, onCompleted, false, accountSelected, item) { }
        /// <summary>
        /// Top-level entry point: chains to the full constructor with accountSelected false and a
        /// null item.
        /// </summary>
        public RPBigQueryDataSourceViewController(string contextId, BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted) : this(contextId, dataSource, isEditing, onCompleted, false, null) { }

        protected override string LocalizedHeaderText { get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.BigQueryAddDataset); } }

        protected override string LocalizedSubtitleText
        {
            get
            {
                // With a parent, the dataset prompt has "%@" replaced by the parent's display
                // name; for example, a parent shown as "sales" yields the prompt naming "sales".
                // Without a parent, the project prompt is used.
                if (ParentItem != null)
                {
                    return NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.BigQuerySelectDataset), "%@", ParentItem.DisplayName);
                }
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.BigQuerySelectProject);
            }
        }

        protected override void CopyProperties(MetadataItem fromMetadataItem, BaseDataSource toDS)
        {
            // Copying of the chosen item's properties into the data source is left entirely to
            // BigQueryProviderModel.
            BigQueryProviderModel.CopyProperties(fromMetadataItem, toDS);
        }

        protected override string LocalizedNoElementsAlertTitle { get { return NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NoXFound), "%@", NativeEMLocalizeUtil.Localize(EMLocalizationKeys.BigQueryProjects)); } }

        /// <summary>
        /// The message names the account through RPDatasourceHelper's account id for the current
        /// DataSource, substituted for "%@".
        /// </summary>
        protected override string LocalizedNoElementsAlertMessage { get { return NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NoBigQueryProjects), "%@", RPDatasourceHelper.GetAccountIdForDataSource(DataSource)); } }
        protected override PathIcon CellIcon
        {
            get
            {
                // Follows the same parent test as the subtitle, so dataset rows get the dataset
                // icon and project rows get the project icon.
                return (ParentItem != null) ? EMIcons.Icons().GetBigQueryDatasetIcon() : EMIcons.Icons().GetBigQueryProjectIcon();
            }
        }

        /// <summary>
        /// Each level builds the next as the same type with the same context id, passing v on as
        /// accountSelected and the clicked cell's item as the new item.
        /// </summary>
        protected override ViewController CreateNextViewController(BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted, bool v, MetadataItem cellData)
        {
            return new RPBigQueryDataSourceViewController(ContextId, dataSource, isEditing, onCompleted, v, cellData);
        }

        protected override string AccountErrorHeader { get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.BigQueryAccountErrorHeader); } }

        protected override string AccountErrorMessage { get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.BigQueryAccountErrorMessage); } }

        protected override string DataErrorHeader { get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.BigQueryDataErrorHeader); } }

        protected override string DataErrorMessage { get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.BigQueryDataErrorMessage); } }
    }
}
