/*
 * Drives the settings screen for a SQL-style data source. The screen holds host and port inputs, a
 * credentials picker inherited from the base controller, and a database picker filled from the
 * metadata service. Editing the host or port writes straight into DataSource.Properties, and
 * DataSourceServerSettingsChanged then drops any loaded database list and selection, so the list
 * has to be fetched again. The fetch row calls GetDatabasesAndVerifyAccount, which re-verifies the
 * account when the server changed; GetDatabases then loads the metadata root and its children and
 * hands them to SetDatabases. SetSubSectionItems turns that list into radio rows filtered by the
 * search text arriving through FilterSubItemsBlock, and picking a row sets SelectedMetadataItem.
 */
using System;

using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics
{
    public class RPSqlDataSourceViewController : RPBaseDataSourceViewController
    {
        /// <summary>
        /// Built for a single verification run and set back to null in that run's callback,
        /// whatever the outcome.
        /// </summary>
        SelectCredentialsForDatasource _credentialsModel;

        /// <summary>
        /// Handed to SqlDataSourceDSH, whose section header search box calls it with the typed
        /// text, which then reaches FilterSubItems.
        /// </summary>
        protected ObjectBlock FilterSubItemsBlock;
        /// <summary>
        /// Only its SectionIndex is read, in SetDatabases, to decide whether to scroll after the
        /// list loads.
        /// </summary>
        CPCellPath _filterCellPath;

        /// <summary>
        /// True once SetDatabases has stored a fetched list, and reset by
        /// DataSourceServerSettingsChanged. Together with _dbItems it decides whether the section
        /// shows the fetch row or the database rows.
        /// </summary>
        protected bool _loadedDbItems;
        /// <summary>
        /// When true, the next fetch verifies the account before listing databases. It is set when
        /// server settings change while an account exists, and cleared when new credentials arrive.
        /// </summary>
        protected bool _updateAccount;
        /// <summary>
        /// Created lazily and then reused, so its disabled state and label survive grid refreshes.
        /// </summary>
        RPEditorSettingsInfo _getDbItemsActionInfo;
        protected CPList _dbItems;

        protected MetadataItem _selectedMetadataItem;

        /// <summary>
        /// Records whether this controller has a progress overlay up, so ShowProgress can close it
        /// before opening another.
        /// </summary>
        protected bool _progressVisible;
        /// <summary>
        /// Set by the cancel buttons. Async callbacks check it so that late results are dropped,
        /// and each flow resets it once it has been seen.
        /// </summary>
        bool _progressCancelled;
        /// <summary>
        /// Handle of the pending children request, used to cancel it and to ignore its callbacks
        /// after cancellation.
        /// </summary>
        TaskHandle _getChildrenRequest;

        public RPSqlDataSourceViewController(string contextId, BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted)
          : base(contextId, dataSource, isEditing, onCompleted)
        {
            FilterSubItemsBlock = new ObjectBlock((o) => FilterSubItems((string)o));
            _filterCellPath = new CPCellPath(CPGridView.CPGRIDVIEWCELL_SECTION_HEADER_ROW_INDEX, 1, 0);
        }

        #region DB Picker
        public virtual string GetDbPropertyName()
        {
            return EngineConstants.DatabasePropertyName;
        }

        /// <summary>
        /// The setter persists the choice. A non-null item's Id is stored under GetDbPropertyName,
        /// its name becomes the description and Done is enabled. Null clears the property and
        /// disables Done.
        /// </summary>
        public virtual MetadataItem SelectedMetadataItem
        {
            get
            {
                return _selectedMetadataItem;
            }

            set
            {
                _selectedMetadataItem = value;

                if( _selectedMetadataItem == null )
                {
                    DataSource.Properties.SetObjectValue(GetDbPropertyName(), null);
                    DisableDone();
                }
                else
                {
                    DataSource.Properties.SetObjectValue(GetDbPropertyName(), _selectedMetadataItem.Id);
                    UpdateDescription(_selectedMetadataItem.DisplayName);
                    EnableDone();
                }
            }
        }

        protected override DataSourceBaseDSH GetDataSourceDSH()
        {
            return new SqlDataSourceDSH(ContextId, FilterSubItemsBlock);
        }

        protected void HideProgress()
        {
            _progressVisible = false;
            ProgressHelper.HideProgress(View, false);
        }

        protected void ProgressCanceled()
        {
            _progressCancelled = true;
            HideProgress();
        }

        /// <summary>
        /// Any overlay already shown is closed first so that only one is up; cancelled runs when
        /// the user taps cancel.
        /// </summary>
        protected void ShowProgress( string message, ExecutionBlock cancelled )
        {
            if( _progressVisible )
            {
                HideProgress();
            }
            _progressVisible = true;

            ProgressHelper.ShowProgress(View, message, cancelled, true, true);
        }

        /// <summary>
        /// If server settings changed while an account was set, the account is verified against
        /// them first; otherwise databases are listed right away. On failed verification an alert
        /// shows the error's message, or a generic one when it has none, and no list is fetched.
        /// </summary>
        protected void GetDatabasesAndVerifyAccount()
        {
            if( _updateAccount )
            {
                _credentialsModel = CreateCredentialModel( DataSource );
                _credentialsModel.AccountMetadata = _account;

                ShowProgress(NativeEMLocalizeUtil.Localize( EMLocalizationKeys.VerifyingCredentials ), new ExecutionBlock( ()=>
                {
                    ProgressCanceled();
                } ));

                // HideProgress runs before the flag check, so the overlay closes whether or not
                // the user cancelled. A cancelled run only resets the flag, so the next run starts
                // clean.
                _credentialsModel.VerifyAndSetAccount(_account, (ObjectBlock)( (p)=>
                 {
                     HideProgress();

                     if( !_progressCancelled )
                     {
                         ModelResult result = (ModelResult)p;
                         if( ModelResult.Success.Equals( result.Status ) )
                         {
                             GetDatabases();
                         }
                         else
                         {
                             string message = result.GetMessageFromError();
                             if( message == null )
                             {
                                 message = NativeEMLocalizeUtil.Localize( EMLocalizationKeys.FailedSetAccount );
                             }
                             CPPopupManager.AlertRich( View, NativeEMLocalizeUtil.Localize( EMLocalizationKeys.AccountVerificationFailed ), message, null, NativeEMLocalizeUtil.Localize( EMLocalizationKeys.Ok ), null, null );
                         }
                     }
                     else
                     {
                         _progressCancelled = false;
                     }

                     _credentialsModel = null;
                 } ) );                
            }
            else
            {
                GetDatabases();
            }
        }

        /// <summary>
        /// Two-step fetch: the root item is loaded first, and its children are the databases.
        /// Cancelling sets _progressCancelled and also cancels the children request if it has
        /// already been issued.
        /// </summary>
        protected virtual void GetDatabases()
        {
            _progressCancelled = false;
            ShowProgress(NativeEMLocalizeUtil.Localize( GetDbLoadingLocalizationKey() ), new ExecutionBlock(()=>
            {
                CancelRequest();
            } ));

            MetadataClient.GetRoot(DataSource,  (ObjectBlock)
            ((metadata ) =>
            {
                // If the user cancelled while the root was loading, children are never requested.
                // The flag is reset after either branch.
                if( !_progressCancelled )
                {
                    MetadataItem root = (MetadataItem)metadata;
                    _getChildrenRequest = MetadataClient.GetChildren(DataSource, root, (ObjectBlock)
                    (( items )=>
                    {
                        // A cancelled handle means the user gave up, and CancelRequest has already
                        // hidden the overlay, so the result is ignored. A null handle lets the
                        // result through.
                        if( _getChildrenRequest == null || !_getChildrenRequest.IsCancelled )
                        {
                            _getChildrenRequest = null;
                            SetDatabases( (CPList)items );
                            HideProgress();
                        }
                    }),
                    (ObjectBlock)
                    (( e )=>
                    {
                        if( _getChildrenRequest == null || !_getChildrenRequest.IsCancelled )
                        {
                            _getChildrenRequest = null;
                            HideProgress();
                            CPPopupManager.AlertRich( View, NativeEMLocalizeUtil.Localize( EMLocalizationKeys.Error ), ((ReportPlusError)e).ErrorMessage , null, NativeEMLocalizeUtil.Localize( EMLocalizationKeys.Ok ), null, null  );
                        }
                    } ));
                }
                _progressCancelled = false;
            }), null);
        }

        /// <summary>
        /// The new credentials come straight from the picker, so verification is skipped and the
        /// list is fetched directly.
        /// </summary>
        protected override void CredentialsRecieved()
        {
            _updateAccount = false;
            GetDatabases();
        }

        void CancelRequest()
        {
            ProgressCanceled();
            if( _getChildrenRequest != null )
            {
                _getChildrenRequest.Cancel();
            }
        }

        /// <summary>
        /// Attaches the controller's data source to the chosen item before passing it on. The
        /// handler receives null when nothing is selected.
        /// </summary>
        protected override void GetMetadataItem(ObjectBlock successHandler)
        {
            if( SelectedMetadataItem != null )
            {
                SelectedMetadataItem.DataSource = _dataSource;
            }
            successHandler.Invoke( SelectedMetadataItem );
        }

        string _filterText;
        /// <summary>
        /// Stores the search text and rebuilds the whole grid so that SetSubSectionItems applies
        /// the filter.
        /// </summary>
        void FilterSubItems(string filterText)
        {
            _filterText = filterText;
            RefreshData(null);
        }

        protected virtual string GetDbLocalizationKey()
        {
            return EMLocalizationKeys.GetDatabases;
        }

        protected virtual string GetDbLoadingLocalizationKey()
        {
            return EMLocalizationKeys.LoadingDatabases;
        }

        /// <summary>
        /// Subclasses return true to show _dbItems as soon as it is set, without waiting for a
        /// fetch.
        /// </summary>
        protected virtual bool SkipGetDatabases()
        {
            return false;
        }

        /// <summary>
        /// Fills the database section with one of three contents: the fetch row while a fetch is
        /// needed or no list exists, else one radio row per item that matches the filter, else an
        /// empty-state placeholder when the list is empty. Example: SkipGetDatabases false,
        /// _loadedDbItems true and 3 items gives 3 radio rows. If items exist but none match the
        /// filter, the section gets no rows at all.
        /// </summary>
        protected override void SetSubSectionItems(CPList items)
        {
            if( ( SkipGetDatabases() == false && _loadedDbItems == false ) || _dbItems == null )
            {
                if( _getDbItemsActionInfo == null )
                {
                    _getDbItemsActionInfo = RPEditorSettingsInfo.CreateProperty( null, DatabaseSectionTitle, RPEditorSettingsDisplayValueType.Action, (info) =>
                    {
                        GetDatabasesAndVerifyAccount();
                    }, (info) =>
                    {

                    } );
                    _getDbItemsActionInfo.DisplayNameLocalizationKey = GetDbLocalizationKey();
                    // The row starts disabled; DataSourceServerSettingsChanged enables it once an
                    // account and a non-empty host both exist.
                    _getDbItemsActionInfo.IsDisabled = true;
                }
                items.Add( _getDbItemsActionInfo );
            }
            else
            {
                if( _dbItems != null && _dbItems.Count > 0 )
                {
                    for( int i = 0; i < _dbItems.Count; ++i )
                    {
                        MetadataItem metadataItem = (MetadataItem)_dbItems[i];
                        // A null filter keeps every item. The display name is lowercased before
                        // the substring test, while the filter text is used as given.
                        if( _filterText == null || NativeStringUtility.Contains(metadataItem.DisplayName.ToLowerInvariant(), _filterText ) )
                        {
                            RPEditorSettingsInfo dbInfo = RPEditorSettingsInfo.CreateProperty( metadataItem.DisplayName, DatabaseSectionTitle, RPEditorSettingsDisplayValueType.Radial, (info) =>
                            {
                                RPEditorSettingsInfo inf = (RPEditorSettingsInfo)info;
                                DatabaseItemSelected(inf, (MetadataItem)inf.DisplayObject);
                            }, (info) =>
                            {
                                RPEditorSettingsInfo inf = (RPEditorSettingsInfo)info;
                                SetupDatabaseItem( inf, (MetadataItem)inf.DisplayObject); });
                            // The item rides on the row so that both callbacks can recover it from
                            // the info.
                            dbInfo.DisplayObject = metadataItem;
                            items.Add(dbInfo);
                        }
                    }
                }
                else
                {
                    // The placeholder has no actions; it only shows localized text on the theme
                    // background.
                    RPEditorSettingsInfo searchPlaceholder = RPEditorSettingsInfo.CreateProperty( "EmptyState", DatabaseSectionTitle, RPEditorSettingsDisplayValueType.EmptyState, (info) =>
                    {

                    }, (info) =>
                    {
                    } );
                    searchPlaceholder.DisplayString = NativeEMLocalizeUtil.Localize( NoDatabasesFoundKey );
                    searchPlaceholder.DisplaySubString = NativeEMLocalizeUtil.Localize( NoDatabasesFoundSubtitleKey );
                    searchPlaceholder.BackgroundColor = ColorUtility.ConvertToInt( CurrentTheme.MainBackgroundColor.Native );
                    items.Add( searchPlaceholder );
                }
            }
        }

        protected virtual string NoDatabasesFoundKey
        {
            get
            {
                return EMLocalizationKeys.SQLNoDatabasesFound;
            }
        }

        protected virtual string NoDatabasesFoundSubtitleKey
        {
            get
            {
                return EMLocalizationKeys.SQLNoDatabasesFoundSubtitle;
            }
        }

        protected virtual void DatabaseItemSelected(RPEditorSettingsInfo info, MetadataItem metadataItem)
        {
            // An unchanged item is not re-assigned, which avoids rewriting the property and
            // description. The row is refreshed either way so its radio state redraws.
            if( SelectedMetadataItem != metadataItem )
            {
                SelectedMetadataItem = metadataItem;
            }
            RefreshData(info);
        }

        void SetupDatabaseItem(RPEditorSettingsInfo info, MetadataItem metadataItem)
        {
            // Reference comparison: the row shows as selected only for the exact object in
            // SelectedMetadataItem, which SetDatabases swaps for the matching item from the new
            // list.
            info.DisplayBool = metadataItem == SelectedMetadataItem;
            info.TitleIcon = GetDatabaseItemIcon;
            info.DisableCapturesTab = true;

            if( metadataItem != null && metadataItem.DisplayName != null )
            {
                info.AccessibilityName = "cell_dataSet_" + metadataItem.DisplayName;
            }
        }

        protected virtual PathIcon GetDatabaseItemIcon
        {
            get
            {
                return EMIcons.Icons().GetDatasourceIcon();
            }
        }

        /// <summary>
        /// Restores the selection into a freshly loaded list. The id comes from the current
        /// selection, else from the stored property. Example: stored id "x" with an item whose Id
        /// is "x" selects that item and enables Done; if "x" is absent, the selection is cleared
        /// and Done is disabled. With no id, the selection is left untouched.
        /// </summary>
        protected void SetDatabases( CPList items )
        {
            string dbId = null;
            if( SelectedMetadataItem != null )
            {
                dbId = SelectedMetadataItem.Id;
            }
            else if( DataSource.Properties.ContainsKey( GetDbPropertyName() ) )
            {
                dbId = (string)DataSource.Properties.GetObjectValue(GetDbPropertyName());
            }

            if( dbId != null )
            {
                bool found = false;
                for( int i = 0; i < items.Count; ++i )
                {
                    MetadataItem item = (MetadataItem)items[i];
                    if( item.Id == dbId )
                    {
                        SelectedMetadataItem = item;
                        found = true;
                        break;
                    }
                }
                if( !found )
                {
                    SelectedMetadataItem = null;
                }
            }

            _dbItems = items;
            _loadedDbItems = true;

            RefreshData( null );

            // After the refresh, if the header section key resolves, the grid scrolls with
            // animation so that the row above the credentials setting sits at the top inset.
            if( _dsh.ResolveSectionKey( _filterCellPath.SectionIndex ) != null )
            {
                _grid.ScrollTo( 0, _grid.GetYForCell( _rowIndexCredentialsSetting-1, 0 ) - _grid.TopInset, CurrentTheme.AnimationDuration, null );
            }
        }

        public override string HeaderTitle
        {
            get
            {
                return NativeEMLocalizeUtil.Localize( _isEditing ? EMLocalizationKeys.EditSQL : EMLocalizationKeys.AddNewSQL );
            }
        }

        public override string HeaderSubTitle
        {
            get
            {
                return NativeEMLocalizeUtil.Localize( EMLocalizationKeys.ConfigureDbConnection);
            }
        }

        protected virtual string DatabaseSectionTitle
        {
            get
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SqlDatabase);
            }
        }
        #endregion

        #region Server and Port pickers
        /// <summary>
        /// Host and port rows are appended after the base rows, and each can be removed by a
        /// subclass override.
        /// </summary>
        protected override void SetChildrenItems(CPList items)
        {
            base.SetChildrenItems(items);

            if( HasHostProperty )
            {
                RPEditorSettingsInfo hostInfo = RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.SqlHost, "", RPEditorSettingsDisplayValueType.TextInput, (i) => { UserUpdatedHost((RPEditorSettingsInfo)i); }, (i) => { SetupHost((RPEditorSettingsInfo)i); });
                hostInfo.UseAutoCorrect = NativeNullableUtility.WrapBool( false );
                items.Add(hostInfo);
            }

            if( HasPortProperty )
            {
                RPEditorSettingsInfo portInfo = RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.SqlPort, "", RPEditorSettingsDisplayValueType.Numeric, (i) => { UserUpdatedPort((RPEditorSettingsInfo)i); }, (i) => { SetupPort((RPEditorSettingsInfo)i); });
                items.Add(portInfo);
            }
        }

        protected virtual bool HasHostProperty
        {
            get
            {
                return true;
            }
        }

        protected virtual bool HasPortProperty
        {
            get
            {
                return true;
            }
        }


        protected string _hostValue;
        /// <summary>
        /// Only a real change counts. Clearing a non-empty host removes the property and drops the
        /// list, a new non-empty value is stored, and retyping the same value does nothing.
        /// Example: "db1" to "" removes the key, while "" to "" is a no-op.
        /// </summary>
        void UserUpdatedHost(RPEditorSettingsInfo info)
        {
            bool updated = false;
            if( info.DisplayString == null || info.DisplayString.Equals("") )
            {
                if( _hostValue != null && !_hostValue.Equals("") )
                {
                    _dataSource.Properties.RemoveKey( EngineConstants.HostPropertyName );
                    _hostValue = null;
                    _dbItems = null;
                    updated = true;
                }
            }
            else if( !info.DisplayString.Equals( _hostValue ) )
            {
                _dataSource.Properties.SetObjectValue( EngineConstants.HostPropertyName, info.DisplayString );
                _hostValue = info.DisplayString;
                updated = true;
            }

            if( updated )
            {
                ToggleCredentialsPicker( ShouldEnableCredentialsPicker(), info);
                DataSourceServerSettingsChanged();
            }
        }

        /// <summary>
        /// Resets everything that depends on the server: the list, the selection and the stored
        /// database id. If an account is set, the next fetch re-verifies it.
        /// </summary>
        protected virtual void DataSourceServerSettingsChanged()
        {
            // Captured before the reset. If the database list was showing, the section layout
            // changes and the whole grid is rebuilt; otherwise only the fetch row is refreshed.
            bool reloadGrid = _loadedDbItems;

            _updateAccount = _account != null;

            _loadedDbItems = false;
            _dbItems = null;            
            // Requires SetSubSectionItems to have built the fetch row already. The row is enabled
            // only when there is both an account and a non-empty host.
            _getDbItemsActionInfo.IsDisabled = _account == null || ShouldEnableCredentialsPicker() == false;
            _getDbItemsActionInfo.DisplayNameLocalizationKey = GetDbLocalizationKey();

            SelectedMetadataItem = null;

            DataSource.Properties.SetObjectValue( GetDbPropertyName(), null );

            if( reloadGrid )
            {
                RefreshData( null );
            }
            else
            {                
                RefreshData( _getDbItemsActionInfo );
            }
        }

        /// <summary>
        /// Loads the stored host into _hostValue and into the field, using "" when unset, so that
        /// later edits are compared against it.
        /// </summary>
        void SetupHost(RPEditorSettingsInfo info)
        {
            _hostValue = "";
            object value = _dataSource.Properties.GetObjectValue(EngineConstants.HostPropertyName);
            if( value != null )
            {
                _hostValue = (string)(value);
            }

            info.DisplayString = _hostValue;
            info.PreventInputSpaces = true;
            info.IsRequired = true;
            info.DisplayHint = NativeEMLocalizeUtil.Localize( EMLocalizationKeys.SqlHostHint );
            info.AccessibilityName = "textField_DataSourceHost";
        }

        /// <summary>
        /// A null input removes any stored port. Otherwise the input is compared, as a double, with
        /// the stored int and then written after ToInt conversion, with -1 as the fallback.
        /// Example: stored 1433 and typed 1433 means no reset, while typed 1434 triggers one. The
        /// row is refreshed every time.
        /// </summary>
        void UserUpdatedPort(RPEditorSettingsInfo info)
        {
            bool updated = false;
            if( info.DisplayNumeric == null)
            {
                if( _dataSource.Properties.ContainsKey( EngineConstants.PortPropertyName ) )
                {
                    updated = true;
                    _dataSource.Properties.RemoveKey(EngineConstants.PortPropertyName);
                }
            }
            else
            {
                if( _dataSource.Properties.ContainsKey( EngineConstants.PortPropertyName ) )
                {
                    updated = !info.DisplayNumeric.Equals( (double)_dataSource.Properties.GetIntValue( EngineConstants.PortPropertyName ) );
                }
                else
                {
                    updated = true;
                }

                _dataSource.Properties.SetObjectValue(EngineConstants.PortPropertyName, Infragistics.ReportPlus.DataLayer.NativeDataLayerUtility.ToInt(info.DisplayNumeric, -1));
            }

            if( updated )
            {
                DataSourceServerSettingsChanged();
            }

            RefreshData(info);
        }

        void SetupPort(RPEditorSettingsInfo info)
        {
            // Ports of 0 or less, including the -1 fallback, leave the field empty so the hint
            // shows.
            int port = _dataSource.Properties.ContainsKey( EngineConstants.PortPropertyName ) ? _dataSource.Properties.GetIntValue( EngineConstants.PortPropertyName ) : -1;
            if( port > 0 )
            {
                info.DisplayNumeric = port;
            }

            info.DisplayHint = GetPortHint(); ;
            info.AccessibilityName = "textField_DataSourcePort";
        }

        protected virtual string GetPortHint()
        {
            return "1433";
        }

        /// <summary>
        /// True only when the host property holds a non-empty string.
        /// </summary>
        protected override bool ShouldEnableCredentialsPicker()
        {
            if( _dataSource.Properties.ContainsKey( EngineConstants.HostPropertyName ) )
            {
                string hostName = (string)(_dataSource.Properties.GetObjectValue(EngineConstants.HostPropertyName));
                return hostName != null && hostName != "";
            }
            return false;
        }
        #endregion

        protected override void OpenHelp()
        {            
            // The help page is chosen by provider string; anything other than "ANALYSISSERVICES"
            // opens the SQL help.
            if( DataSource.Provider == "ANALYSISSERVICES" )
            {
                RVUtility.Utility(ContextId).OpenHelpUrl( RVHelpConstants.AnalysisServices);
            }
            else
            {
                RVUtility.Utility(ContextId).OpenHelpUrl( RVHelpConstants.MicrosoftSQL);
            }
        }
    }
}
