/*
 * Presents a data source item's parameters as an editable grid and writes every edit into
 * MetadataItem.DataSourceItem.Parameters. The parameter descriptors come from the constructor, or
 * they are fetched from the metadata client when the view loads. Each descriptor becomes an
 * RPEditorSettingsInfo row, and the row's click action depends on the descriptor's type or its
 * list of valid values. Multi-valued choices are tracked per item in a lookup and stored when
 * their popup closes. Parameters picked from a value list join a readiness set, and a parameter
 * whose dependencies are all ready gets its valid values fetched. After a change, Done is enabled
 * only when no required parameter lacks a value.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.Reveal.UI.Presentation.MenuModel.ContentDataSource;
using Infragistics.Reveal.UI.Presentation.MenuModel.ContentEditor.Parameters;

namespace Infragistics
{
    /// <summary>
    /// Subclasses supply the description text and can react to popup item clicks through
    /// OnMultiValueItemAction. The controller also serves as the grid's cell setup delegate, with
    /// handlers that do nothing.
    /// </summary>
    public abstract class RPDataSourceParametersViewController : RPBaseMetadataBrowserViewController, CPGridViewCellSetupDelegate
    {
        /// <summary>
        /// Parameter descriptors, cast to PropertyDescriptor wherever they are read. The field is
        /// null until the descriptors are passed in or fetched, and the methods that loop over it
        /// expect it to be set.
        /// </summary>
        protected CPList _parameters;
        /// <summary>
        /// Used as a set whose keys are the names of parameters picked from a value list; the
        /// stored values are never read. UpdateDependentParameters checks each parameter's
        /// dependencies against these keys.
        /// </summary>
        private CPDictionary _parametersReady;
        /// <summary>
        /// Maps a multi-valued parameter's name to a CPDictionary of popup item name to a Boolean
        /// selected flag. It is seeded the first time that parameter's list opens and kept
        /// afterwards, so ticks persist across reopenings while the controller lives.
        /// </summary>
        private CPDictionary _multiSelectionLookup;
        /// <summary>
        /// Popup id returned when a multi-valued list is shown; the close notification for that
        /// popup stores the selection.
        /// </summary>
        private String _activeMultiSelectId;
        protected String _previewPopupId;
        protected DataSourceItemMetadata _previewDataSourceItemMetadata;

        /// <summary>
        /// When true, a stored value of a parameter with valid values is shown as the matching
        /// label, or "(?)" when ValidValue returns null. When false, the raw value is shown.
        /// </summary>
        private Boolean _vvShowLabel;

        /// <summary>
        /// Same as the full constructor with the label option turned off.
        /// </summary>
        public RPDataSourceParametersViewController(IDataClientFactory dataClientFactory, String contextId, BaseDataSource dataSource, MetadataItem metadataItem, CPList parameters, Boolean isEditing, ObjectBlock dataSourceItemSelected)
            : this(dataClientFactory, contextId, dataSource, metadataItem, parameters, isEditing, dataSourceItemSelected, false) { }

        /// <summary>
        /// Passing null parameters makes ViewDidLoad fetch the descriptors itself.
        /// </summary>
        public RPDataSourceParametersViewController(IDataClientFactory dataClientFactory, String contextId, BaseDataSource dataSource, MetadataItem metadataItem, CPList parameters, Boolean isEditing, ObjectBlock dataSourceItemSelected, Boolean vvShowLabel)
            : base(dataClientFactory, contextId, dataSource, metadataItem, isEditing, dataSourceItemSelected, null)
        {
            _vvShowLabel = vvShowLabel;
            _parameters = parameters;
            _parametersReady = new CPDictionary();
            _multiSelectionLookup = new CPDictionary();
        }

        protected CPList ReportParameters => _parameters;

        public override void ViewDidLoad()
        {
            base.ViewDidLoad();

            // Descriptors given up front build the grid at once, and the Done state is evaluated
            // in ViewDidAppear.
            if (_parameters != null)
            {
                UpdateParametersGrid();
            }            
            else // page init
            {
                // On success the grid is built and the Done state evaluated. On failure only the
                // progress is hidden and _parameters stays null.
                ShowInitLoadingProgress();
                this.MetadataClient.GetParameters(_resourceSource, this.MetadataItem, new ObjectBlock(ro =>
                {
                    _parameters = (CPList)ro;
                    this.UpdateParametersGrid();
                    this.ParameterChanged();

                    ProgressHelper.HideProgress(this.View, false);
                }), new ObjectBlock(eo =>
                {
                    ProgressHelper.HideProgress(this.View, false);
                }));
            }
        }

        public override String ScreenTitle => this.MetadataItem.DisplayName;

        public override void ViewDidAppear(Boolean animated)
        {
            base.ViewDidAppear(animated);
            // Guarded because the asynchronous fetch may not have returned yet. ParameterChanged
            // reads _parameters through IsMissingParameter.
            if (_parameters != null)
            {
                this.ParameterChanged();
            }
        }

        protected virtual void DateCellClicked(RPEditorSettingsStringCell cell, RPEditorSettingsInfo info)
        {
            CPCompactMonthView dateView = new CPCompactMonthView(this.ContextId);
            // The selection callback captures popupId, which is assigned after ShowContentPopup
            // returns, so by the time a date is picked the callback closes the right popup. The
            // raw date is stored first, then the whole grid is rebuilt so the row shows it as a
            // simple date string.
            String popupId = null;
            dateView.DateSelected = new CPDateTimeBlock(d => {
                CPPopupManager.Manager(this.ContextId).ClosePopup(popupId, true);
                this.ParameterChanged((PropertyDescriptor)info.DisplayObject, d.RawDate);
                this.UpdateParametersGrid();
            });
            
            dateView.CalculateSizeToFit();            
            popupId = CPPopupManager.ShowContentPopup(cell.Button, cell, dateView, dateView.GetCalculatedWidth(), dateView.GetCalculatedHeight(), CPPopupPosition.Right, null, null);
        }

        protected virtual void NumericCellChanged(RPEditorSettingsInfo info)
        {
            this.ParameterChanged((PropertyDescriptor)info.DisplayObject, info.DisplayNumeric);
        }

        protected virtual void StringCellChanged(RPEditorSettingsInfo info)
        {
            this.ParameterChanged((PropertyDescriptor)info.DisplayObject, info.DisplayString);
        }

        /// <summary>
        /// Maps a data type to a row click action; the closure keeps the same info object. Date,
        /// DateTime and Time all open the month picker, and a type without a case returns null,
        /// leaving the row without an action.
        /// </summary>
        private ObjectBlock CreateItemClickedAction(RPEditorSettingsInfo info, DashboardDataType type)
        {
            ObjectBlock itemClicked = null;
            switch (type)
            {
                case DashboardDataType.Text:
                    itemClicked = new ObjectBlock(c =>
                    {
                        StringCellChanged(info);
                    });
                    break;
                case DashboardDataType.Numeric:
                    itemClicked = new ObjectBlock(c =>
                    {
                        NumericCellChanged(info);
                    });
                    break;
                case DashboardDataType.Date:
                case DashboardDataType.DateTime:
                case DashboardDataType.Time:
                    itemClicked = new ObjectBlock(c =>
                    {
                        DateCellClicked((RPEditorSettingsStringCell)c, info);
                    });
                    break;
            }
            return itemClicked;
        }

        /// <summary>
        /// Builds one row info per parameter descriptor, in order, and the checks run in this
        /// order. A non-empty ValidValues list wins first, giving a list popup even for a date or a
        /// number. Otherwise datetimes open a month picker, Int, Numeric and Bit get a numeric
        /// cell, and any other type gets a text input. A value already stored for the parameter is
        /// then copied into the row.
        /// </summary>
        protected virtual CPList CreateCellInfoForParameters(CPList parameters)
        {
            CPList cellInfo = new CPList();
            for (Int32 i = 0; i < _parameters.Count; i++)
            {
                PropertyDescriptor pd = (PropertyDescriptor)_parameters[i];
                RPEditorSettingsInfo info = new RPEditorSettingsInfo();
                Boolean hasValidValues = pd.ValidValues != null && pd.ValidValues.Count > 0;
                if (hasValidValues)
                {
                     info = RPEditorSettingsInfo.CreateProperty(pd.Name, "", RPEditorSettingsDisplayValueType.String, new ObjectBlock(j =>
                     {
                         this.ShowValidValues((RPEditorSettingsBaseCell)j);
                     }), null);
                }
                else if (pd.Type == PropertyDescriptorType.Datetime || pd.Type == PropertyDescriptorType.ODBCdatetime)
                {
                    info.DisplayType = RPEditorSettingsDisplayValueType.String;
                    info.ItemClickedAction = this.CreateItemClickedAction(info, DashboardDataType.Date);
                        
                }
                else if (pd.Type == PropertyDescriptorType.Int || pd.Type == PropertyDescriptorType.Numeric || pd.Type == PropertyDescriptorType.Bit)
                {   
                    info.DisplayType = RPEditorSettingsDisplayValueType.Numeric;
                    info.DisplayHint = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Value);
                    info.ItemClickedAction = this.CreateItemClickedAction(info, DashboardDataType.Numeric);
                }
                else
                {
                    info.DisplayType = RPEditorSettingsDisplayValueType.TextInput;
                    info.DisplayHint = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Value);
                    info.ItemClickedAction = this.CreateItemClickedAction(info, DashboardDataType.Text);
                }
                // The raw parameter name doubles as the row key. EnableParameterCell finds rows by
                // it, and UpdateParameterCellValue stores values under it.
                info.DisplayNameLocalizationKey = pd.Name;
                info.IsRequired = pd.IsRequired;
                info.DisplayObject = pd;

                // Stored values are displayed as follows: Numeric and Int go to DisplayNumeric,
                // and dates become a simple date string. A list of 3 entries shows the localized
                // multiple-values text, a list of 1 shows its only entry, and an empty list shows
                // null. Anything else shows its string form, so a Bit stored as 1 reads "1".
                if (this.MetadataItem.DataSourceItem.Parameters.ContainsKey((String)pd.Name))
                {
                    Object value = this.MetadataItem.DataSourceItem.Parameters.GetObjectValue((String)pd.Name);
                    if (pd.Type == PropertyDescriptorType.Numeric)
                    {
                        Double val = this.MetadataItem.DataSourceItem.Parameters.GetDoubleValue((String)pd.Name);
                        info.DisplayNumeric = val;
                    }
                    else if (pd.Type == PropertyDescriptorType.Int)
                    {
                        Int32 val = this.MetadataItem.DataSourceItem.Parameters.GetIntValue((String)pd.Name);
                        info.DisplayNumeric = val;
                    }
                    else if (pd.Type == PropertyDescriptorType.Datetime || pd.Type == PropertyDescriptorType.ODBCdatetime)
                    {
                        // A stored date parameter must hold a boxed DateTime for this cast to
                        // succeed.
                        DateTime dateValue = (DateTime)value;
                        CPDateTime val = CPDateTime.CreateFromDateTime(dateValue, false, false);
                        info.DisplayString = val.SimpleDateString;
                    }
                    else if (hasValidValues && this._vvShowLabel)
                    {
                        ValueDescriptor vd = pd.ValidValue(value);
                        info.DisplayString = vd != null ? vd.Label : "(?)";
                    }
                    else if (value is CPList)
                    {
                        CPList list = (CPList)value;
                        info.DisplayString = list.Count > 1 ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ReportingMultipleValues) : list.Count == 1 ? Convert.ToString(list[0]) : null;
                    }
                    else
                    {
                        info.DisplayString = Convert.ToString(value);
                    }
                }

                cellInfo.Add(info);
            }
        
            return cellInfo;
        }

        /// <summary>
        /// Turns every valid value into a popup item. A single-valued parameter shows the list in
        /// the cell's own popup and stores the value on click. A multi-valued parameter seeds the
        /// lookup and opens a list whose close handler stores the selection. With 2 or more ticks
        /// the parameter gets the list of names and the row the multiple-values text. With 1 tick
        /// it gets a one-element list and that name, and with 0 its key is removed.
        /// </summary>
        protected virtual void ShowValidValues(RPEditorSettingsBaseCell cell)
        {
            CPList items = new CPList();
            RPEditorSettingsInfo settingsInfo = (RPEditorSettingsInfo)cell.Data;
            PropertyDescriptor pd = (PropertyDescriptor)settingsInfo.DisplayObject;
            for (Int32 i = 0; i < pd.ValidValues.Count; i++)
            {
                ValueDescriptor valueDescriptor = pd.ValidValues[i];
                CPPopupListItem listItem = this.CreateParameterItem(settingsInfo, cell, valueDescriptor.Label, valueDescriptor.Value);
                listItem.AllowMultipleSelection = true;
                items.Add(listItem);
            }

            // Items are created before AddMultiSelectionItems runs. On the first opening they
            // therefore start unticked, and AddMultiSelectionItems sets IsSelected from a stored
            // list when editing. On later openings the lookup already exists, and
            // CreateParameterItem reads each item's flag from it.
            if (pd.MultiValued == true)
            {
                AddMultiSelectionItems(pd, items);
                _activeMultiSelectId = CPPopupManager.ShowList(cell.PopupRelativeView, items, null);
                CPPopupManager.Manager(this.ContextId).SubscribeToBeNotifiedWhenPopupCloses(_activeMultiSelectId, new ExecutionBlock(() => 
                {
                    Int32 count = MultipleSelectionItemCount(pd, items);
                    if (count > 1)
                    {
                        settingsInfo.DisplayString = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ReportingMultipleValues);
                        this.MetadataItem.DataSourceItem.Parameters.SetObjectValue(pd.Name, GetMultiSelectionItems(pd, items));
                    }
                    else if (count == 1)
                    {
                        settingsInfo.DisplayString = GetFirstMultiSelectionItem(pd, items);
                        this.MetadataItem.DataSourceItem.Parameters.SetObjectValue(pd.Name, GetMultiSelectionItems(pd, items));
                    }
                    else
                    {
                        settingsInfo.DisplayString = null;
                        this.MetadataItem.DataSourceItem.Parameters.RemoveKey(pd.Name);
                    }

                    // Only a non-empty selection marks the parameter ready and refreshes dependent
                    // parameters. Clearing the selection leaves the ready mark in place.
                    if (count > 0)
                    {
                        AssignParameterAsReady(pd.Name);
                        UpdateDependentParameters();
                    }

                    this.ParameterChanged();
                    _grid.RefreshVisibleCells(false);
                }));
            }
            else
            {
                cell.ShowCellPopup(items);
            }
        }

        /// <summary>
        /// Counts the items whose lookup flag is true, and returns 0 when the parameter has no
        /// lookup. Every item needs an entry, because each flag is cast straight to Boolean.
        /// </summary>
        private Int32 MultipleSelectionItemCount(PropertyDescriptor pd, CPList items)
        {
            Int32 count = 0;
            if (this._multiSelectionLookup.ContainsKey(pd.Name))
            {
                for (Int32 i = 0; i < items.Count; i++)
                {
                    CPPopupListItem item = (CPPopupListItem)items[i];
                    if ((Boolean)((CPDictionary)this._multiSelectionLookup[pd.Name])[item.Name])
                    {
                        count++;
                    }
                }
            }
            return count;
        }

        /// <summary>
        /// Returns the names of the ticked items in list order. The result is an empty list when
        /// nothing is ticked, and null when the parameter has no lookup.
        /// </summary>
        private CPList GetMultiSelectionItems(PropertyDescriptor pd, CPList items)
        {
            if (this._multiSelectionLookup.ContainsKey(pd.Name))
            {
                CPList selectedValues = new CPList();
                for (Int32 i = 0; i < items.Count; i++)
                {
                    CPPopupListItem item = (CPPopupListItem)items[i];
                    if ((Boolean)((CPDictionary)this._multiSelectionLookup[pd.Name])[item.Name])
                    {
                        selectedValues.Add(item.Name);
                    }
                }
                return selectedValues;
            }
            return null;
        }

        /// <summary>
        /// Returns the name of the first ticked item in list order, or null.
        /// </summary>
        private String GetFirstMultiSelectionItem(PropertyDescriptor pd, CPList items)
        {
            if (this._multiSelectionLookup.ContainsKey(pd.Name))
            {
                for (Int32 i = 0; i < items.Count; i++)
                {
                    CPPopupListItem item = (CPPopupListItem)items[i];
                    if ((Boolean)((CPDictionary)this._multiSelectionLookup[pd.Name])[item.Name])
                    {
                        return item.Name;
                    }
                }
            }
            return null;
        }

        /// <summary>
        /// Refetches valid values for each parameter whose dependencies are all in the ready set.
        /// For example, a parameter that depends on two names with only one marked ready gives
        /// readyCount 1 against 2 and is skipped. A non-null but empty dependency list gives 0
        /// against 0, so it is fetched on every call.
        /// </summary>
        protected void UpdateDependentParameters()
        {
            if (ReportParameters.Count > 0)
            {
                ShowInitLoadingProgress();
            }
            Boolean fetchStarted = false;

            for (Int32 i = 0; i < ReportParameters.Count; i++)
            {
                PropertyDescriptor pd = (PropertyDescriptor)ReportParameters[i];
                // Progress is hidden here if the last parameter has no dependencies.
                // Otherwise a fetch callback, or the check after the loop, hides it.
                if (pd.Dependencies == null)
                {
                    if (i == ReportParameters.Count - 1)
                    {
                        ProgressHelper.HideProgress(this.View, false);
                    }
                    continue;
                }

                Int32 readyCount = 0;
                Int32 dependencyCount = pd.Dependencies.Count;
                for (Int32 j = 0; j < pd.Dependencies.Count; j++)
                {
                    String dependency = pd.Dependencies[j];
                    
                    if (_parametersReady.ContainsKey(dependency))
                    {
                        readyCount++;
                    }
                }

                if (readyCount == dependencyCount)
                {
                    fetchStarted = true;
                    // The fetched values replace the descriptor's ValidValues, the row switches to
                    // an enabled list popup, and the grid reloads to show it. An error hides the
                    // progress only if the request was not cancelled.
                    this.MetadataClient.GetParameterValues(this.MetadataItem.DataSource, this.MetadataItem.DataSourceItem, pd.Name, new CPList(), new ObjectBlock(rp =>
                    {
                        ProgressHelper.HideProgress(this.View, false);
                        pd.ValidValues = GetNativeValueDescriptorList((CPList)rp);
                        EnableParameterCell(pd.Name);
                        _grid.ReloadData();
                    }), new ObjectBlock(e => {
                        if (!this.IsRequestCancelled())
                        {
                            ProgressHelper.HideProgress(this.View, false);
                        }
                    }));
                }
            }

            // Covers the case where parameters have dependencies but none are fully ready, so no
            // callback would hide the progress.
            if (!fetchStarted)
            {
                ProgressHelper.HideProgress(this.View, false);
            }
        }

        /// <summary>
        /// Matches rows by raw parameter name, and each matching row is updated.
        /// </summary>
        private void EnableParameterCell(String parameterName)
        {
            for (Int32 i = 0; i < _dsh.Data.Count; i++)
            {
                RPEditorSettingsInfo cellInfo = (RPEditorSettingsInfo)_dsh.Data[i];
                if (cellInfo.DisplayNameLocalizationKey.Equals(parameterName))
                {
                    cellInfo.DisplayType = RPEditorSettingsDisplayValueType.String;
                    cellInfo.ItemClickedAction = new ObjectBlock(j =>
                    {
                        this.ShowValidValues((RPEditorSettingsBaseCell)j);
                    });
                    cellInfo.IsDisabled = false;
                }
            }
        }

        /// <summary>
        /// Copies the fetched items into a List, casting each one to ValueDescriptor.
        /// </summary>
        private List<ValueDescriptor> GetNativeValueDescriptorList(CPList values)
        {
            List<ValueDescriptor> returnList = new List<ValueDescriptor>();            
            for (Int32 i = 0; i < values.Count; i++)
            {
                ValueDescriptor vd = (ValueDescriptor)values[i];
                returnList.Add(vd);
            }

            return returnList;
        }

        /// <summary>
        /// Builds one popup item whose click handler depends on the parameter kind. For a
        /// multi-valued parameter, a click flips the lookup flag keyed by the handler's argument
        /// and returns false, leaving storage to the popup's close handler. For a single value, a
        /// click stores the value, refreshes dependent parameters, re-evaluates Done and returns
        /// true.
        /// </summary>
        protected CPPopupListItem CreateParameterItem(RPEditorSettingsInfo settingsInfo, RPEditorSettingsBaseCell cell, String displayName, Object value)
        {
            CancellableObjectBlock listItemClicked = new CancellableObjectBlock(c => {
                // Clears any preview metadata and lets subclasses react before anything is stored.
                _previewDataSourceItemMetadata = null;
                OnMultiValueItemAction();
                PropertyDescriptor pd = (PropertyDescriptor)settingsInfo.DisplayObject;
                if (pd.MultiValued)
                {
                    CPDictionary dict = (CPDictionary)this._multiSelectionLookup[pd.Name];
                    dict[(String)c] = !(Boolean)dict[(String)c];
                    return false;
                }
                this.UpdateParameterCellValue(settingsInfo, cell, displayName, value);
                UpdateDependentParameters();
                this.ParameterChanged();
                return true;
            });

            Boolean selected;
            PropertyDescriptor opd = (PropertyDescriptor)settingsInfo.DisplayObject;
            // A single-valued item starts ticked when its label equals the row's current text. A
            // multi-valued item takes its lookup flag, and a name missing from an existing lookup
            // is added as false so later Boolean casts succeed.
            if (!opd.MultiValued)
            {
                selected = settingsInfo.DisplayString != null && settingsInfo.DisplayString.Equals(displayName);
            }
            else if (this._multiSelectionLookup.ContainsKey(opd.Name))
            {
                CPDictionary lookup = (CPDictionary)this._multiSelectionLookup[opd.Name];
                if (!lookup.ContainsKey(displayName))
                {
                    lookup[displayName] = false;
                }
                selected = (Boolean)lookup[displayName];
            }
            else
            {
                selected = false;
            }
            return new CPPopupListItem(this.ContextId, null, 0, displayName, selected, displayName, listItemClicked, true);
        }

        /// <summary>
        /// Hook run on every popup item click; it does nothing here.
        /// </summary>
        protected virtual void OnMultiValueItemAction()
        { }

        /// <summary>
        /// Seeds the lookup once per parameter, with one flag per item. When editing and the stored
        /// value is a list, an item whose name equals a stored entry starts ticked; the entries are
        /// cast to String. Otherwise every item starts false, and an existing lookup is left
        /// untouched.
        /// </summary>
        private void AddMultiSelectionItems(PropertyDescriptor pd, CPList items)
        {
            if (!this._multiSelectionLookup.ContainsKey(pd.Name))
            {
                Boolean selected = false;
                this._multiSelectionLookup[pd.Name] = new CPDictionary();
                for (Int32 i = 0; i < items.Count; i++)
                {
                    selected = false;
                    CPPopupListItem item = (CPPopupListItem)items[i];
                    if (_isEditing && this.MetadataItem.DataSourceItem.Parameters.GetObjectValue(pd.Name) is CPList)
                    {
                        CPList selectedParameters = (CPList)this.MetadataItem.DataSourceItem.Parameters.GetObjectValue(pd.Name);
                        for (Int32 j = 0; j < selectedParameters.Count; j++)
                        {
                            if (item.Name.Equals(((String)selectedParameters[j])))
                            {
                                selected = true;
                                item.IsSelected = selected;
                                break;
                            }
                        }
                    }
                    ((CPDictionary)this._multiSelectionLookup[pd.Name])[item.Name] = selected;
                }
            }
        }

        /// <summary>
        /// Marks the parameter ready, stores the value, shows the label in the row and repaints the
        /// visible cells. A Bit parameter stores 1 when the value equals the localized "true" text
        /// and 0 for anything else.
        /// </summary>
        protected void UpdateParameterCellValue(RPEditorSettingsInfo settingsInfo, RPEditorSettingsBaseCell cell, String label, Object value)
        {
            PropertyDescriptor pd = (PropertyDescriptor)settingsInfo.DisplayObject;
            AssignParameterAsReady(settingsInfo.DisplayNameLocalizationKey);
            if (pd.Type != PropertyDescriptorType.Bit)
            {                
                this.MetadataItem.DataSourceItem.Parameters.SetObjectValue(settingsInfo.DisplayNameLocalizationKey, value);
            }
            else
            {
                Int32 bitValue = value.Equals(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ReportTrue)) ? 1 : 0;
                this.MetadataItem.DataSourceItem.Parameters.SetObjectValue(settingsInfo.DisplayNameLocalizationKey, bitValue);
            }
            settingsInfo.DisplayString = label;
            _grid.RefreshVisibleCells(false);
        }

        /// <summary>
        /// Must run before UpdateDependentParameters, which reads the ready set to decide which
        /// fetches start.
        /// </summary>
        protected void AssignParameterAsReady(String displayName)
        {
            this._parametersReady[displayName] = "";
        }

        /// <summary>
        /// Rebuilds every row from the descriptors and the stored parameter values, so each row
        /// shows what the parameters now hold.
        /// </summary>
        private void UpdateParametersGrid()
        {
            CPList data = this.CreateCellInfoForParameters(_parameters);
            _dsh.Data = data;
            _dsh.InvalidateData();
            _grid.UpdateData(true);
        }

        /// <summary>
        /// Stores an edited value, then re-evaluates Done. Null or an empty string removes the key,
        /// so a required parameter counts as missing again. Int values go through
        /// NativeDataLayerUtility.ToInt, Numeric values are cast to Double, and other types are
        /// stored unchanged.
        /// </summary>
        private void ParameterChanged(PropertyDescriptor parameter, Object value)
        {
            if (value == null || value is String && ((String)value).Length == 0)
            {
                _metadataItem.DataSourceItem.Parameters.RemoveKey(parameter.Name);
            }
            else if (parameter.Type == PropertyDescriptorType.Int)
            {                
                _metadataItem.DataSourceItem.Parameters.SetIntValue(parameter.Name, NativeDataLayerUtility.ToInt(value, 0));                    
            }
            else if (parameter.Type == PropertyDescriptorType.Numeric)
            {   
                _metadataItem.DataSourceItem.Parameters.SetDoubleValue(parameter.Name, (Double)value);
            }
            else
            {                
                _metadataItem.DataSourceItem.Parameters.SetObjectValue(parameter.Name, value);
            }
            this.ParameterChanged();
        }

        /// <summary>
        /// Keeps the Done action in step with IsMissingParameter.
        /// </summary>
        protected virtual void ParameterChanged()
        {
            if (IsMissingParameter())
            {
                this.DisableDone();
            }
            else
            {
                this.EnableDone();
            }
        }

        /// <summary>
        /// Returns true at the first required parameter with no stored value; optional parameters
        /// never count. With no required parameters, Done stays enabled.
        /// </summary>
        protected virtual Boolean IsMissingParameter()
        {
            Boolean isMissingParameter = false;
            for (Int32 i = 0; i < _parameters.Count; i++)
            {
                PropertyDescriptor parameterDescriptor = (PropertyDescriptor)_parameters[i];
                if (parameterDescriptor.IsRequired && !this.MetadataItem.DataSourceItem.Parameters.ContainsKey(parameterDescriptor.Name))
                {
                    isMissingParameter = true;
                    break;
                }
            }
            return isMissingParameter;
        }

        /// <summary>
        /// Rows act through the ItemClickedAction on their info, so these delegate callbacks do
        /// nothing.
        /// </summary>
        public void CellClicked(CPGridViewCellBase cell)
        { }

        public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
        {
            return null;
        }

        public void CellDataSet(CPGridViewCellBase cell)
        { }

        /// <summary>
        /// No preview callback is passed, so the grid has no preview section. The change callback
        /// re-evaluates Done.
        /// </summary>
        protected virtual RPParametersDSH GetParametersMetadataDSH()
        {
            return new RPGenericParametersDSH(_metadataItem, new CPGridViewColumnDefinition(ContextId, (CPGridViewCellSetupDelegate)this,null), new ExecutionBlock(() => {
                this.ParameterChanged();
            }), null, this.DescriptionText);
        }

        protected virtual String DescriptionText => null;

        public override PathIcon PreviewTitleIcon => null;
            
        public override String PreviewTitle => NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Preview);
                
        /// <summary>
        /// Every row uses the theme's large hit size.
        /// </summary>
        protected override MetadataBrowserBaseDSH GetMetadataBrowserDSH()
        {
            var returnVal = GetParametersMetadataDSH();
            returnVal.RowHeight = this.CurrentTheme.LargeHitSize;
            return returnVal;
        }

        /// <summary>
        /// Parameters are edited on the metadata item's own data source item, so that item is
        /// reported as the selection.
        /// </summary>
        protected override BaseDataSourceItem GetSelectedDataSourceItem()
        {
            return this.MetadataItem.DataSourceItem;
        }
    }
}
