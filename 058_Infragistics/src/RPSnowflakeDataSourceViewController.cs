/*
 * Editor for a Snowflake data source that puts account and host fields ahead of the base SQL
 * editor's cells. It reports no host or port property to the base class. Each field pairs a setup
 * block, which loads its value through SnowflakeProviderModel and caches it, with an update block.
 * The update block compares the typed text with the cache, stores or removes the value, toggles
 * the credentials picker and calls DataSourceServerSettingsChanged. Credentials are enabled only
 * once an account is stored, and the host cell starts disabled while the account is empty.
 */
using Infragistics.ReportPlus.DashboardModel;
using System;

namespace Infragistics
{
    public class RPSnowflakeDataSourceViewController : RPSqlDataSourceViewController
    {
        public RPSnowflakeDataSourceViewController(String contextId,
                                                   BaseDataSource dataSource,
                                                   Boolean isEditing,
                                                   ObjectBlock onCompleted) : base(contextId, dataSource, isEditing, onCompleted)
        {
        }

        public override String HeaderTitle
        {
            get
            {
                return NativeEMLocalizeUtil.Localize(this._isEditing ? EMLocalizationKeys.EditSnowflake : EMLocalizationKeys.AddNewSnowflake);
            }
        }

        public override String HeaderSubTitle
        {
            get
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ConfigureDbConnection);
            }
        }

        /// <summary>
        /// The base class is told there is no host property because the Snowflake host is edited
        /// through its own cell below.
        /// </summary>
        protected override Boolean HasHostProperty
        {
            get
            {
                return false;
            }
        }

        protected override Boolean HasPortProperty
        {
            get
            {
                return false;
            }
        }

        protected override void OpenHelp()
        {
            RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.Snowflake);
        }


        /// <summary>
        /// Cached account and host, set by the setup blocks and compared with typed text so
        /// unchanged edits are ignored.
        /// </summary>
        String _sfAccountValue;
        String _sfHost;

        protected override void SetChildrenItems(CPList items)
        {

            RPEditorSettingsInfo sfAccount = RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.SnowflakeAccount, "", RPEditorSettingsDisplayValueType.TextInput, new ObjectBlock((Object i) =>
            {
                UserUpdatedAccount((RPEditorSettingsInfo)i);
            }), new ObjectBlock((Object i) =>
            {
                SetupAccount((RPEditorSettingsInfo)i);
            }));
            items.Add(sfAccount);

            //add editable cells        
            RPEditorSettingsInfo sfHost = RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.SnowflakeHost, "", RPEditorSettingsDisplayValueType.TextInput, new ObjectBlock((Object i) =>
            {
                UserUpdatedHost((RPEditorSettingsInfo)i);
            }), new ObjectBlock((Object i) =>
            {
                SetupHost((RPEditorSettingsInfo)i);
            }));
            items.Add(sfHost);
            // Base SQL cells are appended after the two Snowflake cells, so account and host
            // appear first.
            base.SetChildrenItems(items);
        }

        private void UserUpdatedAccount(RPEditorSettingsInfo info)
        {
            Boolean dataSourceChanged = false;
            // An empty field removes the stored account only if one was cached; clearing an
            // already empty field does nothing.
            if (CPStringUtility.IsNullOrEmpty(info.DisplayString))
            {
                if (!CPStringUtility.IsNullOrEmpty(this._sfAccountValue))
                {
                    SnowflakeProviderModel.RemoveAccount(this._dataSource);
                    this._sfAccountValue = null;
                    dataSourceChanged = true;
                }
            }
            else if (!info.DisplayString.Equals(this._sfAccountValue))
            {
                SnowflakeProviderModel.SetAccount(this._dataSource, info.DisplayString);
                this._sfAccountValue = info.DisplayString;
                dataSourceChanged = true;
            }

            if (dataSourceChanged)
            {
                // Here the credentials picker is toggled before the settings-changed notification,
                // so the picker sees the new account first.
                this.ToggleCredentialsPicker(this.ShouldEnableCredentialsPicker(), info);
                this.DataSourceServerSettingsChanged();
            }

        }

        private void SetupAccount(RPEditorSettingsInfo info)
        {
            // Starts empty so a missing account is shown as empty text rather than null.
            this._sfAccountValue = "";
            String account = SnowflakeProviderModel.Account(_dataSource);
            if (!CPStringUtility.IsNullOrEmpty(account))
            {
                this._sfAccountValue = account;
            }
            info.DisplayString = this._sfAccountValue;
            info.PreventInputSpaces = true;
            info.IsRequired = true;
            info.DisplayHint = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SnowflakeAccountHint);
            info.AccessibilityName = "textField_DataSourceAccount";
        }

        private void UserUpdatedHost(RPEditorSettingsInfo info)
        {
            Boolean dataSourceChanged = false;
            if (CPStringUtility.IsNullOrEmpty(info.DisplayString))
            {
                if (!CPStringUtility.IsNullOrEmpty(this._sfHost))
                {
                    SnowflakeProviderModel.RemoveHost(this._dataSource);
                    this._sfHost = null;
                    dataSourceChanged = true;
                }
            }
            else if (!info.DisplayString.Equals(this._sfHost))
            {
                SnowflakeProviderModel.SetHost(this._dataSource, info.DisplayString);
                this._sfHost = info.DisplayString;
                dataSourceChanged = true;
            }

            if (dataSourceChanged)
            {
                this.ToggleCredentialsPicker(this.ShouldEnableCredentialsPicker(), info);
                this.DataSourceServerSettingsChanged();
            }

        }

        private void SetupHost(RPEditorSettingsInfo info)
        {
            // Starts empty so a missing host shows as empty text and a later empty edit counts as
            // no change.
            this._sfHost = "";
            String host = SnowflakeProviderModel.Host(_dataSource);
            if (!CPStringUtility.IsNullOrEmpty(host))
            {
                this._sfHost = host;
            }

            info.DisplayString = this._sfHost;
            info.PreventInputSpaces = true;
            info.IsRequired = false;
            // Uses the cached account, so the host cell is enabled only when SetupAccount has
            // already cached a non-empty account.
            info.IsDisabled = CPStringUtility.IsNullOrEmpty(this._sfAccountValue);
            info.DisplayHint = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SnowflakeHostHint);
            info.AccessibilityName = "textField_DataSourceHost";
        }

        protected override Boolean ShouldEnableCredentialsPicker()
        {
            // Reads the account straight from the data source rather than the cache, so it
            // reflects the latest SetAccount or RemoveAccount.
            return !CPStringUtility.IsNullOrEmpty(SnowflakeProviderModel.Account(_dataSource));
        }
    }
}
