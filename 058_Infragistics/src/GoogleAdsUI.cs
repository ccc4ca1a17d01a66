/*
 * Supplies the Google Ads provider's screens for one context id: GoogleAdsUI hands out an account
 * picker and a metadata browser. The picker is a single-level hierarchical selector, because
 * CreateNextViewController returns null instead of a deeper controller. Its row setup overrides
 * the base: each radio-button row shows the formatted customer id either as sub text or as the
 * title, and is indented according to the item's "level" property. Account and data errors share
 * the same localized header and message.
 */
using System;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics
{
    public class GoogleAdsUI : IProviderUI
    {

        private string _contextId;
        public GoogleAdsUI(string contextId)
        {
            _contextId = contextId;
        }

        public string ContextId { get { return _contextId; } }

        public ViewControllerBase DataSourceViewController(BaseDataSource datasource, bool isEditing, ObjectBlock onCompleted)
        {
            return new RPGoogleAdsDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
        }


        public RPViewControllerBase MetadataBrowserView(IDataClientFactory dataClientFactory, BaseDataSource datasource, MetadataItem metadataItem,
                                                                bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock closeAndRefreshBlock,
                                                                ExecutionBlock changeDatasourceClicked, ObjectBlock metadataBrowserBlock)
        {

            return new RPGoogleAdsMetadataBrowserViewController(dataClientFactory, ContextId, datasource, metadataItem, isEditing, dataSourceItemSelected, changeDatasourceClicked);
        }

    }

    public class RPGoogleAdsDataSourceViewController : RPDataSourceHierPropSelectorViewController
    {

        /// <summary>
        /// Base flags are fixed: true for the fifth argument, false for accountSelected and a null
        /// item.
        /// </summary>
        public RPGoogleAdsDataSourceViewController(string contextId, BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted) : base(contextId, dataSource, isEditing, onCompleted, true, false, null) { }

        protected override string LocalizedHeaderText { get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.GoogleAdsAddAccount); } }

        /// <summary>
        /// No subtitle text is shown for this picker.
        /// </summary>
        protected override string LocalizedSubtitleText { get { return ""; } }

        protected override void CopyProperties(MetadataItem fromMetadataItem, BaseDataSource toDS)
        {
            GoogleAdsProviderModel.CopyProperties(fromMetadataItem, toDS);
        }

        protected override string LocalizedNoElementsAlertTitle { get { return NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NoXFound), "%@", NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Accounts)); } }

        /// <summary>
        /// Substitutes the current source's "AccountId" property, cast to string, for "%@" in the
        /// no-accounts message.
        /// </summary>
        protected override string LocalizedNoElementsAlertMessage { get { return NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.GoogleAdsNoAccount), "%@", (string)DataSource.Properties.GetObjectValue("AccountId")); } }
        protected override PathIcon CellIcon
        {
            get
            {
                return EMIcons.Icons().GetGoogleAdsAccountIcon();
            }
        }

        protected override ViewController CreateNextViewController(BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted, bool v, MetadataItem cellData)
        {
            // Returns null instead of another level, so accounts are the only level this picker
            // builds.
            return null;
        }

        protected override string AccountErrorHeader { get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.GoogleAdsErrorHeader); } }

        protected override string AccountErrorMessage { get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.GoogleAdsAccountErrorMessage); } }

        /// <summary>
        /// The data error texts reuse the account error keys, so both error cases show identical
        /// text.
        /// </summary>
        protected override string DataErrorHeader { get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.GoogleAdsErrorHeader); } }

        protected override string DataErrorMessage { get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.GoogleAdsAccountErrorMessage); } }

		/// <summary>
		/// Runs the base setup first, then adjusts only radio-button cells; other cell types keep
		/// the base rendering.
		/// </summary>
		public override void CellDataSet (CPGridViewCellBase cell)
		{
			base.CellDataSet (cell);

			MetadataItem metadataItem = (MetadataItem)cell.Data;
			if (cell is RPGridViewRadioButtonCell) {
				var c = (RPGridViewRadioButtonCell)cell;
				// An item with no DataSourceItem has no customer id and falls into the else
				// branch.
				string customerId = metadataItem.DataSourceItem == null ? null : (string)metadataItem.DataSourceItem.Properties.GetObjectValue (EngineConstants.CustomerIdPropertyName);
				// Example: display name "Main", customer id present and different → the formatted
				// id goes in the sub text. If the id is missing, empty or equal to the display
				// name, the sub text is cleared and the title becomes the formatted display name
				// instead.
				if (customerId != null && customerId.Length > 0 && customerId != metadataItem.DisplayName) {
					c.SubTextLabel.SetText (GoogleAdsProviderModel.FormatCustomerId (customerId));
				} else {
					c.SubTextLabel.SetText (null);
					c.TextLabel.SetText (GoogleAdsProviderModel.FormatCustomerId (metadataItem.DisplayName));
				}
				// The "level" property defaults to 0. Any positive level turns indentation on, and
				// level 0 leaves the row flush.
				c.IndentLevel = metadataItem.Properties.GetIntValue("level", 0);
				c.Indent = c.IndentLevel > 0;
			}
		}

	}
}
