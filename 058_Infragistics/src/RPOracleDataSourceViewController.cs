/*
 * Provides the Oracle connection screen: OracleUI maps the Oracle provider key to
 * RPOracleDataSourceViewController. That controller extends the SQL data source form with a
 * connection-mode picker (SID or Service) and one text field whose meaning follows the mode. The
 * mode is read from the data source's properties and kept in _currentConnectionMode, while
 * _currentSidService holds the last stored text so unchanged input is ignored. Each edit stores at
 * most one of the SID and service properties, removes the other, notifies the base class and
 * re-runs ShouldEnableCredentialsPicker, which needs a host plus a non-empty SID or service.
 */
using System;
using CoreGraphics;
using Foundation;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using UIKit;


namespace Infragistics
{
    public class OracleUI : RVDatabaseUI
    {
        public OracleUI(string contextId) : base(contextId)
        {
        }

        public override ViewControllerBase DataSourceViewController(BaseDataSource datasource, bool isEditing, ObjectBlock onCompleted)
        {
            return new RPOracleDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
        }

        protected override string ProviderKey
        {
            get
            {
                return ProviderKeys.OracleProviderKey;
			}
		}
	}

    public class RPOracleDataSourceViewController : RPSqlDataSourceViewController
	{




        /// <summary>
        /// SID and SERVICE serve both as picker labels and as mode values; SERVICE_HINT labels the
        /// field in service mode.
        /// </summary>
        private const string SID = "SID";
        private const string SERVICE = "Service";
        private const string SERVICE_HINT = "Service Name";

        /// <summary>
        /// Either SID or SERVICE; set by the constructor and changed only through the picker.
        /// </summary>
        private string _currentConnectionMode;
        /// <summary>
        /// Last value written to the data source; null after a mode change or a cleared field.
        /// </summary>
        private string _currentSidService = "";
        public RPOracleDataSourceViewController(string contextId, BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted) : base(contextId, dataSource, isEditing, onCompleted)
        {
            // A stored service name selects service mode; otherwise SID is used, including for a
            // new source.
            _currentConnectionMode = SID;
            if (_dataSource.Properties.ContainsKey(EngineConstants.ServicePropertyName))
            {
                _currentConnectionMode = SERVICE;
            }
        }

        public override string HeaderTitle
        {
            get
            {
                // The title depends on whether an existing source is being edited or a new one
                // added.
                return NativeEMLocalizeUtil.Localize(_isEditing ? EMLocalizationKeys.EditOracle : EMLocalizationKeys.AddNewOracle);
            }
        }

