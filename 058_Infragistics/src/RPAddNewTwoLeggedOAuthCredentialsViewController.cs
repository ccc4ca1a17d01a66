/*
 * Provides the editor screen for an account that signs in with a client ID and client secret, on
 * top of the shared credentials editor. Loading subviews adds two labeled fields, prefilled from
 * the account metadata, and each text change re-runs validation that enables or disables the save
 * button. Saving copies the field text into the metadata, then rejects empty values and names
 * already used by another account in the list. Layout stacks the two fields from a given top
 * offset and returns the new offset.
 */
using System;
using System.Windows.Controls;

namespace Infragistics
{
    public class RPAddNewTwoLeggedOAuthCredentialsViewController : RPAddNewCredentialsViewController
    {
        private CPLabelTextView _accountClientIdView;
        private CPLabelTextView _accountCliendSecretView;

        public RPAddNewTwoLeggedOAuthCredentialsViewController(
            String contextId,
            SelectCredentialsForDatasource model,
            TwoLeggedOAuthAccountMetadata account,
            CPList accounts,
            IAccountManager accountManager,
            Boolean editExisting,
            Boolean managingCredentials,
            ExecutionBlock onCompleted) : base(contextId, model, account, accounts, accountManager, editExisting, managingCredentials, onCompleted)
        {
        }

        /// <summary>
        /// Both text views are registered with CPTextViewManager under this screen name.
        /// </summary>
        protected override String GetTextViewScreenName()
        {
            return "RPAddNewTwoLeggedOAuthScreen";
        }

        public override void LoadSubviews()
        {
            base.LoadSubviews();
            // Casting a null reference yields null, so the null check below still guards the
            // reads; metadata of another type would throw here.
            TwoLeggedOAuthAccountMetadata metadata = (TwoLeggedOAuthAccountMetadata)_accountMetadata;

            String clientId = null;
            String clientSecret = null;

            if (null != _accountMetadata)
            {
                // Only a new account has its name passed through ValidateName against the existing
                // accounts, and the result goes into both the metadata and the header.
                if (_editExistingAccount == false)
                {
                    _accountMetadata.Name = RVCredentialsHelper.ValidateName(_accountMetadata.Name, _accounts);
                    _accountNameHeader.Title = _accountMetadata.Name;
                }
                else
                {
                    _ = _accountMetadata.Name;
                }
                clientId = metadata.ClientId;
                clientSecret = metadata.ClientSecret;
            }

            // Without metadata, clientId and clientSecret stay null and the fields start without
            // text.
            _accountClientIdView = new CPLabelTextView(base.ContextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.OAuthClientId), clientId, true, false);
            _accountClientIdView.RegisterTextChanged(() => { AccountFieldsChanged(); });
            CPTextViewManager.Register(_accountClientIdView.TextView, GetTextViewScreenName());
            UIUtility.SetAccessibilityName(_accountClientIdView, "textField_AccountEditor_ClientId");
            _scrollViewContainer.AddSubview(_accountClientIdView);

            _accountCliendSecretView = new CPLabelTextView(base.ContextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.OAuthClientSecret), clientSecret, true, true);
            _accountCliendSecretView.RegisterTextChanged(() => { AccountFieldsChanged(); });
            CPTextViewManager.Register(_accountCliendSecretView.PasswordTextView, GetTextViewScreenName());
            // Enter in the secret field hands off to PasswordEnterKeyPressed.
            _accountCliendSecretView.PasswordTextView.RegisterEnterKeyPressed(() => { PasswordEnterKeyPressed(); });
            UIUtility.SetAccessibilityName(_accountCliendSecretView, "textField_AccountEditor_ClientSecret");
            _scrollViewContainer.AddSubview(_accountCliendSecretView);
        }

        /// <summary>
        /// Save is enabled only when the header title, client ID and secret are all non-null and
        /// non-empty. Whitespace counts as content, so a secret of " " still enables it.
        /// </summary>
        protected override void AccountFieldsChanged()
        {
            Boolean addBtnEnabled = true;
            String name = _accountNameHeader.Title;
            String clientId = _accountClientIdView.GetText();
            String clientSecret = _accountCliendSecretView.GetText();
            if (name == null || name == "" || clientId == null || clientId == "" || clientSecret == null || clientSecret == "")
            {
                addBtnEnabled = false;
            }

            if (addBtnEnabled)
            {
                ToggleSaveButtonEnabled(true);
                return;
            }
            else
            {
                ToggleSaveButtonEnabled(false);
            }
        }

        /// <summary>
        /// The field values are written into the metadata before any check, so a failed call still
        /// leaves the metadata changed.
        /// </summary>
        protected override bool LoadAccountMetadata()
        {
            _accountMetadata.Name = _accountNameHeader.Title;
            ((TwoLeggedOAuthAccountMetadata)_accountMetadata).ClientId = _accountClientIdView.GetText();
            ((TwoLeggedOAuthAccountMetadata)_accountMetadata).ClientSecret = _accountCliendSecretView.GetText();

            if (CPStringUtility.IsNullOrEmpty(_accountMetadata.Name) ||
                CPStringUtility.IsNullOrEmpty(((TwoLeggedOAuthAccountMetadata)_accountMetadata).ClientId) ||
                CPStringUtility.IsNullOrEmpty(((TwoLeggedOAuthAccountMetadata)_accountMetadata).ClientSecret))
            {
                // Any empty value closes this screen with animation and reports failure.
                NavigationController.PopViewController(true);
                return false;
            }

            // The entry whose Id matches the edited account is skipped, so an existing account
            // never clashes with itself. String.Equals is ordinal and case-sensitive, so "Sales"
            // and "sales" are allowed together. The first clash shows an alert whose dismissal
            // re-enables save.
            for (int i = 0; i < _accounts.Count; i++)
            {
                AccountMetadata existingMetadata = (AccountMetadata)_accounts[i];
                if (existingMetadata.Id != _accountMetadata.Id && _accountMetadata.Name.Equals(existingMetadata.Name))
                {
                    CPPopupManager.AlertRich(View, 
                        NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AccountDetails), 
                        NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AccountNameIsNotUnique), 
                        null, 
                        NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), 
                        null, 
                        obj => { ToggleSaveButtonEnabled(true); });
                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Both fields sit at x 0 with width w minus twice the modal padding. For example, with top
        /// 100, item height 40 and a spacer of 2, the ID field goes at 100, the secret at 142, and
        /// 182 is returned.
        /// </summary>
        protected override double LayoutFields(double w, double h, double top)
        {
            Double padding = base. CurrentTheme.ResolvePaddingForModal(w);
            Double height = base.CurrentTheme.ResolveItemGuide(RPEditorSettingsBaseCell.DefaultItemSizingGuide).Height;
            Double spacerHeight = NativeUIUtility.Utility().Densify(2);
            Double labelWidth = w - (2 * padding);

            _scrollViewContainer.MeasureView(_accountClientIdView, 0, top, labelWidth, height);
            top += height + spacerHeight;
            _scrollViewContainer.MeasureView(_accountCliendSecretView, 0, top, labelWidth, height);
            top += height;

            return top;
        }
    }

}
