/*
 * Drives the editor for an SSAS data source that connects either natively by host or over HTTP by
 * URL endpoint. The chosen mode lives in _currentConnectionMode and is mirrored into the data
 * source's mode property. SetupDataSource resolves the mode lazily, from the constructor or from
 * ShouldEnableCredentialsPicker, defaulting to Native. SetChildrenItems always adds a mode picker,
 * then either the base class's cells (Native) or one URL cell (any other mode). Picking a mode or
 * editing the URL writes the data source, calls DataSourceServerSettingsChanged and re-evaluates
 * the credentials picker; URL validation only re-evaluates the picker.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using System;

namespace Infragistics
{
    public class RPSSASDataSourceViewController : RPSqlDataSourceViewController
    {
        /// <summary>
        /// Mode value for URL-based connections; any stored mode other than Native is handled like
        /// this one.
        /// </summary>
        public const String HTTP = "HTTP";
        private const String NATIVE = "Native";

        /// <summary>
        /// Null until SetupDataSource runs; afterwards it holds whatever string the data source's
        /// mode property had, or Native when that property was missing.
        /// </summary>
        private String _currentConnectionMode;
        /// <summary>
        /// Last URL loaded by SetupUrl or written by UserUpdatedUrl, so an edit that leaves the
        /// text unchanged does not mark the data source as changed.
        /// </summary>
        private String _urlValue;
        /// <summary>
        /// Starts true so a data source with no URL yet is not flagged invalid. It is recomputed
        /// from the saved URL in HTTP mode and on every validation of the URL cell.
        /// </summary>
        protected Boolean _isValidURL;

        public RPSSASDataSourceViewController(String contextId,
                                              BaseDataSource dataSource,
                                              Boolean isEditing,
                                              ObjectBlock onCompleted)
                                              : base(contextId, dataSource, isEditing, onCompleted)
        {
            _isValidURL = true;
            // ShouldEnableCredentialsPicker does the same lazy check, so whichever runs first
            // resolves the mode and the other does not repeat the setup.
            if (_currentConnectionMode == null)
            {
                SetupDataSource();
            }
        }

        private void SetupDataSource()
        {
            if (_dataSource.Properties.ContainsKey(EngineConstants.ModePropertyName))
            {
                _currentConnectionMode = (String)_dataSource.Properties.GetObjectValue(EngineConstants.ModePropertyName);
                // Only a saved HTTP mode with a saved URL re-checks validity; a saved Native mode
                // keeps _isValidURL at true.
                if (_currentConnectionMode == HTTP && _dataSource.Properties.ContainsKey(EngineConstants.UrlPropertyName))
                {
                    var url = (String)_dataSource.Properties.GetObjectValue(EngineConstants.UrlPropertyName);
                    // A URL counts as valid if it passes the generic URL check or is recognised as
                    // an Azure Analysis Services URL.
                    _isValidURL = NativeStringUtility.IsValidUrl(url) || AzureAnalysisServicesProviderModel.IsAzureURL(url);
                }
            }
            else
            {
                // Writing the default back makes the property agree with the field, so later reads
                // of the data source see Native too.
                _currentConnectionMode = NATIVE;
                _dataSource.Properties.SetObjectValue(EngineConstants.ModePropertyName, NATIVE);
            }
        }

        public override String HeaderTitle
        {
            get
            {
                return NativeEMLocalizeUtil.Localize(this._isEditing ? EMLocalizationKeys.EditSSAS : EMLocalizationKeys.AddNewSSAS);
            }
        }

        public override String HeaderSubTitle
        {
            get
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ConfigureUrlEndpoint);
            }
        }

        protected override string GetPortHint()
        {
            // Hint shown in the port cell of the native form; it is returned as text and never
            // parsed here.
            return "2383";
        }

        protected override Boolean ShouldEnableCredentialsPicker()
        {
            // Can be reached before the constructor body runs its own setup, so the mode is
            // resolved here if still null.
            if (_currentConnectionMode == null)
            {
                SetupDataSource();
            }

            // Native needs a non-empty host; other modes need a non-empty URL that also passed
            // validation. For example, HTTP with URL "srv" that failed the check returns false. A
            // missing property falls through to false.
            if (_currentConnectionMode == NATIVE)
            {
                if (_dataSource.Properties.ContainsKey(EngineConstants.HostPropertyName))
                {
                    var originalHost = (String)_dataSource.Properties.GetObjectValue(EngineConstants.HostPropertyName);
                    return originalHost != null && originalHost != "";
                }
            }
            else
            {
                if(_dataSource.Properties.ContainsKey(EngineConstants.UrlPropertyName))
                {
                    var curUrl = (String)_dataSource.Properties.GetObjectValue(EngineConstants.UrlPropertyName);
                    return curUrl != null && curUrl != "" && _isValidURL;
                }

            }
            return false;
        }

        protected override void SetChildrenItems(CPList items)
        {
            // Mode picker cell: the first block opens the mode popup when the cell is clicked, the
            // second fills its display text.
            RPEditorSettingsInfo connectionMode = RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.ConnectionMode, "", RPEditorSettingsDisplayValueType.String, new ObjectBlock((Object i) =>
            {
                ShowConnectionList((RPEditorSettingsBaseCell)i);
            }), new ObjectBlock((Object i) =>
            {
                SetupConnectionMode((RPEditorSettingsInfo)i);
            }));
            items.Add(connectionMode);

            // In Native mode the base class's cells follow the picker and no URL cell is added;
            // switching modes relies on DataSourceServerSettingsChanged to rebuild the list.
            if (_currentConnectionMode == NATIVE)
            {
                base.SetChildrenItems(items);
                return;
            }

            //add editable cells        
            RPEditorSettingsInfo urlEndpoint = RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.UrlEndpoint, "", RPEditorSettingsDisplayValueType.TextInput, new ObjectBlock((Object i) =>
            {
                UserUpdatedUrl((RPEditorSettingsInfo)i);
            }), new ObjectBlock((Object i) =>
            {
                SetupUrl((RPEditorSettingsInfo)i);
            }));
            // Runs on the typed text, updates _isValidURL and toggles the credentials picker at
            // once; the returned flag decides whether the cell reports ValidationErrorMsg.
            urlEndpoint.ValidationBlock = new CancellableStringObjectBlock((String url, Object i) =>
            {
                _isValidURL = NativeStringUtility.IsValidUrl(url) || AzureAnalysisServicesProviderModel.IsAzureURL(url);
                ToggleCredentialsPicker(ShouldEnableCredentialsPicker(), (RPEditorSettingsInfo)i);

                return _isValidURL;
            });
            urlEndpoint.ValidationErrorMsg = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.InvalidDsUrl);
            // The "%@" placeholder in the localized message is replaced with the localized
            // provider name.
            urlEndpoint.ValidationErrorMsg = urlEndpoint.ValidationErrorMsg.Replace("%@", NativeEMLocalizeUtil.Localize(this._dataSource.Provider));
            items.Add(urlEndpoint);
        }

        private void ShowConnectionList(RPEditorSettingsBaseCell cell)
        {
            var popupList = new CPList();
            // Native is listed before HTTP, and each item is marked selected when it matches the
            // current mode.
            popupList.Add(this.CreateItemForConnectionMode(NATIVE, cell.CurrentHeight));
            popupList.Add(this.CreateItemForConnectionMode(HTTP, cell.CurrentHeight));
            cell.ShowCellPopup(popupList);
        }

        private CPPopupListItem CreateItemForConnectionMode(String connectionMode, Double height)
        {
            this._dataSource.Properties.ContainsKey(connectionMode);
            var block = new CancellableObjectBlock((Object c) =>
            {
                this.UserUpdatedConnectionMode((String)c);

                return true;
            });

            return new CPPopupListItem(this.ContextId, null, 0, connectionMode, this._currentConnectionMode == connectionMode, connectionMode, block, true);
        }

        private void UserUpdatedConnectionMode(String value)
        {
            // Re-picking the current mode returns early, so no settings-changed notification is
            // raised for a no-op choice.
            if (this._currentConnectionMode == value)
            {
                return;
            }
            this._currentConnectionMode = value;
            // Persisting the mode lets SetupDataSource restore it the next time this data source
            // is edited.
            this._dataSource.Properties.SetObjectValue(EngineConstants.ModePropertyName, value);
            this.DataSourceServerSettingsChanged();
            this.ToggleCredentialsPicker(this.ShouldEnableCredentialsPicker(), null);
        }

        protected virtual void UserUpdatedUrl(RPEditorSettingsInfo info)
        {
            Boolean dataSourceChanged = false;
            // Clearing the text removes the stored URL only when one was held; clearing an already
            // empty field changes nothing.
            if (info.DisplayString == null || info.DisplayString.Equals(""))
            {
                if (this._urlValue != null && !this._urlValue.Equals(""))
                {
                    this._dataSource.Properties.SetObjectValue(EngineConstants.UrlPropertyName, null);
                    this._urlValue = null;
                    dataSourceChanged = true;
                }
            }
            else if (!info.DisplayString.Equals(this._urlValue))
            {
                if (!NativeStringUtility.StartsWith(info.DisplayString, "http://") && 
                    !NativeStringUtility.StartsWith(info.DisplayString, "https://") && 
                    !AzureAnalysisServicesProviderModel.IsAzureURL(info.DisplayString))
                {
                    info.DisplayString = "http://" + info.DisplayString;
                }
                this._dataSource.Properties.SetObjectValue(EngineConstants.UrlPropertyName, info.DisplayString);
                this._urlValue = info.DisplayString;
                dataSourceChanged = true;
            }

            if (dataSourceChanged)
            {
                this.DataSourceServerSettingsChanged();
                this.ToggleCredentialsPicker(this.ShouldEnableCredentialsPicker(), info);
            }
        }

        private void SetupUrl(RPEditorSettingsInfo info)
        {
            var url = this._dataSource.Properties.GetObjectValue(EngineConstants.UrlPropertyName);
            // Reset to empty first, so with no stored URL a later empty edit is seen as unchanged.
            this._urlValue = "";
            if (url != null)
            {
                // Finding a stored URL switches the controller into editing mode, which changes
                // HeaderTitle to the edit text.
                this._isEditing = true;
                this._urlValue = (String)url;
                info.DisplayString = this._urlValue;
            }
            info.PreventInputSpaces = true;
            info.IsRequired = true;
            info.DisplayHint = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.UrlEndpointHint);
            info.AccessibilityName = "textField_UrlEndpoint";
        }

        private void SetupConnectionMode(RPEditorSettingsInfo info)
        {
            info.DisplayString = this._currentConnectionMode;
            info.AccessibilityName = "picker_ConnectionMode";
        }
    }
}