        public override string HeaderSubTitle
        {
            get
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ConfigureUrlEndpoint);
            }
        }

        protected override string GetPortHint()
        {
            // Returned to the base SQL form as the port hint.
            return "1521";
        }

        protected override bool ShouldEnableCredentialsPicker()
        {
            // Example: host "db" with SID "" and service "orcl" enables the picker, while host ""
            // or two empty identifiers disable it; a missing host property returns false without
            // reading anything.
            if (_dataSource.Properties.ContainsKey(EngineConstants.HostPropertyName) &&
               (_dataSource.Properties.ContainsKey(EngineConstants.SidPropertyName) ||
               _dataSource.Properties.ContainsKey(EngineConstants.ServicePropertyName)))
            {
                string host = (string)_dataSource.Properties.GetObjectValue(EngineConstants.HostPropertyName);
                string sid = "";
                if (_dataSource.Properties.ContainsKey(EngineConstants.SidPropertyName))
                {
                    sid = (string)_dataSource.Properties.GetObjectValue(EngineConstants.SidPropertyName);
                }
                string service = "";
                if (_dataSource.Properties.ContainsKey(EngineConstants.ServicePropertyName))
                {
                    service = (string)_dataSource.Properties.GetObjectValue(EngineConstants.ServicePropertyName);
                }
                return host != null && !host.Equals("") && ((sid != null && !sid.Equals("")) || (service != null && !service.Equals("")));
            }
            return false;
        }

        protected override void SetChildrenItems(CPList items)
        {
            // The Oracle rows are added after the base SQL rows.
            base.SetChildrenItems(items);

            RPEditorSettingsInfo connectionMode = RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.ConnectionMode,
                                                                     "",
                                                                     RPEditorSettingsDisplayValueType.String,
                                                                     (i) =>
                                                                     {
                                                                         ShowConnectionList((RPEditorSettingsBaseCell)i);
                                                                     },
                                                                     (i) =>
                                                                     {
                                                                         SetupConnectionMode((RPEditorSettingsInfo)i);
                                                                     });
            items.Add(connectionMode);

             RPEditorSettingsInfo sidService = RPEditorSettingsInfo.CreateProperty("SidService",
                                                                     "",
                                                                     RPEditorSettingsDisplayValueType.TextInput,
                                                                     (i) =>
                                                                     {
                                                                         UserUpdatedSidService((RPEditorSettingsInfo)i);
                                                                     },
                                                                     (i) =>
                                                                     {
                                                                         SetupSidService((RPEditorSettingsInfo)i);
                                                                     });
            items.Add(sidService); 
        }

        private void SetupConnectionMode(RPEditorSettingsInfo info)
        {
            info.DisplayString = _currentConnectionMode;
            info.AccessibilityName = "picker_ConnectionMode";
        }

        private void ShowConnectionList(RPEditorSettingsBaseCell cell)
        {
            CPList items = new CPList();
            // Both modes are offered each time, and CreateItemForConnectionMode marks the current
            // one as selected.
            items.Add(CreateItemForConnectionMode(SID, cell.CurrentHeight));
            items.Add(CreateItemForConnectionMode(SERVICE, cell.CurrentHeight));
            cell.ShowCellPopup(items);
            
        }

        private CPPopupListItem CreateItemForConnectionMode(string connectionMode, double height)
        {
            CancellableObjectBlock changeBlock = new CancellableObjectBlock((c) =>
            {
                UserUpdatedConnectionMode((string)c);
                return true;
            });
            return new CPPopupListItem(ContextId, null, 0, connectionMode, _currentConnectionMode == connectionMode, connectionMode, changeBlock);
        }

        private void UserUpdatedConnectionMode(string value)
        {
            // Picking the current mode again does nothing.
            if(_currentConnectionMode == value)
            {
                return;
            }

            // A new mode discards the typed value and both stored identifiers, so an SID is never
            // kept as a service name or the other way round.
            _currentConnectionMode = value;
            _currentSidService = null;
            _dataSource.Properties.RemoveKey(EngineConstants.ServicePropertyName);
            _dataSource.Properties.RemoveKey(EngineConstants.SidPropertyName);


            DataSourceServerSettingsChanged();
            // With both identifiers removed, ShouldEnableCredentialsPicker returns false, so the
            // picker stays off until a new value is typed.
            ToggleCredentialsPicker(ShouldEnableCredentialsPicker(), null);
        }

        private void UserUpdatedSidService(RPEditorSettingsInfo info)
        {
            // An empty field clears both stored identifiers only if a value was stored before.
            if (CPStringUtility.IsNullOrEmpty(info.DisplayString))
            {
                if (!CPStringUtility.IsNullOrEmpty(_currentSidService))
                {
                    _dataSource.Properties.RemoveKey(EngineConstants.ServicePropertyName);
                    _dataSource.Properties.RemoveKey(EngineConstants.SidPropertyName);
                    _currentSidService = null;
                }
            }
            else if(!info.DisplayString.Equals(_currentSidService))
            {
                _currentSidService = info.DisplayString;
                if (_currentConnectionMode.Equals(SID))
                {
                    _dataSource.Properties.SetObjectValue(EngineConstants.SidPropertyName, _currentSidService);
                    _dataSource.Properties.RemoveKey(EngineConstants.ServicePropertyName);
                }
                else if(_currentConnectionMode.Equals(SERVICE))
                {
                    _dataSource.Properties.SetObjectValue(EngineConstants.ServicePropertyName, _currentSidService);
                    _dataSource.Properties.RemoveKey(EngineConstants.SidPropertyName);
                }
            }

            // The base is notified and the picker re-checked even when the text did not change.
            DataSourceServerSettingsChanged();
            ToggleCredentialsPicker(ShouldEnableCredentialsPicker(), info);
        }

        private void SetupSidService(RPEditorSettingsInfo info)
        {
            string key;
            // The field's label, hint and stored key all follow the mode: SID mode reads the SID
            // property, service mode the service property.
            if (_currentConnectionMode.Equals(SID))
            {
                info.DisplayNameLocalizationKey = SID;
                info.DisplayHint = SID;
                key = EngineConstants.SidPropertyName;
            }
            else{
                info.DisplayNameLocalizationKey = SERVICE_HINT;
                info.DisplayHint = SERVICE_HINT;
                key = EngineConstants.ServicePropertyName;
            }


            // A stored value is loaded into the field and remembered, so typing the same text
            // again is not treated as a change.
            if (_dataSource.Properties.ContainsKey(key))
            {
                _currentSidService = (string)_dataSource.Properties.GetObjectValue(key);
                info.DisplayString = _currentSidService;
            }
            info.IsRequired = true;
            info.AccessibilityName = "textField_DataSourceSidService";
        }

        protected override void OpenHelp()
        {
            RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.Oracle);
        }
    }
}
