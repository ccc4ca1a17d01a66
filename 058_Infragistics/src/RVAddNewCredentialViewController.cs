/*
 * Builds the popup list of credential account types that a data provider's metadata allows when
 * adding a new credential, and tells the base view controller which kind is being added through
 * its overrides. Picking a list item sets the OAuth flags and calls UpdateGrid so the form redraws
 * for that type. When only one type is offered, the flags are preset to it.
 */
using EMLocalizeUtil = Infragistics.Reveal.NativeEM.Resources.UI.Localization.NativeEMLocalizeUtil;
using EMLocalizationKeys = Infragistics.Reveal.UI.Resources.UI.Localization.EMLocalizationKeys;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public class RVAddNewCredentialViewController : RVCredentialViewController
    {
        private bool _addingOAuth;
		private bool _addingAws;
		private bool _addingTwoLeggedOAuth;

		private CPList _accountTypes;

        public RVAddNewCredentialViewController(
            string contextId,
            SelectCredentialsForDatasource credentialsModel,
            string _defaultName,
            CPList accounts,
            IAccountManager accountManager,
			ProviderMetadata providerMetadata,
			ObjectBlock successBlock):
            base(contextId, credentialsModel, null, _defaultName, accounts, accountManager, successBlock)
        {
			_accountTypes = new CPList();

			// Null metadata offers only the generic entry, so every flag below ends up false.
			if (providerMetadata == null || providerMetadata.AllowsGenericAccountType)
			{
				var success = new CancellableObjectBlock((o) =>
				{
					_addingOAuth = false;
					_addingTwoLeggedOAuth = false;
					UpdateGrid();

					return true;
				});
				_accountTypes.Add(new CPPopupListItem(ContextId, null, 0, EMLocalizeUtil.Localize(EMLocalizationKeys.GenericCredential), false, null, success));
			}
			
			if (providerMetadata != null && providerMetadata.AllowsOAuthAccountType)
			{
				var success = new CancellableObjectBlock((o) =>
				{
					_addingOAuth = true;
					_addingTwoLeggedOAuth = false;
					UpdateGrid();

					return true;
				});
				_accountTypes.Add(new CPPopupListItem(ContextId, null, 0, EMLocalizeUtil.Localize(EMLocalizationKeys.OAuthCredential), false, null, success));
			}

			if (providerMetadata != null && providerMetadata.AllowsTwoLeggedOAuthAccountType)
			{
				var success = new CancellableObjectBlock((o) =>
				{
					_addingOAuth = false;
					_addingTwoLeggedOAuth = true;
					UpdateGrid();

					return true;
				});
				// Two-legged OAuth uses the same OAuth label, so two entries can show the same
				// text.
				_accountTypes.Add(new CPPopupListItem(ContextId, null, 0, EMLocalizeUtil.Localize(EMLocalizationKeys.OAuthCredential), false, null, success));
			}

			// Example: metadata allowing only OAuth gives one item, so _addingOAuth starts true
			// without any pick. If generic is also allowed, Count is 2 and both flags start false
			// until an item is chosen.
			_addingOAuth = _accountTypes.Count == 1 && providerMetadata != null && providerMetadata.AllowsOAuthAccountType;
			_addingTwoLeggedOAuth = _accountTypes.Count == 1 && providerMetadata != null && providerMetadata.AllowsTwoLeggedOAuthAccountType;

			// AWS has no list entry. It comes from the metadata alone, and picking an item never
			// changes it.
			_addingAws = providerMetadata != null && providerMetadata.AllowsAwsAccountType;
		}

		protected override CPList GetAccountTypes()
		{
			return _accountTypes;
		}

		protected override bool IsOAuthAccount()
        {
            return _addingOAuth;
		}

		protected override bool IsAwsAccount()
		{
			return _addingAws;
		}

		protected override bool IsTwoLeggedOAuthAccount()
		{
			return _addingTwoLeggedOAuth;
		}
	}
}
