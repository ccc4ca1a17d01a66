namespace Infragistics {
    
    
    /// <summary>
    /// View controller used for representing set of cubes / catalog to pick
    /// </summary>
    public class RPSSASMetadataBrowserViewController : RPBaseMetadataBrowserViewController, CPGridViewCellSetupDelegate {
        
        /// <summary>
        /// the metadata item currently selected in the grid view for this SSAS datasource
        /// </summary>
        private Infragistics.ReportPlus.DataLayer.Api.MetadataItem _selectedMetadataItem;
        
        /// <summary>
        /// collection of cubes 
        /// </summary>
        private CPList _cubes = new CPList();
        
        /// <summary>
        /// Create a view controller
        /// </summary>
        /// <param name="dataClientFactory">client to use for loading dependencies</param>
        /// <param name="contextId">the context</param>
        /// <param name="dataSource">datasource</param>
        /// <param name="metadataItem">the selected metadata item</param>
        /// <param name="isEditing">is it used for editing</param>
        /// <param name="dataSourceItemSelected">a block to be executed once the datasetitem is selected</param>
        /// <param name="changeDataSourceClicked">a block to be executed when the user selects the change data source button</param>
        public RPSSASMetadataBrowserViewController(IDataClientFactory dataClientFactory, string contextId, Infragistics.ReportPlus.DashboardModel.BaseDataSource dataSource, Infragistics.ReportPlus.DataLayer.Api.MetadataItem metadataItem, bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock changeDataSourceClicked) : 
                base(dataClientFactory, contextId, dataSource, metadataItem, isEditing, dataSourceItemSelected, changeDataSourceClicked) {
        }
        
        /// <summary>
        /// set the metadata item that is selected
        /// </summary>
        /// <value>selected mete data item</value>
        public Infragistics.ReportPlus.DataLayer.Api.MetadataItem SelectedMetadataItem {
            get {
                return _selectedMetadataItem;
            }
            set {
                _selectedMetadataItem = value;
                // Done is enabled exactly when a metadata item is selected; setting null disables
                // it again.
                if ((_selectedMetadataItem == null)) {
                    DisableDone();
                }
                else {
                    EnableDone();
                }
            }
        }
        
        /// <summary>
        /// get the preview title
        /// </summary>
        /// <value>the preview title</value>
        public override string PreviewTitle {
            get {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PreviewData);
            }
        }
        
        /// <summary>
        /// get the preview title icon
        /// </summary>
        /// <value>the preview title icon</value>
        public override Infragistics.PathIcon PreviewTitleIcon {
            get {
                return EMContentIcons.Icons().GetDataTableIcon();
            }
        }
        
        /// <summary>
        /// Gets back the meta data browser
        /// </summary>
        /// <returns>data source handler object</returns>
        protected override MetadataBrowserBaseDSH GetMetadataBrowserDSH() {
            return new RPCubesListMetadataBrowserDSH(new CPGridViewColumnDefinition(this.ContextId, this, new CreateNewCellBlock(delegate(string identifier) {
                return this.CreateCell(identifier);
            })), this.MetadataItem, this.ResourceSource, null, this._changeDataSourceClicked, this.MetadataFilteredBlock);
        }
        
        /// <summary>
        /// View appearing event
        /// </summary>
        /// <param name="animated">whether the appearance is animated</param>
        public override void ViewDidAppear(bool animated) {
            base.ViewDidAppear(animated);
            // Cubes are loaded only the first time the view appears with an empty list, so
            // returning to this screen does not request them again; a load that returned nothing
            // is retried on the next appearance.
            if ((this._cubes.Count == 0)) {
                this.LoadCubes();
            }
        }
        
        /// <summary>
        /// get the screen title
        /// </summary>
        /// <value>the screen's title</value>
        public override string ScreenTitle {
            get {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SetupDatabase);
            }
        }
        
        /// <summary>
        /// Gets the catalog name
        /// </summary>
        /// <returns>catalog name</returns>
        /// <param name="ds">The datasource</param>
        /// <param name="dsItem">The datasource item</param>
        public static string GetCatalogName(Infragistics.ReportPlus.DashboardModel.BaseDataSource ds, Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem dsItem) {
            // The catalog name is looked up by three property names in turn: the SSAS catalog
            // property, then the database property, then the older "Catalog" key; the first
            // non-null value is returned.
            object catalogObj = GetObjectPropertyValue(ds, dsItem, Infragistics.ReportPlus.DataLayer.Engine.Util.EngineConstants.SSASCatalogPropertyName);
            if ((catalogObj == null)) {
                // look for Database
                catalogObj = GetObjectPropertyValue(ds, dsItem, Infragistics.ReportPlus.DataLayer.Engine.Util.EngineConstants.DatabasePropertyName);
            }
            if ((catalogObj == null)) {
                // look for old property - to support backward compatibility
                catalogObj = GetObjectPropertyValue(ds, dsItem, "Catalog");
            }
            // The cast expects the stored value to be a string; null is returned when none of the
            // keys are present.
            return ((string)(catalogObj));
        }
        
        /// <summary>
        /// Get the cube name
        /// </summary>
        /// <returns>cube name</returns>
        /// <param name="dsItem">datasource item containing the properties</param>
        public static string GetCubeName(Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem dsItem) {
            // Only the data source item is searched for the cube name, never the data source
            // itself.
            object cubeObj = GetObjectPropertyValue(null, dsItem, Infragistics.ReportPlus.DataLayer.Engine.Util.EngineConstants.SSASCubePropertyName);
            if ((cubeObj == null)) {
                // look for 'Cube' name - look for old property - to support backward compatibility
                cubeObj = GetObjectPropertyValue(null, dsItem, "Cube");
            }
            return ((string)(cubeObj));
        }
        
        private static object GetObjectPropertyValue(Infragistics.ReportPlus.DashboardModel.BaseDataSource ds, Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem dsItem, string propertyName) {
            // For each key the data source's own properties come before the item's, so a value on
            // the data source hides the same key on the item.
            if (((ds != null) 
                        && ds.Properties.ContainsKey(propertyName))) {
                return ds.Properties.GetObjectValue(propertyName);
            }
            if (((dsItem != null) 
                        && dsItem.Properties.ContainsKey(propertyName))) {
                return dsItem.Properties.GetObjectValue(propertyName);
            }
            // Null here stands for a missing key on both objects, and lets the callers fall back
            // to older property names.
            return null;
        }
        
        private void LoadCubes() {
            this.ShowInitLoadingProgress();
            // The request is kept in _currentDataRequest so the base controller can cancel it;
            // both callbacks check for cancellation so a late response does not touch a view that
            // has moved on.
            this._currentDataRequest = MetadataClient.GetChildren(this.MetadataItem.DataSource, this.MetadataItem, new ObjectBlock(delegate(object r) {
                // If we've been cancelled, discard the results
                if (this.IsRequestCancelled()) {
                    return;
                }
                ProgressHelper.HideProgress(this.View, false);
                this.ProcessDatabaseChildren(((CPList)(r)));
            }), new ObjectBlock(delegate(object e) {
                // If we've been cancelled, ignore the error
                if ((this.IsRequestCancelled() == false)) {
                    ProgressHelper.HideProgress(this.View, false);
                }
            }));
        }
        
        private void ProcessDatabaseChildren(CPList items) {
            ProgressHelper.HideProgress(this.View, false);
            for (int i = 0; (i < items.Count); i = (i + 1)) {
                Infragistics.ReportPlus.DataLayer.Api.MetadataItem item = ((Infragistics.ReportPlus.DataLayer.Api.MetadataItem)(items[i]));
                // Every child of the database must be a cube; on the first non-cube item an alert
                // is shown and the screen pops back once it is dismissed, keeping any cubes
                // already added in _cubes.
                if ((item.ItemType != SsasProviderModel.CubeItemType)) {
                    CPPopupManager.Alert(this.View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SSASNoCatalogSelected), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, new ObjectBlock(delegate(object o) {
                        this.NavigationController.PopViewController(true);
                    }));
                    return;
                }
                this._cubes.Add(item);
            }
            this.DisplayCubes();
        }
        
        /// <summary>
        /// Display the list of cubes
        /// </summary>
        public void DisplayCubes() {
            RPCubesListMetadataBrowserDSH datasourceHelper = ((RPCubesListMetadataBrowserDSH)(this._dsh));
            // The full cube list is kept in DataItems and the grid receives only its filtered
            // form, so changing the search can re-filter without reloading.
            this.DataItems = this._cubes;
            this._dsh.Data = ApplyItemsFilter(this.DataItems);
            this._grid.UpdateData(true);
        }
        
        private CPGridViewCellBase CreateCell(string identifier) {
            return new RPGridViewRadioButtonCell(this.ContextId, identifier);
        }
        
        /// <summary>
        /// Cell was clicked by the user
        /// </summary>
        /// <param name="cell">the selected cell</param>
        public void CellClicked(CPGridViewCellBase cell) {
            Infragistics.ReportPlus.DataLayer.Api.MetadataItem item = ((Infragistics.ReportPlus.DataLayer.Api.MetadataItem)(cell.Data));
            // Reselecting the same item skips the setter, so Done is not re-evaluated.
            if ((this.SelectedMetadataItem != item)) {
                this.SelectedMetadataItem = item;
            }
        }
        
        /// <summary>
        /// Setup the cell for display
        /// </summary>
        /// <param name="c">cell to setup</param>
        public void CellDataSet(CPGridViewCellBase c) {
            Infragistics.ReportPlus.DataLayer.Api.MetadataItem item = ((Infragistics.ReportPlus.DataLayer.Api.MetadataItem)(c.Data));
            RPGridViewRadioButtonCell cell = ((RPGridViewRadioButtonCell)(c));
            cell.TextLabel.SetText(item.DisplayName);
            // Selection uses reference equality, so the radio button is set only for the same
            // MetadataItem instance that was clicked.
            cell.SetSelected((item == this.SelectedMetadataItem), false);
            cell.SetIcon(EMIcons.Icons().GetCubeIcon());
            // An item without a display name gets no accessibility name, which avoids a name that
            // holds only the prefix.
            if ((item.DisplayName != null)) {
                UIUtility.SetAccessibilityName(cell, ("cell_metadataBrowser_" 
                                + item.DisplayName));
            }
            cell.SetOverflowVisiblity(false);
        }
        
        /// <summary>
        /// Get the datasource item selection from the list of items
        /// </summary>
        /// <returns>selected data source item</returns>
        protected override Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem GetSelectedDataSourceItem() {
            // With nothing picked, the item this browser was opened with is used, so Done returns
            // its data source item.
            Infragistics.ReportPlus.DataLayer.Api.MetadataItem metaDataItem = ((this.SelectedMetadataItem == null) 
                        ? this.MetadataItem : this.SelectedMetadataItem);
            return metaDataItem.DataSourceItem;
        }
        
        /// <summary>
        /// Gets back the data spec
        /// </summary>
        /// <returns>data spec</returns>
        protected override Infragistics.ReportPlus.DashboardModel.TabularDataSpec GetDataSpec() {
            return null;
        }
        
        /// <summary>
        /// grid asks for the overflow items of a cell
        /// </summary>
        /// <param name="cell">cell whose overflow items are requested</param>
        /// <returns>overflow items, none for this view</returns>
        public CPList CellResolveOverflowItems(CPGridViewCellBase cell) {
            return null;
        }
    }
    
    /// <summary>
    /// Metadata browser for the list of cubes
    /// </summary>
    public class RPCubesListMetadataBrowserDSH : MetadataBrowserBaseDSH {
        
        /// <summary>
        /// provide a column definition when the cube panel is displayed
        /// </summary>
        /// <param name="columnDefinition">cells used to visualize the string element</param>
        /// <param name="metadataItem">the metadata item to show children off</param>
        /// <param name="resourceSource">datasource</param>
        /// <param name="notificationDelegate">notification block</param>
        /// <param name="changeDataSourceClicked">change datasource block</param>
        /// <param name="searchChanged">datasource block for search change</param>
        public RPCubesListMetadataBrowserDSH(CPGridViewColumnDefinition columnDefinition, Infragistics.ReportPlus.DataLayer.Api.MetadataItem metadataItem, Infragistics.ReportPlus.DashboardModel.BaseDataSource resourceSource, CPObjectDelegate notificationDelegate, ExecutionBlock changeDataSourceClicked, ObjectBlock searchChanged) : 
                base(columnDefinition, metadataItem, resourceSource, notificationDelegate, changeDataSourceClicked, searchChanged) {
        }
        
        /// <summary>
        /// get the metadata browser cell
        /// </summary>
        /// <returns>cell that describes this meta data item</returns>
        public override MetadataBrowserCellBase GetMetadataBrowserCell() {
            // The description cell shows the parent metadata item's name as its title, with a
            // subtitle built from the resource data source.
            return new MetadataBrowserCellBase(this.ContextId, "descriptionCell", NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Cubes), null, this._metadataItem.DisplayName, RPDatasourceHelper.GetSubtitleForDataSource(this.ContextId, this._resourceSource), this._metadataItem.DataSource.Provider, this._resourceSource.Provider, null, this._metadataItem, this._resourceSource, null);
        }
        
        /// <summary>
        /// get the header cell for the specified section in the grid view
        /// </summary>
        /// <param name="gridView">grid view</param>
        /// <param name="section">section number. only one section supported.</param>
        /// <returns>header cell</returns>
        public override CPGridViewCellBase GetSectionHeaderCell(CPGridView gridView, int section) {
            // The cast relies on the base header cell being an RPMetadataViewSectionHeaderCell;
            // only the section text is changed.
            RPMetadataViewSectionHeaderCell cell = ((RPMetadataViewSectionHeaderCell)(base.GetSectionHeaderCell(gridView, section)));
            cell.SetSectionText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Cubes));
            return cell;
        }
    }
    
    /// <summary>
    /// User interface component when SSAS is selected during editor flow
    /// </summary>
    public class SSASUI : IProviderUI {
        
        /// <summary>
        /// the context of this view
        /// </summary>
        private string _contextId;

        public SSASUI(string contextId) {
            this._contextId = contextId;
        }
        
        /// <summary>
        /// context of this UI
        /// </summary>
        /// <value>contextID</value>
        public string ContextId {
            get {
                return this._contextId;
            }
        }
        
        /// <summary>
        /// get back the SSAS datasource view controller
        /// </summary>
        /// <param name="datasource">the datasource</param>
        /// <param name="isEditing">is it editing or not</param>
        /// <param name="onCompleted">on completion this block gets called</param>
        /// <returns>settings view controller</returns>
        public ViewControllerBase DataSourceViewController(Infragistics.ReportPlus.DashboardModel.BaseDataSource datasource, bool isEditing, ObjectBlock onCompleted) {
            return new RPSSASDataSourceViewController(this.ContextId, datasource, isEditing, onCompleted);
        }
        
        /// <summary>
        /// get back the metadata browser view controller
        /// </summary>
        /// <param name="dataClientFactory">client to use for loading dependencies</param>
        /// <param name="datasource">the datasource</param>
        /// <param name="metadataItem">metadata item to display</param>
        /// <param name="isEditing">edit mode</param>
        /// <param name="dataSourceItemSelected">datasource selection block</param>
        /// <param name="closeAndRefreshBlock">close and refresh block</param>
        /// <param name="changeDatasourceClicked">change datasource block</param>
        /// <param name="metadataBrowserBlock">metadata browser block</param>
        /// <returns>returns the view controller</returns>
        public RPViewControllerBase MetadataBrowserView(IDataClientFactory dataClientFactory, Infragistics.ReportPlus.DashboardModel.BaseDataSource datasource, Infragistics.ReportPlus.DataLayer.Api.MetadataItem metadataItem, bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock closeAndRefreshBlock, ExecutionBlock changeDatasourceClicked, ObjectBlock metadataBrowserBlock) {
            return new RPSSASMetadataBrowserViewController(dataClientFactory, this.ContextId, datasource, metadataItem, isEditing, dataSourceItemSelected, changeDatasourceClicked);
        }
    }
    
    /// <summary>
    /// Settings page for SSRS datasource
    /// </summary>
    public class RPSSRSDataSourceViewController : RPBaseDataSourceViewController {
        
        /// <summary>
        /// Integrated mode
        /// </summary>
        private const string INTEGRATED = "Integrated";
        
        /// <summary>
        /// Native mode
        /// </summary>
        private const string NATIVE = "Native";
        
        /// <summary>
        /// Server mode property name
        /// </summary>
        public static string ServerModePropertyName = "ServerMode";
        
        /// <summary>
        /// model for account selection with native credentials
        /// </summary>
        private SelectCredentialsForDatasource _credentialsModel;
        
        /// <summary>
        /// current server mode
        /// </summary>
        private string _currentServerMode;
        
        /// <summary>
        /// url value
        /// </summary>
        private string _urlValue;
        
        /// <summary>
        /// flags if the url is valid
        /// </summary>
        protected bool _isValidURL;
        
        /// <summary>
        /// indicates if progress is visible
        /// </summary>
        protected bool _progressVisible;
        
        /// <summary>
        /// indicates if progress has been cancelled
        /// </summary>
        private bool _progressCancelled;
        
        /// <summary>
        /// Create a view controller
        /// </summary>
        /// <param name="contextId">view context</param>
        /// <param name="dataSource">datasource</param>
        /// <param name="isEditing">flag to indicate if it is used for editing</param>
        /// <param name="onCompleted">block to execute on completion</param>
        public RPSSRSDataSourceViewController(string contextId, Infragistics.ReportPlus.DashboardModel.BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted) : 
                base(contextId, dataSource, isEditing, onCompleted) {
            // The url counts as valid until it is checked, so a new data source with no url is not
            // shown as invalid.
            this._isValidURL = true;
            // The field is always null at this point in a new instance, so setup always runs here;
            // ShouldEnableCredentialsPicker repeats the check in case it is called before this
            // line, for instance from the base constructor.
            if ((this._currentServerMode == null)) {
                this.SetupDataSource();
            }
        }
        
        /// <summary>
        /// setup the data source object
        /// </summary>
        private void SetupDataSource() {
            // An existing server mode means the data source was set up before, so its stored url
            // is validated now and a saved invalid url keeps the credentials picker disabled.
            if (this._dataSource.Properties.ContainsKey(ServerModePropertyName)) {
                this._currentServerMode = ((string)(this._dataSource.Properties.GetObjectValue(ServerModePropertyName)));
                string url = ((string)(this._dataSource.Properties.GetObjectValue(Infragistics.ReportPlus.DataLayer.Engine.Util.EngineConstants.UrlPropertyName)));
                this._isValidURL = NativeStringUtility.IsValidUrl(url);
            }
            else {
                // Data sources without a server mode default to Native, and the default is written
                // back so the saved properties always carry a mode.
                this._currentServerMode = NATIVE;
                this._dataSource.Properties.SetObjectValue(ServerModePropertyName, NATIVE);
            }
        }
        
        /// <summary>
        /// get the header title
        /// </summary>
        /// <value>headertitle</value>
        public override string HeaderTitle {
            get {
                return NativeEMLocalizeUtil.Localize((this._isEditing ? EMLocalizationKeys.EditSSRS : EMLocalizationKeys.AddNewSSRS));
            }
        }
        
        /// <summary>
        /// get the header's subtitle
        /// </summary>
        /// <value>headersubtitle</value>
        public override string HeaderSubTitle {
            get {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ConfigureUrlEndpoint);
            }
        }
        
        /// <summary>
        /// determines if the credentials picker should be enabled
        /// </summary>
        /// <returns>true if the credentials picker should be enabled</returns>
        protected override bool ShouldEnableCredentialsPicker() {
            // This can be reached before the constructor body has run setup, so setup runs here
            // too.
            if ((this._currentServerMode == null)) {
                this.SetupDataSource();
            }
            if (this._dataSource.Properties.ContainsKey(Infragistics.ReportPlus.DataLayer.Engine.Util.EngineConstants.UrlPropertyName)) {
                string url = ((string)(this._dataSource.Properties.GetObjectValue(Infragistics.ReportPlus.DataLayer.Engine.Util.EngineConstants.UrlPropertyName)));
                // The picker is enabled only for a url that is stored, non-empty and passed the
                // last validity check; with no url property it stays disabled.
                return (((url != null) 
                            && (url != "")) 
                            && this._isValidURL);
            }
            return false;
        }
        
        /// <summary>
        /// get the list of children items to display
        /// </summary>
        /// <param name="items">create way to include children items</param>
        protected override void SetChildrenItems(CPList items) {
            RPEditorSettingsInfo urlSettingsInfo = RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.UrlEndpoint, "", RPEditorSettingsDisplayValueType.TextInput, new ObjectBlock(delegate(object i) {
                this.UserUpdatedUrl(((RPEditorSettingsInfo)(i)));
            }), new ObjectBlock(delegate(object i) {
                this.SetupUrl(((RPEditorSettingsInfo)(i)));
            }));
            // Validation runs on the raw text before UserUpdatedUrl adds a scheme, and it updates
            // _isValidURL, which ShouldEnableCredentialsPicker reads, so the picker follows each
            // validation result.
            urlSettingsInfo.ValidationBlock = new CancellableStringObjectBlock(delegate(string url, object i) {
                this._isValidURL = NativeStringUtility.IsValidUrl(url);
                this.ToggleCredentialsPicker(this.ShouldEnableCredentialsPicker(), ((RPEditorSettingsInfo)(i)));
                return this._isValidURL;
            });
            urlSettingsInfo.ValidationErrorMsg = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.InvalidDsUrl);
            // The localized message holds a "%@" placeholder that is replaced with the localized
            // provider name.
            urlSettingsInfo.ValidationErrorMsg = urlSettingsInfo.ValidationErrorMsg.Replace("%@", NativeEMLocalizeUtil.Localize(this._dataSource.Provider));
            items.Add(urlSettingsInfo);
            RPEditorSettingsInfo connectionModeSettingsInfo = RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.ConnectionMode, "", RPEditorSettingsDisplayValueType.String, new ObjectBlock(delegate(object i) {
                this.ShowConnectionList(((RPEditorSettingsBaseCell)(i)));
            }), new ObjectBlock(delegate(object i) {
                this.SetupServerMode(((RPEditorSettingsInfo)(i)));
            }));
            items.Add(connectionModeSettingsInfo);
        }
        
        /// <summary>
        /// get the list of subsection items to display
        /// </summary>
        /// <param name="items">create way to include sub section items</param>
        protected override void SetSubSectionItems(CPList items) {
        }
        
        /// <summary>
        /// credential was received from the model
        /// </summary>
        protected override void CredentialsRecieved() {
            this.VerifyAndSetAccount();
        }
        
        private void ShowConnectionList(RPEditorSettingsBaseCell cell) {
            CPList items = new CPList();
            items.Add(this.CreateItemForServerMode(NATIVE, cell.CurrentHeight));
            items.Add(this.CreateItemForServerMode(INTEGRATED, cell.CurrentHeight));
            cell.ShowCellPopup(items);
        }
        
        private CPPopupListItem CreateItemForServerMode(string serverMode, double height) {
            CancellableObjectBlock itemSelected = new CancellableObjectBlock(delegate(object c) {
                this.UserUpdatedServerMode(((string)(c)));
                return true;
            });
            // The current mode is marked as checked in the popup; the same mode string is used as
            // both the label and the value passed to the selection block.
            return new CPPopupListItem(this.ContextId, null, 0, serverMode, (this._currentServerMode == serverMode), serverMode, itemSelected, true);
        }
        
        private void UserUpdatedServerMode(string value) {
            // Choosing the mode that is already current does nothing, which avoids a redundant
            // property write and picker refresh.
            if ((this._currentServerMode == value)) {
                return;
            }
            this._currentServerMode = value;
            this._dataSource.Properties.SetObjectValue(ServerModePropertyName, value);
            this.ToggleCredentialsPicker(this.ShouldEnableCredentialsPicker(), null);
        }
        
        /// <summary>
        /// updated url was received from the user
        /// </summary>
        /// <param name="info">info about what will be updated</param>
        protected virtual void UserUpdatedUrl(RPEditorSettingsInfo info) {
            bool reloadNeeded = false;
            if ((info.DisplayString == null) 
                        || info.DisplayString.Equals("")) {
                // Clearing the field removes the stored url only if one was set before; clearing
                // an already empty field changes nothing.
                if (((this._urlValue != null) 
                            && (this._urlValue.Equals("") == false))) {
                    // The url property is set to null rather than removed, so
                    // ShouldEnableCredentialsPicker still finds the key and then disables the
                    // picker through its null check.
                    this._dataSource.Properties.SetObjectValue(Infragistics.ReportPlus.DataLayer.Engine.Util.EngineConstants.UrlPropertyName, null);
                    this._urlValue = null;
                    reloadNeeded = true;
                }
            }
            else if ((info.DisplayString.Equals(this._urlValue) == false)) {
                if (((NativeStringUtility.StartsWith(info.DisplayString, "http://") == false) 
                            && (NativeStringUtility.StartsWith(info.DisplayString, "https://") == false))) {
                    info.DisplayString = ("http://" 
                                + info.DisplayString);
                }
                this._dataSource.Properties.SetObjectValue(Infragistics.ReportPlus.DataLayer.Engine.Util.EngineConstants.UrlPropertyName, info.DisplayString);
                this._urlValue = info.DisplayString;
                reloadNeeded = true;
            }
            // The credentials picker is re-evaluated only when the stored url actually changed.
            if (reloadNeeded) {
                this.ToggleCredentialsPicker(this.ShouldEnableCredentialsPicker(), info);
            }
        }
        
        private void SetupUrl(RPEditorSettingsInfo info) {
            object value = this._dataSource.Properties.GetObjectValue(Infragistics.ReportPlus.DataLayer.Engine.Util.EngineConstants.UrlPropertyName);
            // The cached url starts as an empty string, not null, so UserUpdatedUrl treats the
            // first non-empty input as a change.
            this._urlValue = "";
            if ((value != null)) {
                // A stored url is taken to mean an existing data source, so the screen switches to
                // editing mode, which also changes HeaderTitle.
                this._isEditing = true;
                this._urlValue = ((string)(value));
                info.DisplayString = this._urlValue;
            }
            info.PreventInputSpaces = true;
            info.IsRequired = true;
            info.DisplayHint = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.UrlEndpointHint);
            info.AccessibilityName = "textField_UrlEndpoint";
        }
        
        private void SetupServerMode(RPEditorSettingsInfo info) {
            info.DisplayString = this._currentServerMode;
            info.AccessibilityName = "picker_ServerMode";
        }
        
        /// <summary>
        /// hide the progress dialog if shown
        /// </summary>
        protected void HideProgress() {
            this._progressVisible = false;
            ProgressHelper.HideProgress(this.View, false);
        }
        
        /// <summary>
        /// callback when user cancels the progress dialog
        /// </summary>
        protected void ProgressCanceled() {
            this._progressCancelled = true;
            this.HideProgress();
        }
        
        /// <summary>
        /// show the progress
        /// </summary>
        /// <param name="message">message to show</param>
        /// <param name="cancelled">block to be executed when cancelled is done</param>
        protected void ShowProgress(string message, ExecutionBlock cancelled) {
            // Any visible progress dialog is hidden first, so only one dialog is shown at a time.
            if (this._progressVisible) {
                this.HideProgress();
            }
            this._progressVisible = true;
            ProgressHelper.ShowProgress(this.View, message, cancelled, true, true);
        }
        
        /// <summary>
        /// Verify the selected credentials for the data source
        /// </summary>
        private void VerifyAndSetAccount() {
            // A new credentials model is built for each verification, using the current data
            // source and account.
            this._credentialsModel = this.CreateCredentialModel(this.DataSource);
            this._credentialsModel.AccountMetadata = this._account;
            this.ShowProgress(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.VerifyingCredentials), new ExecutionBlock(delegate() {
                this.ProgressCanceled();
            }));
            this._credentialsModel.VerifyAndSetAccount(this._account, new ObjectBlock(delegate(object p) {
                // Progress is hidden before the cancel flag is checked, so a late verification
                // result always clears the dialog even when the user cancelled.
                this.HideProgress();
                if ((this._progressCancelled == false)) {
                    ModelResult credentialResult = ((ModelResult)(p));
                    // Only a Success status enables Done; any other status disables it and shows
                    // an alert, using a generic localized message when the result carries none.
                    if (ModelResult.Success.Equals(credentialResult.Status)) {
                        this.EnableDone();
                    }
                    else {
                        this.DisableDone();
                        string msg = credentialResult.GetMessageFromError();
                        if ((msg == null)) {
                            msg = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FailedSetAccount);
                        }
                        CPPopupManager.AlertRich(this.View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AccountVerificationFailed), msg, null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);
                    }
                }
                else {
                    // A cancelled verification only resets the flag, so the next verification
                    // starts uncancelled; its result is discarded without changing the Done button
                    // or showing an alert.
                    this._progressCancelled = false;
                }
                // The model is dropped once its result arrives, so each verification creates a
                // fresh model from the current data source.
                this._credentialsModel = null;
            }));
        }
    }
}
