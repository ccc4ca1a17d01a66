/*
 * Supplies the Facebook provider's screens for one context id. The data source step reuses the
 * generic configurable hierarchical selector. The metadata browser is a parameters screen built on
 * the metadata item's own data source. That screen has no tabular data spec, shows a setup
 * description naming the provider and opens the Facebook help page.
 */
using System;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics
{
    public class FacebookUI : IProviderUI
    {     

        private string _contextId;
        public FacebookUI(string contextId)
        {
            _contextId = contextId;
        }

        public string ContextId { get { return _contextId; } }

        public ViewControllerBase DataSourceViewController(BaseDataSource datasource, bool isEditing, ObjectBlock onCompleted)
        {
			return new RPConfigurableDataSourceHierPropSelectorViewController(ContextId, datasource, isEditing, onCompleted);
        }


        public RPViewControllerBase MetadataBrowserView(IDataClientFactory dataClientFactory, BaseDataSource datasource, MetadataItem metadataItem,
                                                                bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock closeAndRefreshBlock,
                                                                ExecutionBlock changeDatasourceClicked, ObjectBlock metadataBrowserBlock)
        {
            // The browser takes its data source from metadataItem rather than from the datasource
            // argument, so metadataItem must not be null here.
            return new RVFacebookMetadataBrowserViewController(dataClientFactory, ContextId, metadataItem, isEditing, dataSourceItemSelected);
        }
    
    }
    class RVFacebookMetadataBrowserViewController : RPDataSourceParametersViewController
    {
        public override string ScreenSubTitle => NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SetupData);

		/// <summary>
		/// Passes metadataItem.DataSource as the source, null for the sixth base argument and true
		/// for the last flag.
		/// </summary>
		public RVFacebookMetadataBrowserViewController(IDataClientFactory dataClientFactory, string contextId, MetadataItem metadataItem, bool isEditing, ObjectBlock dataSourceItemSelected)
            :base(dataClientFactory, contextId, metadataItem.DataSource, metadataItem, null, isEditing, dataSourceItemSelected, true)
        {
    
        }

        protected override void OpenHelp()
        {
            RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.Facebook);
        }

        protected override TabularDataSpec GetDataSpec()
        {
            // No tabular data spec is supplied for this screen.
            return null;
        }

        protected override string DescriptionText
        {
            // The connect-setup text has "%@" replaced by the localized Facebook provider name.
            get { return NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ToConnect2XSetupFirst), "%@", NativeEMLocalizeUtil.Localize(ProviderKeys.FacebookProviderKey)); }
        }
    }
}
