/*
 * Edits how one dashboard widget is connected to a global filter. It works on a clone of the
 * widget's existing binding, or on a new one, and lets the user pick a field or a data-source
 * parameter as the binding source. It hands the result back through a callback: the edited binding
 * on update, or null on Disconnect. LoadSubviews builds the header, a widget thumbnail and the
 * field, operator and filter rows inside a scroll view, and SizeChanged stacks them top to bottom.
 * Picking goes through a tabular list popup, which can be extended with parameters that are loaded
 * once and cached, or through an XMLA schema popup backed by a schema object that is created
 * lazily and reused.
 */
using System;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using TorraRix;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
    /// <summary>
    /// The WidgetEditorDelegate members at the end of the class are empty or return false or null,
    /// except GetXmlaSchema. They let this view be passed as the delegate of the XMLA schema view
    /// created in ShowXmlaFieldsPicker.
    /// </summary>
    public class FilterConnectionEditorViewBase : FilterSettingsEditorViewBase, WidgetEditorDelegate
    {
        // members
        [Weak]
        protected Widget _connectedWidget;

        // subviews
        protected CPScrollView _scrollView;
        protected CPInteractionView _scrollViewContainer;
        private CPModalHeaderLabel _headerLabel;
        private CPView _widgetPlaceholderBorder;
        private DynamicWidgetThumbnail _widgetPlaceholder;
        private CPLabel _fieldLabel;
        private CPLabel _operatorLabel;
        private CPLabel _filterLabel;
        /// <summary>
        /// Running vertical offset inside the scroll container during SizeChanged. It is reset to 0
        /// on each layout and ends as the total height of the scrolled content.
        /// </summary>
        private double _scrollTop;

        /// <summary>
        /// Display text and type icon for the field cell. The picker callbacks read this object
        /// back through cell.Data, change it and assign it again after each selection.
        /// </summary>
        private RPEditorSettingsInfo _fieldCellInfo;
        /// <summary>
        /// Created on the first GetXmlaSchema call and kept, so a schema loaded on one opening of
        /// the XMLA picker is reused on later openings instead of being fetched again.
        /// </summary>
        private RPEditorXmlaSchema _xmlaSchema;
        /// <summary>
        /// Id returned by ShowContentPopup, needed to close the XMLA popup once an element is
        /// selected.
        /// </summary>
        private string _xmlaPopupId;

        // cells
        protected RPEditorSettingsStringCell _fieldCell;
        protected RPEditorSettingsStringCell _operatorCell;
        protected RPEditorSettingsStringCell _filterCell;

        // properties
        protected Binding _binding;
        /// <summary>
        /// Receives the edited binding from UpdateFilter, or null from BindingRemoved to signal
        /// that the connection is removed.
        /// </summary>
        private ObjectBlock _bindingUpdated;
        /// <summary>
        /// True when the widget had no binding. It picks Connect over UpdateBinding as the update
        /// text and hides the Disconnect button.
        /// </summary>
        private bool _isNewBinding;

        /// <summary>
        /// Held only while a parameters request is in flight; the success callback sets it back to
        /// null.
        /// </summary>
        private IMetadataProviderNativeClient _metadataClient;
        /// <summary>
        /// Parameters returned by the metadata client. Once set, LoadParameters skips the request.
        /// A failed request leaves it null, so the next opening of the picker asks again.
        /// </summary>
        private CPList _parameters;
        private ExecutionBlock _backPressedBlock;
        /// <summary>
        /// XMLA metadata resolved from the widget's MetadataId. It is null until
        /// CatalogMetadataReceived runs, and also when no metadata is returned.
        /// </summary>
        private RVXmlaItemMetadata _xmlaMetadata;

        private readonly IDataClientFactory dataClientFactory;

        /// <summary>
        /// The base receives null for two of its arguments; the remove block is assigned here
        /// instead, so the Disconnect button ends in BindingRemoved.
        /// </summary>
        protected FilterConnectionEditorViewBase(IDataClientFactory dataClientFactory, string contextId, GlobalFilter filter, Widget widget, Binding widgetBinding, FilterInfoSnapshot snapshot, ObjectBlock bindingUpdatedAction, ExecutionBlock cancelAction, ExecutionBlock backPressedBlock) : base(contextId, snapshot, null, null, cancelAction)
        {
            this.dataClientFactory = dataClientFactory;
            _connectedWidget = widget;
            _bindingUpdated = bindingUpdatedAction;
            _backPressedBlock = backPressedBlock;
            _removeBlock = new ExecutionBlock(
                () =>
                {
                    BindingRemoved();
                }
            );
            // No binding means a new connection. The operator defaults to between-two-dates for a
            // date filter and to Equals otherwise, and the source stays whatever Binding() sets,
            // which IsEmptyBindingSource treats as empty unless it carries a name.
            if (widgetBinding == null)
            {
                _binding = new Binding();
                _isNewBinding = true;
                _binding.Operator = snapshot.isDateFilter ? DashboardGlobalFilterBindingOperatorType.IsBetweenTwoDateValues : DashboardGlobalFilterBindingOperatorType.Equals;
                // Returning here keeps a new binding from being replaced by the clone step below.
                return;
            }

            _isNewBinding = false;
            // Edits in this dialog are made on the object returned by Clone, not on the binding
            // instance the widget passed in.
            _binding = (Binding)widgetBinding.Clone();
        }


        public override double GetCalculatedHeight()
        {
            // Fixed height taken from the theme's narrow dialog height, whatever the content.
            return CurrentTheme.NarrowDialogHeight;
        }

        public override double GetCalculatedWidth()
        {
            // Width is 450 density-independent units, scaled by Densify for the current screen.
            return NativeUIUtility.Utility().Densify(450);
        }

        /// <summary>
        /// Invoking the update callback with null means "remove this connection". Subclasses can
        /// override this to add steps.
        /// </summary>
        protected virtual void BindingRemoved()
        {
            if (_bindingUpdated != null)
            {
                _bindingUpdated.Invoke(null);
            }
        }

        private void BackPressed()
        {
            if (_backPressedBlock != null)
            {
                _backPressedBlock.Invoke();
            }
        }

        // subviews
        protected override void LoadSubviews()
        {
            base.LoadSubviews();

            // The header gets a back action only when a back block was supplied; with null the
            // header is built without one.
            PointExecutionBlock headerAction = _backPressedBlock != null ? new PointExecutionBlock((x, y) => { BackPressed(); }) : null;
            // Title is the localized caption, a colon and a space, then the connected widget's
            // title.
            string windgetTitle = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EditFilterConnection) + ": " + _connectedWidget.Title;
            _headerLabel = new CPModalHeaderLabel(ContextId, "header", windgetTitle,  NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EditFilterConnectionSubtitle), headerAction);
            _headerLabel.ShowSeparator = false;
            AddSubview(_headerLabel);
            _scrollView = new CPScrollView(ContextId);
            _scrollView.PinchGestureEnabled = false;
            AddSubview(_scrollView);
            // All rows are added to this container rather than to the scroll view, so the content
            // size set in SizeChanged lets them scroll together.
            _scrollViewContainer = new CPInteractionView(ContextId);
            _scrollViewContainer.SetCursor(CPCursors.Default);
            _scrollView.AddSubview(_scrollViewContainer);

            // Rounded border that clips the thumbnail to its corner radius; the thumbnail's own
            // border is hidden below.
            _widgetPlaceholderBorder = new CPView(ContextId);
            _widgetPlaceholderBorder.SetBorderWidth(CurrentTheme.BorderWidth1);
            _widgetPlaceholderBorder.SetBorderColor(CurrentTheme.ForegroundColor.Native);
            _widgetPlaceholderBorder.SetCornerRadius(CurrentTheme.ItemCornerRadius);
            _widgetPlaceholderBorder.ClipToBounds = true;
            _scrollViewContainer.AddSubview(_widgetPlaceholderBorder);
            _widgetPlaceholder = new DynamicWidgetThumbnail(ContextId);
            _widgetPlaceholder.SetModel(null, _connectedWidget, Snapshot.dashboard);
            _widgetPlaceholder.HideBorder = true;
            _widgetPlaceholderBorder.AddSubview(_widgetPlaceholder);

            _fieldLabel = new CPLabel(ContextId);
            _fieldLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Visualization));
            _fieldLabel.SetTextColor(CurrentTheme.ForegroundColor.Native);
            _fieldLabel.SetFont(CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
            _scrollViewContainer.AddSubview(_fieldLabel);

            _operatorLabel = new CPLabel(ContextId);
            _operatorLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Operator));
            _operatorLabel.SetTextColor(CurrentTheme.ForegroundColor.Native);
            _operatorLabel.SetFont(CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
            _scrollViewContainer.AddSubview(_operatorLabel);

            _filterLabel = new CPLabel(ContextId);
            _filterLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Filter));
            _filterLabel.SetTextColor(CurrentTheme.ForegroundColor.Native);
            _filterLabel.SetFont(CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
            _scrollViewContainer.AddSubview(_filterLabel);

            _fieldCellInfo = new RPEditorSettingsInfo();
            // XMLA specs get a different hint text and no type icon in the field cell.
            bool isXmla = _connectedWidget.DataSpec is XmlaDataSpec;
            bool isUpdateButtonEnaled = false;
            BindingSource bindingSource = _binding.Source;
            // For an empty source the cell shows a hint (a dimension hierarchy for XMLA, a field
            // otherwise) and Update stays disabled.
            if (IsEmptyBindingSource(bindingSource))
            {
                _fieldCellInfo.DisplayNameLocalizationKey = NativeEMLocalizeUtil.Localize(isXmla ? EMLocalizationKeys.XmlaSelectDimensionHierarchyHint : EMLocalizationKeys.SelectAField);
                _fieldCellInfo.TitleIcon = null;
            }
            else
            {
                // The raw name, resolved without a spec, is used for the icon lookup. The display
                // text is resolved with the spec, so tabular fields show their display name.
                string fieldName = GetBindingSourceName(bindingSource);
                _fieldCellInfo.DisplayNameLocalizationKey = GetBindingSourceName(bindingSource, _connectedWidget.DataSpec);
                if (!isXmla)
                {
                    _fieldCellInfo.TitleIcon = GetBindingSourceIcon(bindingSource, _connectedWidget.DataSpec, fieldName, this.IsDateFilterEditor());
                }
                isUpdateButtonEnaled = true;
            }
            // A click opens the picker that matches the widget's spec type; any other spec type
            // does nothing.
            _fieldCellInfo.ItemClickedAction = new ObjectBlock(
                (obj) =>
                {
                    if (_connectedWidget.DataSpec is TabularDataSpec)
                    {
                        ShowTabularFieldsPicker((RPEditorSettingsBaseCell)obj);
                        return;
                    }
                    if (_connectedWidget.DataSpec is XmlaDataSpec)
                    {
                        ShowXmlaFieldsPicker((RPEditorSettingsBaseCell)obj);
                    }
                }
            );

            _fieldCell = new RPEditorSettingsStringCell(ContextId, "field");
            _fieldCell.Data = _fieldCellInfo;
            _fieldCell.IsFocusable = true;
            _scrollViewContainer.AddSubview(_fieldCell);

            _operatorCell = new RPEditorSettingsStringCell(ContextId, "operator");
            _operatorCell.IsFocusable = true;
            _scrollViewContainer.AddSubview(_operatorCell);

            _filterCell = new RPEditorSettingsStringCell(ContextId, "filter");
            _filterCell.IsFocusable = true;
            _scrollViewContainer.AddSubview(_filterCell);
            // Update starts enabled only when the binding already had a non-empty source.
            SetUpdateButtonEnabledState(isUpdateButtonEnaled);

            LoadBottomButtons();

            // xmla metadata
            if (_connectedWidget.DataSpec is XmlaDataSpec && _connectedWidget.MetadataId != null)
            {
                ProgressHelper.ShowProgress(this);
                RVUtility.Utility(ContextId).ResolveCatalogItemMetadataAndRun(_connectedWidget.MetadataId, new ObjectBlock((o) =>
                {
                    CatalogMetadataReceived((ICatalogItemMetadata)o);
                }));
            }
        }


        /// <summary>
        /// Stores only the XMLA part of the resolved metadata; a null result leaves _xmlaMetadata
        /// null, and the schema view is then opened without it.
        /// </summary>
        private void CatalogMetadataReceived(ICatalogItemMetadata metadata)
        {
            ProgressHelper.HideProgress(this, false);
            _xmlaMetadata = metadata == null ? null : metadata.XmlaMetadata;
        }


        /// <summary>
        /// Anything that is neither a field nor a parameter source, including null, counts as
        /// empty.
        /// </summary>
        protected static bool IsEmptyBindingSource(BindingSource bindingSource)
        {
            if (bindingSource is FieldBindingSource)
            {
                return ((FieldBindingSource)bindingSource).FieldName == null;
            }
            else if (bindingSource is ParameterBindingSource)
            {
                return ((ParameterBindingSource)bindingSource).ParameterName == null;
            }

            return true;
        }

        /// <summary>
        /// With on true, the first row takes the given label and the operator and filter rows are
        /// hidden. SizeChanged checks only the operator label's IsHidden to skip both rows, and off
        /// restores the Visualization caption.
        /// </summary>
        protected void SwitchParametersMode(bool on, string label)
        {
            _fieldLabel.SetText(on ? label : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Visualization));
            _operatorLabel.IsHidden = on;
            _operatorCell.IsHidden = on;
            _filterLabel.IsHidden = on;
            _filterCell.IsHidden = on;
        }

        protected static string GetBindingSourceName(BindingSource bindingSource)
        {
            return GetBindingSourceName(bindingSource, null);
        }

        /// <summary>
        /// Example: a field source named "Sales" with a TabularDataSpec returns the spec's display
        /// name for "Sales"; without a spec it returns "Sales". A parameter source returns its
        /// parameter name, and any other source returns null.
        /// </summary>
        protected static string GetBindingSourceName(BindingSource bindingSource, DataSpec spec)
        {
            if (bindingSource is FieldBindingSource)
            {
                if (spec is TabularDataSpec)
                {
                    return ((TabularDataSpec)spec).GetFieldDisplayName(((FieldBindingSource)bindingSource).FieldName);
                }
                return ((FieldBindingSource)bindingSource).FieldName;
            }
            else if (bindingSource is ParameterBindingSource)
            {
                return ((ParameterBindingSource)bindingSource).ParameterName;
            }

            return null;
        }

        /// <summary>
        /// fieldName is the raw field name from GetBindingSourceName without a spec. Non-field
        /// sources get the DateTime icon only in the date filter editor, and otherwise no icon.
        /// </summary>
        private PathIcon GetBindingSourceIcon(BindingSource bindingSource, DataSpec dataSpec, string fieldName, bool isDateFilter)
        {
            if (bindingSource is FieldBindingSource)
            {
                // A fieldName that is no longer in the spec gets no icon.
                Field f = FiltersUtility.GetFieldForNameFromSpec(dataSpec, fieldName);
                if (f == null)
                {
                    return null;
                }
                return FiltersUtility.Utility(ContextId).GetIconForDataType(f.FieldType);
            }
            if (isDateFilter)
            {
                return FiltersUtility.Utility(ContextId).GetIconForDataType(DashboardDataType.DateTime);
            }
            return null;
        }

        // FilterSettingsEditorViewBase overrides
        protected override bool RemoveButtonVisible
        {
            get
            {
                // Disconnect is offered only for a binding that already existed.
                return !_isNewBinding;
            }
        }

        protected override string RemoveButtonText
        {
            get
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Disconnect);
            }
        }

        protected override bool RemoveButtonClosesPopup
        {
            get
            {
                // Tells the base not to close the popup when Disconnect is pressed; the remove
                // block only reports null through the update callback.
                return false;
            }
        }

        /// <summary>
        /// Besides the base checks, the source must be a field or parameter source with a non-null
        /// name; any other source type fails.
        /// </summary>
        protected override bool RequiredPropertiesAreSet()
        {
            if (base.RequiredPropertiesAreSet())
            {
                BindingSource bindingSource = _binding.Source;
                if (bindingSource is FieldBindingSource)
                {
                    return ((FieldBindingSource)bindingSource).FieldName != null;
                }
                else if (bindingSource is ParameterBindingSource)
                {
                    return ((ParameterBindingSource)bindingSource).ParameterName != null;
                }
            }

            return false;
        }

        // Handle tabular dataSource
        private void ShowTabularFieldsPicker(RPEditorSettingsBaseCell cell)
        {
            // Runs when a list item is picked. A Field reuses or creates a field source and a
            // PropertyDescriptor a parameter source. Switching kind replaces the whole source, so
            // the previous name is not kept. The block returns true after updating the cell and
            // enabling Update.
            CancellableObjectBlock fieldAction = new CancellableObjectBlock(
                (o) =>
                {
                    RPEditorSettingsInfo info = (RPEditorSettingsInfo)cell.Data;
                    if (o is Field)
                    {
                        Field f = (Field)o;
                        info.DisplayNameLocalizationKey = DashboardModelUtils.GetFieldDisplayName(f, false);
                        info.TitleIcon = FiltersUtility.Utility(ContextId).GetIconForDataType(f.FieldType);

                        if (!(_binding.Source is FieldBindingSource))
                        {
                            _binding.Source = new FieldBindingSource();
                        }
                        ((FieldBindingSource)_binding.Source).FieldName = f.FieldName;
                    }
                    else if (o is PropertyDescriptor)
                    {
                        PropertyDescriptor p = (PropertyDescriptor)o;
                        info.DisplayNameLocalizationKey = p.Name;
                        // The parameter's own type is mapped to a dashboard data type before the
                        // icon is looked up.
                        info.TitleIcon = FiltersUtility.Utility(ContextId).GetIconForDataType(FiltersUtility.Utility(ContextId).MapParameterType(p.Type));

                        if (!(_binding.Source is ParameterBindingSource))
                        {
                            _binding.Source = new ParameterBindingSource();
                        }
                        ((ParameterBindingSource)_binding.Source).ParameterName = p.Name;
                    }
                    cell.Data = info;
                    // Hook for subclasses to react to the new source. Here it runs before Update
                    // is enabled.
                    BindingSourceChanged(_binding.Source);
                    SetUpdateButtonEnabledState(true);
                    return true;
                }
            );

            // Marks the row matching the current source. The kind must match as well, so a
            // parameter with the same name as the bound field is not marked.
            CancellableObjectBlock isSelectedBlock = new CancellableObjectBlock(
                (o) =>
                {
                    BindingSource bindingSource = _binding.Source;
                    if (bindingSource is FieldBindingSource)
                    {
                        if (o is Field)
                        {
                            return ((Field)o).FieldName.Equals(((FieldBindingSource)bindingSource).FieldName);
                        }
                    }
                    else if (bindingSource is ParameterBindingSource)
                    {
                        if (o is PropertyDescriptor)
                        {
                            return ((PropertyDescriptor)o).Name.Equals(((ParameterBindingSource)bindingSource).ParameterName);
                        }
                    }

                    return false;
                }
            );

            CPList fields = null;

            // Date filters get the date-field list from the spec, and all other filters get the
            // general filter-field list.
            if (this.Snapshot.isDateFilter)
            {
                fields = FiltersUtility.Utility(ContextId).GetDateFilterFieldsForPopupFromSpec(_connectedWidget.DataSpec, fieldAction, isSelectedBlock);
            }
            else
            {
                fields = FiltersUtility.Utility(ContextId).GetFilterFieldsForPopupFromSpec(_connectedWidget.DataSpec, fieldAction, isSelectedBlock);
            }

            // Wrapped in a block so it can run either at once or after parameters have been
            // loaded.
            ExecutionBlock displayPopupBlock = new ExecutionBlock(
                () => CPPopupManager.ShowList(cell.PopupRelativeView, cell, fields, CPPopupPosition.CenterV, null, null)
            );

            // Only data sources accepted by SupportsParameters have their parameters appended. The
            // popup then waits behind a progress indicator on the cell.
            if (SupportsParameters(_connectedWidget.DataSpec.DataSourceItem, Snapshot.dashboard.DataSources))
            {
                ProgressHelper.ShowProgress(cell);
                LoadParameters(
                    _connectedWidget.DataSpec.DataSourceItem, 
                    Snapshot.dashboard.DataSources, 
                    fields, 
                    this.Snapshot.isDateFilter, 
                    new ExecutionBlock(
                        () =>
                        {
                            ProgressHelper.HideProgress(cell, false);
                            displayPopupBlock.Invoke();
                        }
                    ),
                    fieldAction, 
                    isSelectedBlock
                );
            }
            else
            {
                displayPopupBlock.Invoke();
            }
        }

        protected virtual void BindingSourceChanged(BindingSource source)
        {
            
        }

        /// <summary>
        /// Resolves the data source through ResourceItem when present, fetches parameters only on
        /// the first call, and appends them to result. continueBlock runs on success, on failure
        /// and on the cached path, so the popup still opens, with fields only, when loading fails.
        /// </summary>
        protected void LoadParameters(BaseDataSourceItem dataItem, CPList dataSources, CPList result, bool dateFilter, ExecutionBlock continueBlock, CancellableObjectBlock clickAction, CancellableObjectBlock isSelectedBlock)
        {
            BaseDataSourceItem dsItem = dataItem.ResourceItem == null ? dataItem : dataItem.ResourceItem;
            BaseDataSource ds = DashboardDocumentUtils.GetDataSource(dataSources, dsItem.DataSourceId);
            DataSourceItemMetadata metadataItem = new DataSourceItemMetadata();
            metadataItem.DataSource = ds;
            metadataItem.DataSourceItem = dsItem;

            if (_parameters == null)
            {
                _metadataClient = MetadataProviderNativeClientFactory.MetadataProviderNativeClient(ContextId, ds);
                _metadataClient.GetParameters(ds, metadataItem, new ObjectBlock(
                    (o) =>
                    {
                        // The client reference is dropped once its answer arrives; the parameters
                        // are cached for later openings.
                        _metadataClient = null;
                        _parameters = (CPList)o;
                        ProcessParameters(result, dateFilter, clickAction, isSelectedBlock);
                        continueBlock.Invoke();
                    }
                ), new ObjectBlock(
                    (o) =>
                    {
                        // On failure _parameters stays null and result is left unchanged; only the
                        // continuation runs.
                        continueBlock.Invoke();
                    }
                ));
            }
            else
            {
                // Cached path: no request is made, and the popup opens synchronously.
                ProcessParameters(result, dateFilter, clickAction, isSelectedBlock);
                continueBlock.Invoke();
            }
        }

        /// <summary>
        /// Example: 3 fields and 2 parameters give [Fields label, f1, f2, f3, Parameters label, p1,
        /// p2]. 0 fields and 2 parameters give [Parameters label, p1, p2]. 0 parameters leave
        /// result unchanged.
        /// </summary>
        private void ProcessParameters(CPList result, bool dateFilter, CancellableObjectBlock clickAction, CancellableObjectBlock isSelectedBlock)
        {
            CPList parameters = FiltersUtility.Utility(ContextId).GetFilterParametersForPopup(_parameters, dateFilter, clickAction, isSelectedBlock);

            int count = parameters.Count;
            if (count > 0)
            {
                if (result.Count > 0)
                {
                    result.Insert(0, new CPPopupListItemLabel(ContextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Fields)));
                }
                result.Add(new CPPopupListItemLabel(ContextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Parameters)));
            }
            for (int i = 0; i < count; i++)
            {
                result.Add(parameters[i]);
            }
        }

        /// <summary>
        /// REST and OData sources always qualify. SQL Server, Azure SQL and Postgres sources
        /// qualify only when the item is a stored procedure or function. A data source that cannot
        /// be found returns false.
        /// </summary>
        private static bool SupportsParameters(BaseDataSourceItem dsItem, CPList dataSources)
        {
            BaseDataSource ds;
            if (dsItem.ResourceItem != null)
            {
                ds = DashboardDocumentUtils.GetDataSource(dataSources, dsItem.ResourceItem.DataSourceId);
            }
            else
            {
                ds = DashboardDocumentUtils.GetDataSource(dataSources, dsItem.DataSourceId);
            }
            if (ds == null)
            {
                return false;
            }
            string provider = ds.Provider;
            return (provider == ProviderKeys.RESTProviderKey) || (provider == ProviderKeys.ODataProviderKey) || ((provider == ProviderKeys.SQLServerProviderKey || provider == ProviderKeys.AzureSQLProviderKey || provider == ProviderKeys.AzureSQLProviderKey || provider == ProviderKeys.PostgresProviderKey) && (IsStoredProcedure(dsItem)));
        }

        public static bool IsStoredProcedure(BaseDataSourceItem dsItem)
        {
            // An item counts as a procedure when its Properties hold a "Procedure" or a "Function"
            // key.
            return dsItem.Properties.ContainsKey("Procedure") || dsItem.Properties.ContainsKey("Function");
        }

        /// <summary>
        /// Subclasses return true for date filters. This drives the DateTime icon for non-field
        /// sources and ShowOnlyDateHierarchies in the XMLA picker.
        /// </summary>
        protected virtual bool IsDateFilterEditor()
        {
            return false;
        }

        // Handle Xmla dataSource
        private void ShowXmlaFieldsPicker(RPEditorSettingsBaseCell cell)
        {
            // The schema view lists dimension hierarchies only, without sets or levels, and only
            // date hierarchies when IsDateFilterEditor is true.
            RPEditorXmlaSchemaView xmlaSchemaView = new RPEditorXmlaSchemaView(dataClientFactory, ContextId, this, false, false);
            xmlaSchemaView.ShowSets = false;
            xmlaSchemaView.ShowLevels = false;
            xmlaSchemaView.ShowOnlyDimensions = true;
            xmlaSchemaView.ShowOnlyDateHierarchies = IsDateFilterEditor();
            if (_xmlaMetadata != null)
            {
                xmlaSchemaView.SetXmlaMetadata(_xmlaMetadata);
            }

            RPEditorXmlaSchema xmlaSchema = GetXmlaSchema();

            BaseDataSourceItem dsItem = _connectedWidget.DataSpec.DataSourceItem;
            BaseDataSource ds = DashboardDocumentUtils.GetDataSource(Snapshot.dashboard.DataSources, dsItem.DataSourceId);

            xmlaSchemaView.DataSourceItem = _connectedWidget.DataSpec.DataSourceItem;
            // The resolver reads the widget's schema version each time it is invoked, not a value
            // captured now.
            xmlaSchemaView.SchemaVersionResolver = () => _connectedWidget.XmlaDataSpec.SchemaVersion;
            xmlaSchemaView.DataSource = ds;

            // A schema loaded on an earlier opening is reused, and SchemaUpdated(null) refreshes
            // the view from it.
            if (xmlaSchema.IsLoaded())
            {
                xmlaSchemaView.SchemaUpdated(null);
            }
            else
            {
                DateTime? currentSchemaVersion = _connectedWidget.XmlaDataSpec.SchemaVersion;

                // The loaded options are stored in the shared schema object before the view is
                // updated, so later openings take the IsLoaded branch.
                FiltersUtility.Utility(ContextId).LoadXmlaSchema(ds, dsItem, currentSchemaVersion, xmlaSchemaView.ShowOnlyDateHierarchies, new ObjectBlock((sch) =>
                {
                    CPList options = (CPList)sch;
                    xmlaSchema.SchemaLoaded(options, ds);
                    xmlaSchemaView.SchemaUpdated(options);
                }), new ObjectBlock((error) =>
                {
                }));
            }

            // On selection the popup closes, the cell shows the element's unique name, and that
            // name becomes the field source's FieldName. A missing source is created first.
            xmlaSchemaView.onSelectedElementBlock = new ObjectBlock((o) =>
            {
                XmlaDimensionElement xmlaElement = ((RPEditorXMLADimensionFieldWrapper)o).XmlaElement;

                CPPopupManager.Manager(ContextId).ClosePopup(_xmlaPopupId, false);

                RPEditorSettingsInfo info = (RPEditorSettingsInfo)cell.Data;
                info.DisplayNameLocalizationKey = xmlaElement.UniqueName;

                if (_binding.Source == null)
                {
                    _binding.Source = new FieldBindingSource();
                }

                ((FieldBindingSource)_binding.Source).FieldName = xmlaElement.UniqueName;

                cell.Data = info;

                SetUpdateButtonEnabledState(true);
            });

            // Content popup of 300 by 400 density-independent units. Its id is kept so the
            // selection block can close it.
            _xmlaPopupId = CPPopupManager.ShowContentPopup(cell, cell, xmlaSchemaView, NativeUIUtility.Utility().Densify(300), NativeUIUtility.Utility().Densify(400), CPPopupPosition.CenterV, null, null);
        }

        /// <summary>
        /// Stacks the header, then the thumbnail on wide screens, then the label-and-cell rows
        /// inside the scroll container. Example: w = 450 at density 1 gives contentSize = min(200,
        /// 225) = 200 (also capped by the available height), so the thumbnail sits at x = 225 - 100
        /// = 125 and the first row starts at 200 + padding.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            double itemSize = CurrentTheme.LargeHitSize;
            double padding = CurrentTheme.Padding10;
            double itemH = CurrentTheme.LargeCardHeight;

            // Both offsets restart at 0, so repeated resizes do not accumulate.
            _top = 0;
            _scrollTop = 0;

            bool isMobile = CurrentTheme.IsSmallArea(w);

            //header
            _headerLabel.CalculateSizeToFit(w);
            // The header is at least one large card tall, or taller when its text needs more.
            itemH = Math.Max(itemH, _headerLabel.GetCalculatedHeight());
            MeasureView(_headerLabel, 0, _top, w, itemH, CurrentTheme.RestOpacity);

            _fieldLabel.CalculateSizeToFit();
            _operatorLabel.CalculateSizeToFit();
            _filterLabel.CalculateSizeToFit();

            double fieldLabelHeight = _fieldLabel.GetCalculatedHeight();
            double operatorLabelHeight = _operatorLabel.GetCalculatedHeight();
            double filterLabelHeight = _filterLabel.GetCalculatedHeight();

            // The scroll view starts one padding below the header; rows inside it are placed using
            // _scrollTop, which starts at 0.
            _top = _top + itemH + padding;

            double availableWidth = w;

            double contentSize = Math.Min(NativeUIUtility.Utility().Densify(200), availableWidth / 2);

            double availableHeight = _bottom - _top;

            // Small areas drop the thumbnail, and the rows start at the top of the scroll content.
            if (isMobile)
            {
                _widgetPlaceholderBorder.IsHidden = true;
                _widgetPlaceholder.IsHidden = true;
            }
            else
            {
                _widgetPlaceholderBorder.IsHidden = false;
                _widgetPlaceholder.IsHidden = false;
                contentSize = Math.Min(availableHeight, contentSize);
                _scrollViewContainer.MeasureView(_widgetPlaceholderBorder, (w / 2) - (contentSize / 2), _scrollTop, contentSize, contentSize);
                _widgetPlaceholderBorder.MeasureView(_widgetPlaceholder, 0, 0, contentSize, contentSize);
                _scrollTop += contentSize + padding;
            }

            double fieldLeft = 0;
            MeasureView(_fieldLabel, fieldLeft + padding, _scrollTop, w, fieldLabelHeight, CurrentTheme.RestOpacity);
            MeasureView(_fieldCell, fieldLeft, _scrollTop + fieldLabelHeight + padding, w, itemSize);
            // Each row advances the offset by label height + cell height + 2 × padding: one
            // padding between label and cell, and one below the cell.
            _scrollTop = _scrollTop + fieldLabelHeight + itemSize + padding * 2;

            // When parameters mode has hidden the operator row, the filter row is skipped as well.
            if (!_operatorLabel.IsHidden)
            {
                MeasureView(_operatorLabel, fieldLeft + padding, _scrollTop, w, operatorLabelHeight, CurrentTheme.RestOpacity);
                MeasureView(_operatorCell, fieldLeft, _scrollTop + operatorLabelHeight + padding, w, itemSize);
                _scrollTop = _scrollTop + operatorLabelHeight + itemSize + padding * 2;

                MeasureView(_filterLabel, fieldLeft + padding, _scrollTop, w, filterLabelHeight, CurrentTheme.RestOpacity);
                MeasureView(_filterCell, fieldLeft, _scrollTop + filterLabelHeight + padding, w, itemSize);
                _scrollTop = _scrollTop + filterLabelHeight + itemSize + padding * 2;
            }

            // Scroll view
            double scrollHeight = Math.Max(availableHeight, _scrollTop);
            // The scroll view fills the space between header and _bottom. Its content height is at
            // least that space, so scrolling starts only once the rows overflow.
            MeasureView(_scrollView, 0, _top, w, availableHeight);
            _scrollView.SetContentSize(w, scrollHeight);

            // Leaves _top at the content height measured inside the scroll container.
            _top = _scrollTop;
        }

        protected virtual double GetScrollHeight()
        {
            // Example: _bottom = 500 and LargeHitSize = 40 give 500 - 60 = 440.
            return _bottom - CurrentTheme.LargeHitSize * 1.5;
        }

        // ------------------------------------------------
        //
        // FilterSettingsEditorViewBase
        //
        // ------------------------------------------------
        protected override string GetUpdateButtonText()
        {
            // A new binding shows Connect; an existing one shows UpdateBinding.
            if (_isNewBinding)
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Connect);
            }
            else
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.UpdateBinding);
            }
        }

        protected override bool UpdateButtonClosesFilterDialog()
        {
            // The dialog stays open after Update; the callback receives the binding.
            return false;
        }

        protected override void UpdateFilter()
        {
            // The callback runs only when IsValid passes; otherwise pressing Update does nothing
            // here.
            if (_bindingUpdated != null && IsValid())
            {
                _bindingUpdated.Invoke(_binding);
            }
        }

        protected override bool UpdateButtonVisible
        {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// Needs a binding with both Source and Target set. Whether the source carries a name is
        /// checked in RequiredPropertiesAreSet.
        /// </summary>
        protected virtual bool IsValid()
        {
            if (_binding != null && _binding.Source != null && _binding.Target != null)
            {
                return true;
            }
            return false;
        }

        //-------------------
        //
        // WidgetEditorDelegate
        //
        //-------------------
        // ReSharper disable once InconsistentNaming
        public void NotifyWidgetUpdated(bool hardReload)
        {
        }

        /// <summary>
        /// The delegate notifications below have no effect in this dialog.
        /// </summary>
        public void NotifyThemeUpdated()
        {
        }

        public void NotifyDataRequestStarted()
        {
        }

        public void NotifyDataRequestCompleted()
        {
        }
        public void NotifyDataRequestFailed()
        {
        }

        public void AddUndoRedoChange(ExecutionBlock undoAction, ExecutionBlock redoAction)
        {
        }

        /// <summary>
        /// No widget proxy is provided to the schema view.
        /// </summary>
        public WidgetWrapper GetWidgetProxy()
        {
            return null;
        }

        public void ReloadWidgetData()
        {
        }

        public void CancelReloadData()
        {
        }

        public void RetrievingData()
        {    
        }

        public void ResourceReceived()
        {    
        }

        public void SchemaChanged()
        {    
        }

        public void WidgetDrilledUp()
        {
        }

        public void WidgetDrilledDown()
        {
        }

        public void SettingsUpdatedByVisualization(VisualizationSettings settings)
        {
        }

        public void SaveVisualizationBackup(Widget widget)
        {
        }

        /// <summary>
        /// Creates the schema object on first use and returns the same instance after that, so
        /// ShowXmlaFieldsPicker sees a schema loaded on an earlier call.
        /// </summary>
        public RPEditorXmlaSchema GetXmlaSchema()
        {
            if (_xmlaSchema == null)
            {
                _xmlaSchema = new RPEditorXmlaSchema(ContextId);
            }
            return _xmlaSchema;
        }

        /// <summary>
        /// Virtual so subclasses can enable statistical functions; here they are off.
        /// </summary>
        public virtual bool ShowStatisticalFunctions()
        {
            return false;
        }

        public bool CanAddCalculatedFields()
        {
            return false;
        }

        public bool CanAddPostCalculatedFields()
        {
            return false;
        }

        public bool IsVisualizationTypeEnabled(string uniqueIdentifier)
        {
            return false;
        }

        public CPList GetCustomVisualizationTypes()
        {
            return null;
        }

        public CPDictionary GetChartTypeConfigurations()
        {
            return null;
        }

        public RPChartTypeConfiguration GetChartTypeConfigurations(VisualizationType vizType, string title)
        {
            return null;
        }

        public void ShowServerSideAggregationDialog(CPViewBase relativeView, bool fromCalculatedFields, ExecutionBlock callback)
        {
        }

        /// <summary>
        /// No provider metadata is supplied.
        /// </summary>
        public ProviderMetadata GetProviderMetadata()
        {
            return null;
        }
    }
}
