/*
 * Edits AWS credentials in a form built on the shared new-credentials screen. It adds session
 * token, access key and secret key fields, enables Save only while the name, access key and secret
 * key are filled in, and on save copies the fields into the AwsAccountMetadata. Saving checks the
 * name against the other accounts and refuses duplicates. LoadSubviews must run before
 * AccountFieldsChanged, LoadAccountMetadata or LayoutFields, since those methods read the views it
 * creates.
 */
using System;
using System.Windows.Controls;
using System.Windows.Media.Animation;
using System.Windows;
using System.Windows.Threading;
using Infragistics.ReportPlus.DataLayer.UI;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics
{
    public class RPAddNewAwsCredentialsViewController : RPAddNewCredentialsViewController
    {
        private CPLabelTextView _accountSessionTokenView;
        private CPLabelTextView _accountAccessKeyView;
        private CPLabelTextView _accountSecretKeyView;

        public RPAddNewAwsCredentialsViewController(string contextId, SelectCredentialsForDatasource model, AwsAccountMetadata account, CPList accounts, IAccountManager accountManager, Boolean editExisting,
            Boolean managingCredentials, ExecutionBlock onCompleted) : base (contextId, model, account, accounts, accountManager, editExisting, managingCredentials, onCompleted)
        {
            
        }

        /// <summary>
        /// The screen name under which every text box here is registered with CPTextViewManager.
        /// </summary>
        protected override string GetTextViewScreenName()
        {
            return "RPAddNewAwsScreen";
        }

        public override void LoadSubviews()
        {
            base.LoadSubviews();

            // The cast expects the base class to hold an AWS account. It runs before the null
            // check, which is harmless because casting null yields null.
            AwsAccountMetadata awsAccountMetadata = (AwsAccountMetadata)_accountMetadata;

            // Local variables for creating new CPLabelTextViews
            String initialSessionToken = null;
            String initialAccessKey = null;
            String initialSecretKey = null;

            if (_accountMetadata != null)
            {
                // Only a new account has its name passed through ValidateName against the existing
                // list before it is shown; an edited account keeps its name.
                if (!_editExistingAccount)
                {
                    _accountMetadata.Name = RVCredentialsHelper.ValidateName(_accountMetadata.Name, _accounts);
                    _accountNameHeader.Title = _accountMetadata.Name;
                }

                initialSessionToken = awsAccountMetadata.SessionToken;
                initialAccessKey = awsAccountMetadata.AccessKey;
                initialSecretKey = awsAccountMetadata.SecretKey;
            }

            // Now create our new CPLabelTextViews
            _accountSessionTokenView = new CPLabelTextView(this.ContextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SessionToken), initialSessionToken, false, false);
            // Every field change re-runs AccountFieldsChanged, so the Save button follows the
            // state of the form.
            _accountSessionTokenView.RegisterTextChanged(() =>
            {
                this.AccountFieldsChanged();
            });
            CPTextViewManager.Register(_accountSessionTokenView.TextView, this.GetTextViewScreenName());
            UIUtility.SetAccessibilityName(_accountSessionTokenView, "textField_AccountEditor_SessionToken");
            // The session token field is created and laid out, but it starts hidden.
            _accountSessionTokenView.IsHidden = true;
            this._scrollViewContainer.AddSubview(_accountSessionTokenView);

            _accountAccessKeyView = new CPLabelTextView(this.ContextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AccessKey), initialAccessKey, true, true);
            _accountAccessKeyView.RegisterTextChanged(() =>
            {
                this.AccountFieldsChanged();
            });
            CPTextViewManager.Register(_accountAccessKeyView.TextView, this.GetTextViewScreenName());
            UIUtility.SetAccessibilityName(_accountAccessKeyView, "textField_AccountEditor_AccessKey");
            this._scrollViewContainer.AddSubview(_accountAccessKeyView);

            _accountSecretKeyView = new CPLabelTextView(this.ContextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SecretKey), initialSecretKey, true, true);
            _accountSecretKeyView.RegisterTextChanged(() =>
            {
                this.AccountFieldsChanged();
            });
            // The secret key uses the password box, so registration and the Enter handler attach
            // to PasswordTextView rather than TextView.
            CPTextViewManager.Register(_accountSecretKeyView.PasswordTextView, this.GetTextViewScreenName());
            _accountSecretKeyView.PasswordTextView.RegisterEnterKeyPressed(() =>
            {
                this.PasswordEnterKeyPressed();
            });
            UIUtility.SetAccessibilityName(_accountSecretKeyView, "textField_AccountEditor_SecretKey");
            this._scrollViewContainer.AddSubview(_accountSecretKeyView);
        }

        protected override void AccountFieldsChanged()
        {
            Boolean allFieldsHaveValues = true;

            // Check the fields for the name, access key and secret key
            String accountName = _accountNameHeader.Title;
            // keyIdValue holds the access key text and accessKeyValue holds the secret key text;
            // the session token is optional and is not checked.
            String keyIdValue = _accountAccessKeyView.GetText();
            String accessKeyValue = _accountSecretKeyView.GetText();

            // Null and empty both count as missing; text made only of whitespace counts as a
            // value.
            if (accountName == null || accountName.Equals("")
                || keyIdValue == null || keyIdValue.Equals("")
                || accessKeyValue == null || accessKeyValue.Equals(""))
            {
                allFieldsHaveValues = false;
            }

            if (allFieldsHaveValues)
            {
                this.ToggleSaveButtonEnabled(true);
            }
            else
            {
                this.ToggleSaveButtonEnabled(false);
            }
        }

        protected override Boolean LoadAccountMetadata()
        {
            // The fields are copied into the metadata before validation, so a rejected save still
            // leaves them changed. An empty session token is stored as null.
            _accountMetadata.Name = _accountNameHeader.Title;
            ((AwsAccountMetadata)_accountMetadata).SessionToken = String.IsNullOrEmpty(_accountSessionTokenView.GetText()) ? null : _accountSessionTokenView.GetText();
            ((AwsAccountMetadata)_accountMetadata).AccessKey = _accountAccessKeyView.GetText();
            ((AwsAccountMetadata)_accountMetadata).SecretKey = _accountSecretKeyView.GetText();

            // Check to see if any of the parameters passed were null
            // If so, we need to just pop and call it good to be a cancel operation.
            if (_accountMetadata.Name == null || _accountMetadata.Name.Equals("")
                || ((AwsAccountMetadata)_accountMetadata).AccessKey == null || ((AwsAccountMetadata)_accountMetadata).AccessKey.Equals("")
                || ((AwsAccountMetadata)_accountMetadata).SecretKey == null || ((AwsAccountMetadata)_accountMetadata).SecretKey.Equals(""))
            {
                //wasn't a save
                this.NavigationController.PopViewController(true);
                // This false return comes after the view has been popped, unlike the
                // duplicate-name case below, which stays on screen.
                return false;
            }

            //check the uniqueness of the name
            for (int i = 0; i < _accounts.Count; i++)
            {
                AccountMetadata accountMetadata = (AccountMetadata)_accounts[i];
                // An account with the same Id is the one being edited, so it is not a clash; names
                // are compared case-sensitively.
                if (accountMetadata.Id != _accountMetadata.Id &&
                    _accountMetadata.Name.Equals(accountMetadata.Name))
                {
                    // The alert's callback re-enables Save, so the user can rename the account and
                    // try again.
                    CPPopupManager.AlertRich(this.View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AccountDetails), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AccountNameIsNotUnique), null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, (Object obj) =>
                    {
                        this.ToggleSaveButtonEnabled(true);
                    });

                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Stacks the access key, secret key and session token fields in that order from top down,
        /// each controlWidth wide and separated by a small gap, and returns the bottom edge of the
        /// last field. For example, top 100, height 40 and gap 2 place the fields at 100, 142 and
        /// 184 and return 224.
        /// </summary>
        protected override double LayoutFields(double w, double h, double top)
        {
            // The width minus the theme's modal padding on both sides.
            double controlWidth = w - 2 * CurrentTheme.ResolvePaddingForModal(w);
            double controlHeight = CurrentTheme.ResolveItemGuide(RPEditorSettingsBaseCell.DefaultItemSizingGuide).Height;
            double layoutOffset = NativeUIUtility.Utility().Densify(2);

            _scrollViewContainer.MeasureView(_accountAccessKeyView, 0, top, controlWidth, controlHeight);
            top = top + controlHeight + layoutOffset;
            _scrollViewContainer.MeasureView(_accountSecretKeyView, 0, top, controlWidth, controlHeight);
            top = top + controlHeight + layoutOffset;
            // The session token field keeps its slot even while it is hidden.
            _scrollViewContainer.MeasureView(_accountSessionTokenView, 0, top, controlWidth, controlHeight);
            return top + controlHeight;
        }
    }
}
