/*
 * Configures the data source hierarchy selector for picking an account. It passes fixed arguments
 * to the base selector and supplies its texts, icon and property-copy step through overrides. The
 * header and subtitle both show the same select-account text, and data errors reuse the account
 * error header and message. CreateNextViewController returns null, so this class supplies no
 * follow-on view controller after an account is picked.
 */
using System;

using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.Locales;

namespace Infragistics
{
	public class RPConfigurableDataSourceHierPropSelectorViewController : RPDataSourceHierPropSelectorViewController
	{
        /// <summary>
        /// Always passes true for the base constructor's fifth argument; neither constructor lets
        /// callers change it.
        /// </summary>
        public RPConfigurableDataSourceHierPropSelectorViewController(string contextId, BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted, bool accountSelected, MetadataItem item) : 
			base(contextId, dataSource, isEditing, onCompleted, true, accountSelected, item)
	    {
			
	    }

        /// <summary>
        /// Variant for when no account has been chosen yet: accountSelected is false and the
        /// metadata item is null.
        /// </summary>
        public RPConfigurableDataSourceHierPropSelectorViewController(string contextId, BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted)
            : this(contextId, dataSource, isEditing, onCompleted, false, null)
        {

        }

		#region Subclass Overrides
		protected override string LocalizedHeaderText
		{
			get { return EMLocalizationKeys.SelectAccount.Localize(); }
		}

		protected override string LocalizedSubtitleText
		{
			get { return EMLocalizationKeys.SelectAccount.Localize(); }
		}

		/// <summary>
		/// Looks up the UI metadata registered for the target data source's provider in this
		/// context, and lets its subsite provider model copy values from the chosen item onto toDS.
		/// </summary>
		protected override void CopyProperties(MetadataItem fromMetadataItem, BaseDataSource toDS)
		{
			DatasourceUIMetadataRegistry.Instance(this.ContextId).GetMetadataForProvider(toDS.Provider).SubsiteProviderModel.CopyProperties(fromMetadataItem, toDS);
		}

		protected override string LocalizedNoElementsAlertTitle
		{
			// Fills the "%@" placeholder of the localized no-X-found text with the localized word
			// for accounts.
			get { return EMLocalizationKeys.NoXFound.Localize().Replace("%@", EMLocalizationKeys.Accounts.Localize()); }
		}

		protected override string LocalizedNoElementsAlertMessage
		{
			// No message text is supplied for the no-elements alert, only the title above.
			get { return null; }
		}

		protected override PathIcon CellIcon
		{
			get { return EMIcons.Icons().GetCrmAccountsIcon(); }
		}

		protected override ViewController CreateNextViewController(BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted, bool v, MetadataItem cellData)
		{
			return null;
		}

		protected override string AccountErrorHeader
		{
			get { return EMLocalizationKeys.Error.Localize(); }
		}

		protected override string AccountErrorMessage
		{
			get { return EMLocalizationKeys.ErrorGettingAccounts.Localize(); }
		}

		protected override string DataErrorHeader
		{
			get { return this.AccountErrorHeader; }
		}

		protected override string DataErrorMessage
		{
			get { return this.AccountErrorMessage; }
		}
		#endregion
	}
}
