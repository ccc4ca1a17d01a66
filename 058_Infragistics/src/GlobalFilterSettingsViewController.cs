/*
 * Drives the settings screen for a dashboard-level filter that takes its values from a data
 * source. Each filter is held either as a tabular filter (a data spec plus a selected field) or as
 * an XMLA filter (dimension, hierarchy, level and optional measure names). CreateSettingsVVelviDex
 * chooses the form from the snapshot's filter. For providers that IsXmlaPretenderProvider accepts,
 * editing works on an XMLA form while the snapshot keeps a converted tabular copy.
 * ResolveFilterSettings builds the rows, whose callbacks change the filter, the Snapshot and
 * _displayFieldSet and then call ReloadFilterSettings to rebuild the rows; UpdateDataSource
 * recreates the filter, snapshot and connected-widgets view when the source changes.
 */
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Reveal.Sdk;
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.Localization;

namespace Infragistics
{
    /// <summary>
    /// Implements the widget editor delegate itself, mostly with empty members, so it can be passed
    /// where such a delegate is needed. The row builders test _tabularFilter before _xmlaFilter, so
    /// the tabular form takes precedence whenever it is set.
    /// </summary>
    public class GlobalFilterSettingsViewController : GlobalFilterSettingsEditorViewControllerBase, WidgetEditorDelegate
    {
        /// <summary>
        /// Hierarchy parameter lists keyed by metadata item id; LoadHierarchyParameters returns
        /// early without fetching when the id is already a key.
        /// </summary>
        private CPDictionary _hierarchyParameters = new CPDictionary();
        /// <summary>
        /// Shown as the last content row of the Settings section; it is rebuilt by every call to
        /// CreateSettingsVVelviDex, so it always matches the current Snapshot.
        /// </summary>
        private ConnectedWidgetsView _connectedWidgets;
        private TabularGlobalFilter _tabularFilter;
        private XmlaGlobalFilter _xmlaFilter;
        private RPEditorXmlaSchema _xmlaSchema;
        /// <summary>
        /// Id of whichever XMLA schema popup is open, the dimension picker or the measure picker;
        /// their selection callbacks use it to close the popup.
        /// </summary>
        private string _xmlaPopupId;
        private IMetadataProviderNativeClient _metadataClient;
        private MetadataItem _metadataItem;
        /// <summary>
        /// Set only by the success callback of LoadHierarchyParameters; it decides whether the
        /// Hierarchy row appears.
        /// </summary>
        private bool _hasHierarchyParameters;
        /// <summary>
        /// True once a field or XMLA element has been picked, or from the start when an existing
        /// snapshot is edited; it gates the whole Settings section and whether picking a field also
        /// renames the title bar.
        /// </summary>
        private bool _displayFieldSet;
        /// <summary>
        /// Id of the selection-options popup, kept so a close notification can be attached to it.
        /// </summary>
        private string _popupId;
        /// <summary>
        /// Catalog metadata for the XMLA filter, filled asynchronously by CatalogMetadataReceived
        /// and handed to the dimension picker only when it is non-null.
        /// </summary>
        private RVXmlaItemMetadata _xmlaMetadata;

        /// <summary>
        /// Constructor for a brand-new filter: nothing is picked yet, so only the configuration
        /// section is shown until a field is chosen.
        /// </summary>
        public GlobalFilterSettingsViewController(
          IDataClientFactory dataClientFactory,
          string contextId,
          FiltersInEditModeDelegate filterDelegate,
          WidgetEditorDelegate editorDelegate,
          BaseDataSource ds,
          BaseDataSourceItem dsItem,
          DateTime? schemaVersion,
          string catalogItemMetadataId,
          DoubleObjectBlock filterUpdated,
          ExecutionBlock cancelAction)
          : base(contextId, filterDelegate, editorDelegate, ds, dsItem, schemaVersion, catalogItemMetadataId, filterUpdated, cancelAction, dataClientFactory)
        {
            this._displayFieldSet = false;
            this.CreateSettingsVVelviDex(filterDelegate, editorDelegate);
        }

        /// <summary>
        /// Constructor for editing an existing filter snapshot; a non-null snapshot counts as
        /// already having its field picked, so the Settings section appears at once.
        /// </summary>
        public GlobalFilterSettingsViewController(
          IDataClientFactory dataClientFactory,
          string contextId,
          FiltersInEditModeDelegate filterDelegate,
          WidgetEditorDelegate editorDelegate,
          FilterInfoSnapshot snapshot,
          DoubleObjectBlock filterUpdated,
          ExecutionBlock cancelAction)
          : base(contextId, filterDelegate, editorDelegate, snapshot, filterUpdated, cancelAction, dataClientFactory)
        {
            this._displayFieldSet = snapshot != null;
            this.CreateSettingsVVelviDex(filterDelegate, editorDelegate);
        }

        /// <summary>
        /// Needs Snapshot to be set already, either by the base constructor or by UpdateDataSource.
        /// Any snapshot filter that is not an XmlaGlobalFilter is cast to TabularGlobalFilter, so
        /// the filter must be one of those two types or the cast throws.
        /// </summary>
        private void CreateSettingsVVelviDex(
          FiltersInEditModeDelegate filterDelegate,
          WidgetEditorDelegate editorDelegate)
        {
            // The callbacks let the connected-widgets view rebuild these settings and open or
            // close the binding editor that this controller hosts.
            this._connectedWidgets = new ConnectedWidgetsView(this.dataClientFactory, this.ContextId, this.FilterDelegate, this.EditorDelegate, (ExecutionBlock)(() => this.ReloadFilterSettings()), this.Snapshot, (ObjectBlock)(o => this.ShowBindingEditor((CPViewBase)o)), (ExecutionBlock)(() => this.HideBindingEditor()));
            this._connectedWidgets.GetParentViewController = (ObjectExecutionBlock)(() => this);
            object filter = this.Snapshot.GetFilter();
            // An existing XMLA filter is kept for editing. For XmlaPretenderProvider providers the
            // snapshot also receives a tabular copy. A tabular filter on such a provider is
            // converted the other way, so it is edited as XMLA while the snapshot keeps the
            // tabular original.
            if (filter is XmlaGlobalFilter)
            {
                this._xmlaFilter = (XmlaGlobalFilter)filter;
                this.UpdateSnapshotFilter();
            }
            else if (RPDatasourceHelper.IsXmlaPretenderProvider(this.ContextId, this.CurrentDataSource.Provider))
                this._xmlaFilter = GlobalFilterSettingsViewController.ConvertToXmlaFilter((TabularGlobalFilter)filter);
            else
                this._tabularFilter = (TabularGlobalFilter)filter;
        }

        /// <summary>
        /// Completion of the catalog lookup started in ViewDidLoad: it hides the progress shown
        /// there and keeps the XMLA metadata, or null when no item came back.
        /// </summary>
        private void CatalogMetadataReceived(ICatalogItemMetadata itemMetadata)
        {
            ProgressHelper.HideProgress(View, false);
            this._xmlaMetadata = itemMetadata == null ? null : itemMetadata.XmlaMetadata;
        }

        public override void ViewDidLoad()
        {
            base.ViewDidLoad();
            // Section headers are always on because the rows are grouped into the configuration
            // and Settings sections.
            this.Dsh.AlwaysDisplaySectionHeaders = true;
            // Hierarchy parameters are looked up only for tabular filters; XMLA filters never get
            // the Hierarchy row.
            if (this._tabularFilter != null)
                this.LoadHierarchyParameters();
            // The help button is added only outside embedded SDK use.
            if (!SdkUtility.IsEmbedded())
            {
                CPIconLabelButton helpButton = this.CurrentTheme.CreateNavBarButton((string)null, EMIcons.Icons().GetHelpIcon(), (PointExecutionBlock)((x, y) => this.OpenHelp()));
                this.AddRightBarButtonItem(helpButton);
            }
            // Catalog metadata is fetched only for an XMLA filter that carries a metadata id; the
            // progress indicator stays up until CatalogMetadataReceived runs.
            if (this._xmlaFilter == null || this._xmlaFilter.MetadataId == null)
                return;
            ProgressHelper.ShowProgress(View);
            RVUtility.Utility(ContextId).ResolveCatalogItemMetadataAndRun(_xmlaFilter.MetadataId, (ObjectBlock) (o => CatalogMetadataReceived((ICatalogItemMetadata) o)));
        }

        /// <summary>
        /// Builds an empty snapshot for the current dashboard and widget, with defaults that match
        /// the ones CreateFilter applies: dynamic, empty selection allowed, multiple selection
        /// allowed. It sets no filter; callers attach one with SetFilter.
        /// </summary>
        protected override FilterInfoSnapshot CreateSnapshot()
        {
            GlobalFilterSnapshot globalFilterSnapshot = new GlobalFilterSnapshot()
            {
                dashboard = this.FilterDelegate.GetCurrentDashboard(),
                widget = this.FilterDelegate.GetCurrentWidget()
            };
            globalFilterSnapshot.themeId = globalFilterSnapshot.dashboard.ThemeId;
            globalFilterSnapshot.isGlobalFilter = true;
            globalFilterSnapshot.hasHierarchy = false;
            globalFilterSnapshot.isDateFilter = false;
            globalFilterSnapshot.isTimeFilter = false;
            globalFilterSnapshot.isDynamic = true;
            globalFilterSnapshot.isInEditMode = true;
            globalFilterSnapshot.useApplicationTheme = false;
            globalFilterSnapshot.useDashboardBackground = true;
            globalFilterSnapshot.allItemsSelected = false;
            globalFilterSnapshot.allowEmptySelection = true;
            globalFilterSnapshot.allowMultipleSelection = true;
            return (FilterInfoSnapshot)globalFilterSnapshot;
        }

        /// <summary>
        /// XMLA-compatible providers get an XmlaGlobalFilter right away. Other providers get a
        /// tabular filter whose data spec has empty bindings and no fields yet: the field schema
        /// arrives asynchronously, so the filter is returned before FilterSchemaReceived fills in
        /// spec.Fields.
        /// </summary>
        protected override object CreateFilter()
        {
            DataSourceBasedGlobalFilter filter = (DataSourceBasedGlobalFilter)null;
            if (RPDatasourceHelper.IsXmlaCompatibleProvider(this.ContextId, this.CurrentDataSource.Provider))
            {
                XmlaGlobalFilter xmlaGlobalFilter = new XmlaGlobalFilter()
                {
                    DataSourceItem = this.CurrentDataSourceItem,
                    SchemaVersion = this.CurrentSchemaVersion,
                    MetadataId = this.CurrentCatalogItemMetadataId
                };
                // Expiration is copied only when it holds a value; otherwise the filter keeps its
                // own default.
                if (!NativeNullableUtility.IsNullInt(this.CurrentExpiration))
                    xmlaGlobalFilter.Expiration = this.CurrentExpiration;
                filter = (DataSourceBasedGlobalFilter)xmlaGlobalFilter;
            }
            else
            {
                TabularDataSpec spec = new TabularDataSpec();
                ((DataSpec)spec).Bindings = new DataSpecBindings();
                ((DataSpec)spec).Bindings.Bindings = new List<Binding>();
                ((DataSpec)spec).DataSourceItem = this.CurrentDataSourceItem;
                if (!NativeNullableUtility.IsNullInt(this.CurrentExpiration))
                {
                    ((DataSpec)spec).Expiration = this.CurrentExpiration.Value;
                }
                IDashboardDocument currentDashboard = this.FilterDelegate.GetCurrentDashboard();
                TabularGlobalFilter tabularGlobalFilter = new TabularGlobalFilter();
                tabularGlobalFilter.DataSpec = spec;
                filter = (DataSourceBasedGlobalFilter)tabularGlobalFilter;
                // The lambda captures this same filter and spec, so the schema that arrives later
                // is written into the objects already returned to the caller. A failed request
                // only shows a localized error popup and leaves the field list empty.
                FiltersUtility.Utility(this.ContextId).GetFilterSchema(this.dataClientFactory, currentDashboard, this.CurrentDataSourceItem, (ObjectBlock)(obj => this.FilterSchemaReceived(filter, spec, (List<ReportPlus.DashboardModel.Field>)obj)), (DataLayerErrorBlock)(error => CPPopupManager.NotifyErrorMessage(this.View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), error.ErrorMessage, (string)null)));
            }
            // These settings apply to both kinds: a new id, a localized default title, and the
            // same selection flags CreateSnapshot sets on the snapshot.
            filter.Id = NativeDataLayerUtility.NewUuid();
            filter.AllowEmptySelection = true;
            filter.AllowMultipleSelection = true;
            filter.Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Filter);
            filter.IsDynamic = true;
            return (object)filter;
        }

        /// <summary>
        /// With a catalog item metadata id, the raw fields first go through catalog metadata
        /// processing; on success the filter also records that metadata id and gets the processed
        /// fields. On failure it falls back to the raw fields, so the spec gets fields in both
        /// cases.
        /// </summary>
        protected void FilterSchemaReceived(
          DataSourceBasedGlobalFilter filter,
          TabularDataSpec spec,
          List<ReportPlus.DashboardModel.Field> fields)
        {
            if (this.CurrentCatalogItemMetadataId != null)
                RVCatalogMetadataUtils.ProcessWidgetMetadata(this.ContextId, this.CurrentCatalogItemMetadataId, fields, (ObjectBlock)(newFields =>
        {
          filter.MetadataId = this.CurrentCatalogItemMetadataId;
          this.ProcessFilterSchema(filter, spec, (List<ReportPlus.DashboardModel.Field>) newFields);
        }), (DataLayerErrorBlock) (e => this.ProcessFilterSchema(filter, spec, fields)));
            else
                this.ProcessFilterSchema(filter, spec, fields);
        }

        /// <summary>
        /// The spec's fields are assigned even when filter is null; only the reattachment of the
        /// spec to the filter is skipped. The filter is treated as tabular because only the tabular
        /// branch of CreateFilter gets here.
        /// </summary>
        private void ProcessFilterSchema(
          DataSourceBasedGlobalFilter filter,
          TabularDataSpec spec,
          List<ReportPlus.DashboardModel.Field> fields)
        {
            spec.Fields = fields;
            if (filter == null)
                return;
            ((TabularGlobalFilter)(object)filter).DataSpec = spec;
        }

        protected override string GetFilterTitle()
        {
            return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DashboardFilter);
        }

        /// <summary>
        /// Decides whether the filter can be saved by reading the snapshot's filter, not the edited
        /// fields. For XmlaPretenderProvider providers that is the tabular copy, so its
        /// SelectedFieldName counts. Any other filter type returns false.
        /// </summary>
        protected override bool RequiredPropertiesAreSet()
        {
            object filter = this.Snapshot.GetFilter();
            if (filter is TabularGlobalFilter)
                return ((TabularGlobalFilter)filter).SelectedFieldName != null;
            return filter is XmlaGlobalFilter && ((XmlaGlobalFilter)filter).DimensionUniqueName != null;
        }

        /// <summary>
        /// Keeps the snapshot's tabular copy in step with _xmlaFilter for XmlaPretenderProvider
        /// providers; for other providers it does nothing.
        /// </summary>
        private void UpdateSnapshotFilter()
        {
            if (!RPDatasourceHelper.IsXmlaPretenderProvider(this.ContextId, this.CurrentDataSource.Provider))
                return;
            this.Snapshot.SetFilter((object)this.ConvertToTabularFilter(this._xmlaFilter));
        }

        /// <summary>
        /// Builds the rows in order: the data source row, then the field row (tabular) or dimension
        /// row (XMLA). When _displayFieldSet is true it adds a Settings section with the selection
        /// row, then either data filters and hierarchy (tabular) or measure (Analysis Services
        /// XMLA), and finally the connected widgets. In each CreateProperty call the first callback
        /// handles a tap on the cell and the second fills in its display values.
        /// </summary>
        protected override CPList ResolveFilterSettings()
        {
            CPList cpList = new CPList();
            string section = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ConfigureYourFilter);
            // The data source row's tap opens the overflow menu of ShowDataSourceOverflowOptions;
            // its second callback marks the cell as one that can be highlighted.
            cpList.Add((object)RPEditorSettingsDataSourceInfo.CreateDataSourceMetaDataProperty("", this.CurrentDataSourceMetadata.LocalizedGroupName, section, RPEditorSettingsDisplayValueType.DataSourceMetaData, this.CurrentDataSourceItem, this.FilterDelegate.GetCurrentDashboard(), (ObjectBlock)(obj => this.ShowDataSourceOverflowOptions((CPGridViewCellBase)obj)), (ObjectBlock)(obj => ((RPDatasourceCellDataBase)((RPEditorSettingsDataSourceInfo)obj).DisplayObject).CanHighlight = true)));
            if (this._tabularFilter != null)
            {
                cpList.Add((object)RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DisplayedField), section, RPEditorSettingsDisplayValueType.String, (ObjectBlock)(obj =>
		{
			RPEditorSettingsBaseCell cell = (RPEditorSettingsBaseCell)obj;
			// Shows the filter's candidate fields; the first callback runs when a field is picked,
			// and the second tells the popup which field is currently selected.
			CPList fieldsForPopupFromFilter = FiltersUtility.Utility(this.ContextId).GetFilterFieldsForPopupFromFilter(this._tabularFilter, (CancellableObjectBlock)(o => 
                        {
                          ReportPlus.DashboardModel.Field field = (ReportPlus.DashboardModel.Field)o;
                          RPEditorSettingsInfo objectValues1 = (RPEditorSettingsInfo)((CPGridViewCellBase)cell).Data;
                          objectValues1.DisplayString = field.FieldName;
                          string fieldDisplayName = DashboardModelUtils.GetFieldDisplayName(field, false);
                          // The title follows the field only if it has not been renamed. For
                          // example, with a title and snapshot name both "Filter", picking
                          // "Region" renames the filter to "Region"; a custom name such as "Sales
                          // area" is kept.
                          if (this.Snapshot.filterName == null || this.Snapshot.filterName == this._tabularFilter.Title)
                              this.SetFilterTitle(fieldDisplayName);
                          // The title bar is renamed only on the first pick; after that it keeps
                          // its text.
                          if (!this._displayFieldSet)
                              this.TitleBar.Title = fieldDisplayName;
                          FiltersUtility.Utility(this.ContextId).SetSelectedFieldToGlobalFilter(this._tabularFilter, field);
                          ((CPGridViewCellBase)cell).Data = (object)objectValues1;
                          // Marking the field as set and reloading makes the Settings section
                          // appear under this row.
                          this._displayFieldSet = true;
                          this.SetUpdateButtonEnabledState(true);
                          this.ReloadFilterSettings();
                          return true;
                        }), (CancellableObjectBlock)(o => FiltersUtility.Utility(this.ContextId).IsGlobalFilterFieldSelected(this._tabularFilter, (ReportPlus.DashboardModel.Field)o)));
			CPPopupManager.ShowList(((RPEditorSettingsBaseCell)cell).PopupRelativeView, (CPViewBase)cell, fieldsForPopupFromFilter, CPPopupPosition.CP_POPUP_POSITION_BOTTOM_CENTERED_VERTICALLY, (string)null, (ExecutionBlock)null);
		}), (ObjectBlock)(obj =>
		{
			RPEditorSettingsInfo objectValues = (RPEditorSettingsInfo)obj;
			string filterFieldName = FiltersUtility.Utility(this.ContextId).GetFilterFieldName(this._tabularFilter);
			// With no field picked the row shows the "select a field" hint. Otherwise it shows the
			// filter title, or the field name when the title is empty.
			objectValues.DisplayString = filterFieldName != null ? (string.IsNullOrEmpty(this._tabularFilter.Title) ? filterFieldName : this._tabularFilter.Title) : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectAField);
			objectValues.IsRequired = true;
		})));
            }
            else if (this._xmlaFilter != null)
                cpList.Add((object)RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.XmlaDisplayElements), section, RPEditorSettingsDisplayValueType.String, (ObjectBlock)(obj =>
		{
			// Opens a schema browser that lists only dimensions, their hierarchies and levels,
			// without sets, for the filter's data source and schema version.
			RPEditorSettingsBaseCell cell = (RPEditorSettingsBaseCell)obj;
			RPEditorXmlaSchemaView xmlaSchemaView = new RPEditorXmlaSchemaView(this.dataClientFactory, this.ContextId, (RPEditorXmlaSchemaViewDelegate)this, false, false);
			xmlaSchemaView.ShowOnlyDimensions = true;
			xmlaSchemaView.ShowSets = false;
			xmlaSchemaView.DataSource = this.CurrentDataSource;
			xmlaSchemaView.DataSourceItem = this.CurrentDataSourceItem;
			xmlaSchemaView.SchemaVersionResolver = (Func<DateTime?>)(() => this.CurrentSchemaVersion);
			if (this._xmlaMetadata != null)
				xmlaSchemaView.SetXmlaMetadata(this._xmlaMetadata);
			// The schema is cached in GetXmlaSchema: once loaded, the view is refreshed with null;
			// otherwise it is loaded, stored in the cache, and passed on. A load error gives the
			// view an empty list.
			if (this.GetXmlaSchema().IsLoaded())
			{
				xmlaSchemaView.SchemaUpdated((CPList)null);
			}
			else
			{
                FiltersUtility.Utility(this.ContextId).LoadXmlaSchema(this.CurrentDataSource, this.CurrentDataSourceItem, this.CurrentSchemaVersion, false, (ObjectBlock)(schema => 
                            {
                              CPList tupleSchema = (CPList)schema;
                              this.GetXmlaSchema().SchemaLoaded(tupleSchema, this.CurrentDataSource);
                              xmlaSchemaView.SchemaUpdated(tupleSchema);
                            }), (ObjectBlock)(e => xmlaSchemaView.SchemaUpdated(new CPList())));
			}
			xmlaSchemaView.onSelectedElementBlock = (ObjectBlock)(o =>
			{
				// Resets hierarchy and level, then fills in only what the picked element provides.
				// A dimension sets just its name; a hierarchy also sets the hierarchy name; a
				// level sets the level name plus the hierarchy it belongs to.
				XmlaDimensionElement xmlaElement = ((RPEditorXMLADimensionFieldWrapper)o).XmlaElement;
				this._xmlaFilter.DimensionUniqueName = xmlaElement.DimensionUniqueName;
				this._xmlaFilter.HierarchyUniqueName = (string)null;
				this._xmlaFilter.LevelUniqueName = (string)null;
				if (xmlaElement is XmlaHierarchy)
				{
					this._xmlaFilter.HierarchyUniqueName = xmlaElement.UniqueName;
				}
				else if (xmlaElement is XmlaHierarchyLevel)
				{
					this._xmlaFilter.HierarchyUniqueName = ((XmlaHierarchyLevel)xmlaElement).HierarchyUniqueName;
					this._xmlaFilter.LevelUniqueName = xmlaElement.UniqueName;
				}
				// Closes the picker first, then updates the row text with the most specific name
				// and renames the filter after the element's caption.
				CPPopupManager.Manager(this.ContextId).ClosePopup(this._xmlaPopupId, false);
				RPEditorSettingsInfo objectValues = (RPEditorSettingsInfo)((CPGridViewCellBase)cell).Data;
				objectValues.DisplayString = GlobalFilterSettingsViewController.GetXmlaFilterSelectedUniqueName(this._xmlaFilter);
				this.SetFilterTitle(xmlaElement.Caption);
				((CPGridViewCellBase)cell).Data = (object)objectValues;
				this._displayFieldSet = true;
				// Syncs the tabular copy before the reload so the saved snapshot matches the new
				// selection.
				this.UpdateSnapshotFilter();
				this.SetUpdateButtonEnabledState(true);
				this.ReloadFilterSettings();
			});
			// The popup is 300 by 400 units, scaled for screen density by Densify.
			this._xmlaPopupId = CPPopupManager.ShowContentPopup((CPViewBase)cell, (CPViewBase)cell, (CPViewBase)xmlaSchemaView, NativeUIUtility.Utility().Densify(300.0), NativeUIUtility.Utility().Densify(400.0), CPPopupPosition.CP_POPUP_POSITION_BOTTOM_CENTERED_VERTICALLY, (string)null, (ExecutionBlock)null);
		}), (ObjectBlock)(obj =>
		{
			RPEditorSettingsInfo objectValues = (RPEditorSettingsInfo)obj;
			// The row shows the most specific selected name or a hint; it is marked required only
			// while nothing is selected.
			string xmlaFilterSelectedUniqueName = GlobalFilterSettingsViewController.GetXmlaFilterSelectedUniqueName(this._xmlaFilter);
			objectValues.DisplayString = xmlaFilterSelectedUniqueName != null ? xmlaFilterSelectedUniqueName : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.XmlaSelectDimensionHint);
			objectValues.IsRequired = xmlaFilterSelectedUniqueName == null;
		})));
            // This section appears only after a field or element has been picked, so the options
            // below always have a filter to act on.
            if (this._displayFieldSet)
            {
                section = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Settings);
                cpList.Add((object)RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Selection), section, RPEditorSettingsDisplayValueType.String, (ObjectBlock)(obj =>
		{
			RPEditorSettingsBaseCell cell = (RPEditorSettingsBaseCell)obj;
			// Both options act on the edited filter, tabular if set, otherwise XMLA, and mirror
			// each change into the snapshot.
			DataSourceBasedGlobalFilter gf = this._tabularFilter != null ? (DataSourceBasedGlobalFilter)this._tabularFilter : (DataSourceBasedGlobalFilter)this._xmlaFilter;
			CPList list = new CPList();
			CPPopupListItem multiple = (CPPopupListItem)null;
			// Toggles multiple selection on the filter, copies the value into the snapshot,
			// updates the check mark and re-applies the cell's own Data so the row reflects the
			// change.
			multiple = new CPPopupListItem(this.ContextId, (PathIcon)null, 0, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.MultipleSelection), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.MultipleSelectionMessage), gf.AllowMultipleSelection, (object)cell, (CancellableObjectBlock)(o =>
			{
				gf.AllowMultipleSelection = !gf.AllowMultipleSelection;
				this.Snapshot.allowMultipleSelection = gf.AllowMultipleSelection;
				((CPPopupListItemBase)multiple).IsSelected = gf.AllowMultipleSelection;
				((CPGridViewCellBase)cell).Data = ((CPGridViewCellBase)cell).Data;
				return false;
			}))
			{
				AlwaysShowRadialSelectionIndicator = true,
				AllowMultipleSelection = true,
				SelectionMode = CPPopupListItemSelectionMode.CP_POPUPLISTITEM_SELECTIONMODE_SINGLE
			};
			list.Add((object)multiple);
			CPPopupListItem empty = (CPPopupListItem)null;
			// The "required" option is the inverse of AllowEmptySelection: it is checked when an
			// empty selection is not allowed, and tapping it flips that flag.
			empty = new CPPopupListItem(this.ContextId, (PathIcon)null, 0, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.RequiredSelection), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.RequiredSelectionMessage), !gf.AllowEmptySelection, (object)cell, (CancellableObjectBlock)(o =>
			{
				gf.AllowEmptySelection = !gf.AllowEmptySelection;
				this.Snapshot.allowEmptySelection = gf.AllowEmptySelection;
				((CPPopupListItemBase)empty).IsSelected = !gf.AllowEmptySelection;
				((CPGridViewCellBase)cell).Data = ((CPGridViewCellBase)cell).Data;
				return false;
			}))
			{
				AlwaysShowRadialSelectionIndicator = true,
				AllowMultipleSelection = true,
				SelectionMode = CPPopupListItemSelectionMode.CP_POPUPLISTITEM_SELECTIONMODE_SINGLE
			};
			list.Add((object)empty);
			this._popupId = CPPopupManager.ShowList(((RPEditorSettingsBaseCell)cell).PopupRelativeView, list, (ExecutionBlock)null);
			// When the popup closes, the cell's Data is re-applied once more so the summary text
			// shows the final choice.
			CPPopupManager.Manager(this.ContextId).SubscribeToBeNotifiedWhenPopupCloses(this._popupId, (ExecutionBlock)(() => ((CPGridViewCellBase)cell).Data = ((CPGridViewCellBase)cell).Data));
		}), (ObjectBlock)(obj =>
		{
			RPEditorSettingsInfo objectValues = (RPEditorSettingsInfo)obj;
			string str = (string)null;
			// Builds the summary, for example multiple selection with empty selection disallowed
			// gives "Multiple, Required", while single selection with empty allowed gives just
			// "Single".
			DataSourceBasedGlobalFilter basedGlobalFilter = this._tabularFilter != null ? (DataSourceBasedGlobalFilter)this._tabularFilter : (DataSourceBasedGlobalFilter)this._xmlaFilter;
			if (basedGlobalFilter.AllowMultipleSelection)
				str = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Multiple);
			else
				str = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Single);
			if (!basedGlobalFilter.AllowEmptySelection)
				str = str + ", " + NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Required);

			objectValues.DisplayString = str;
		})));
                if (this._tabularFilter != null)
                {
                    // Tabular filters get a data filters row and, only when the data source
                    // reports hierarchy parameters, a Hierarchy row.
                    cpList.Add((object)RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DataFilters), section, RPEditorSettingsDisplayValueType.String, (ObjectBlock)(obj => this.ShowDataFiltersPicker((RPEditorSettingsBaseCell)obj)), (ObjectBlock)(obj => this.SetupDataFilters((RPEditorSettingsInfo)obj))));
                    if (this._hasHierarchyParameters)
                        cpList.Add((object)RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Hierarchy), section, RPEditorSettingsDisplayValueType.String, (ObjectBlock)(obj => this.ShowHierarchyEditor((RPEditorSettingsBaseCell)obj)), (ObjectBlock)(obj => this.SetupHierarchy((RPEditorSettingsInfo)obj))));
                }
                else if (this._xmlaFilter != null && RPDatasourceHelper.IsAnalysisServicesProvider(this.CurrentDataSource.Provider))
                cpList.Add((object)RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.XmlaWithDataForMeasure), section, RPEditorSettingsDisplayValueType.String, (ObjectBlock)(obj =>
		{
			// Measure picker for Analysis Services XMLA filters: the same schema browser, limited
			// to measures, sharing the cached schema and the popup id with the dimension picker.
			RPEditorSettingsBaseCell cell = (RPEditorSettingsBaseCell)obj;
			RPEditorXmlaSchemaView toSet = new RPEditorXmlaSchemaView(this.dataClientFactory, this.ContextId, (RPEditorXmlaSchemaViewDelegate)this, false, false);
			toSet.ShowOnlyMeasures = true;
			toSet.DataSource = this.CurrentDataSource;
			toSet.DataSourceItem = this.CurrentDataSourceItem;
			toSet.SchemaVersionResolver = (Func<DateTime?>)(() => this.CurrentSchemaVersion);
			if (this.GetXmlaSchema().IsLoaded())
			{
				toSet.SchemaUpdated((CPList)null);
			}
                else
                {
                    FiltersUtility.Utility(this.ContextId).LoadXmlaSchema(this.CurrentDataSource, this.CurrentDataSourceItem, this.CurrentSchemaVersion, false, (ObjectBlock)(schema => 
                            {
                              CPList tupleSchema = (CPList)schema;
                              this.GetXmlaSchema().SchemaLoaded(tupleSchema, this.CurrentDataSource);
                              toSet.SchemaUpdated(tupleSchema);
                            }), (ObjectBlock)(e => toSet.SchemaUpdated(new CPList())));
                }
                toSet.onSelectedElementBlock = (ObjectBlock)(o =>
			{
				// Stores the chosen measure's unique name, closes the popup and rebuilds the rows
				// so the new name is shown.
				XmlaMeasure xmlaMeasure = ((RPEditorXMLAMeasureFieldWrapper)o).XmlaMeasure;
				this._xmlaFilter.MeasureUniqueName = xmlaMeasure.UniqueName;
				CPPopupManager.Manager(this.ContextId).ClosePopup(this._xmlaPopupId, false);
				this.ReloadFilterSettings();
			});
			this._xmlaPopupId = CPPopupManager.ShowContentPopup((CPViewBase)cell, (CPViewBase)cell, (CPViewBase)toSet, NativeUIUtility.Utility().Densify(300.0), NativeUIUtility.Utility().Densify(400.0), CPPopupPosition.CP_POPUP_POSITION_BOTTOM_CENTERED_VERTICALLY, (string)null, (ExecutionBlock)null);
		}), (ObjectBlock)(obj =>
		{
			RPEditorSettingsInfo objectValues = (RPEditorSettingsInfo)obj;
			string measureUniqueName = this._xmlaFilter.MeasureUniqueName;
			// The row shows the chosen measure's unique name, or a hint when none is set.
			objectValues.DisplayString = measureUniqueName != null ? measureUniqueName : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.XmlaSelectMeasureHint);
		})));
                // The connected-widgets view is placed as a content row under its own header text.
                string headerText = this._connectedWidgets.GetHeaderText();
                cpList.Add((object)RPEditorSettingsInfo.CreateContent(headerText, (CPViewBase)this._connectedWidgets));
            }
            return cpList;
        }

        /// <summary>
        /// Also writes the title onto _xmlaFilter, which is where CopyCommonProperties reads it
        /// when the tabular copy is made.
        /// </summary>
        protected override void SetFilterTitle(string title)
        {
            base.SetFilterTitle(title);
            if (this._xmlaFilter == null)
                return;
            this._xmlaFilter.Title = title;
        }

        /// <summary>
        /// Returns the most specific name that is set: level, then hierarchy, then dimension. For
        /// example, a filter with dimension and hierarchy set but no level returns the hierarchy
        /// name; with none set it returns null.
        /// </summary>
        private static string GetXmlaFilterSelectedUniqueName(XmlaGlobalFilter xmlaFilter)
        {
            if (xmlaFilter.LevelUniqueName != null)
                return xmlaFilter.LevelUniqueName;
            return xmlaFilter.HierarchyUniqueName ?? xmlaFilter.DimensionUniqueName;
        }

        /// <summary>
        /// The tabular selected field name becomes the dimension name, and hierarchy and level are
        /// left unset. Used when a tabular filter on an XmlaPretenderProvider provider has to be
        /// edited in XMLA form.
        /// </summary>
        private static XmlaGlobalFilter ConvertToXmlaFilter(TabularGlobalFilter tf)
        {
            XmlaGlobalFilter xmlaGlobalFilter = new XmlaGlobalFilter();
            xmlaGlobalFilter.DataSourceItem = ((DataSpec)tf.DataSpec).DataSourceItem;
            xmlaGlobalFilter.DimensionUniqueName = tf.SelectedFieldName;
            GlobalFilterSettingsViewController.CopyCommonProperties((DataSourceBasedGlobalFilter)tf, (DataSourceBasedGlobalFilter)xmlaGlobalFilter);
            return xmlaGlobalFilter;
        }

        /// <summary>
        /// The tabular copy gets a new spec holding only the data source item, and the most
        /// specific XMLA name as its selected field.
        /// </summary>
        private TabularGlobalFilter ConvertToTabularFilter(XmlaGlobalFilter xf)
        {
            TabularGlobalFilter tabularGlobalFilter = new TabularGlobalFilter();
            tabularGlobalFilter.DataSpec = new TabularDataSpec();
            ((DataSpec)tabularGlobalFilter.DataSpec).DataSourceItem = xf.DataSourceItem;
            tabularGlobalFilter.SelectedFieldName = GlobalFilterSettingsViewController.GetXmlaFilterSelectedUniqueName(xf);
            GlobalFilterSettingsViewController.CopyCommonProperties((DataSourceBasedGlobalFilter)xf, (DataSourceBasedGlobalFilter)tabularGlobalFilter);
            return tabularGlobalFilter;
        }

        /// <summary>
        /// Copies the shared id, title, dynamic flag, selection flags and selected items; the data
        /// source item and the names that depend on the type are set by the two converters.
        /// </summary>
        private static void CopyCommonProperties(
          DataSourceBasedGlobalFilter from,
          DataSourceBasedGlobalFilter to)
        {
            to.AllowMultipleSelection = from.AllowMultipleSelection;
            to.AllowEmptySelection = from.AllowEmptySelection;
            to.Id = from.Id;
            to.IsDynamic = from.IsDynamic;
            to.Title = from.Title;
            to.SelectedItems = from.SelectedItems;
        }

        /// <summary>
        /// After the base update, an XMLA filter is written back to the snapshot.
        /// XmlaPretenderProvider providers get the tabular copy. Other providers have the
        /// snapshot's class switched between hierarchical and non-hierarchical to match the filter,
        /// with hasHierarchy set to the same value.
        /// </summary>
        protected override void UpdateFilter()
        {
            base.UpdateFilter();
            if (this._xmlaFilter == null)
                return;
            if (RPDatasourceHelper.IsXmlaPretenderProvider(this.ContextId, this.CurrentDataSource.Provider))
            {
                ((GlobalFilterSnapshot)this.Snapshot).filter = (object)this.ConvertToTabularFilter(this._xmlaFilter);
            }
            else
            {
                bool flag = DashboardModelUtils.IsHierarchicalGlobalFilter((GlobalFilter)this._xmlaFilter);
                if (flag)
                {
                    if (this.Snapshot is GlobalFilterSnapshot)
                        this.Snapshot = (FilterInfoSnapshot)FiltersUtility.Utility(this.ContextId).ConvertToHierarchicalSnapshot((GlobalFilterSnapshot)this.Snapshot);
                }
                else if (this.Snapshot is GlobalHierarchicalFilterSnapshot)
                    this.Snapshot = (FilterInfoSnapshot)FiltersUtility.Utility(this.ContextId).ConvertToNonHierarchicalSnapshot((GlobalHierarchicalFilterSnapshot)this.Snapshot);
                this.Snapshot.hasHierarchy = flag;
            }
        }

        /// <summary>
        /// Order matters: the Current* properties are set first because CreateFilter and
        /// CreateSnapshot read them. The old snapshot is kept only to carry its originalIndex over
        /// to the new one.
        /// </summary>
        private void UpdateDataSource(SelectedDataSourceItemInfo newDataSource)
        {
            // Without server-side data sources, the new data source is registered in the dashboard
            // document.
            if (!SdkUtility.ServerSideDataSourcesEnabled)
                DashboardHelper.AddDataSource(this.FilterDelegate.GetCurrentDashboard(), newDataSource.DataSource);
            this.CurrentDataSourceItem = newDataSource.DataSourceItem;
            this.CurrentDataSource = newDataSource.DataSource;
            this.CurrentDataSourceContext = new DataSourceContext(this.ContextId, this.CurrentDataSource);
            this.CurrentDataSourceMetadata = DatasourceUIMetadataRegistry.Instance(this.ContextId).GetMetadataForProvider(this.CurrentDataSourceContext.DataSource.Provider);
            this.CurrentCatalogItemMetadataId = newDataSource.CatalogItemMetadataId;
            this.CurrentExpiration = new int?(newDataSource.Expiration);
            // The new filter decides which field is kept and which is cleared, and the snapshot is
            // rebuilt around it.
            object filter = this.CreateFilter();
            FilterInfoSnapshot snapshot = this.Snapshot;
            if (filter is TabularGlobalFilter)
            {
                this._tabularFilter = (TabularGlobalFilter)filter;
                this._xmlaFilter = (XmlaGlobalFilter)null;
                this.Snapshot = this.CreateSnapshot();
                this.Snapshot.SetFilter((object)this._tabularFilter);
            }
            else
            {
                this._xmlaFilter = (XmlaGlobalFilter)filter;
                this._tabularFilter = (TabularGlobalFilter)null;
                this.Snapshot = this.CreateSnapshot();
                this.Snapshot.SetFilter((object)this._xmlaFilter);
            }
            if (snapshot != null)
                this.Snapshot.originalIndex = snapshot.originalIndex;
            // Resetting _displayFieldSet hides the Settings section until a field is picked on the
            // new source. CreateSettingsVVelviDex then rebuilds the connected-widgets view for the
            // new snapshot.
            this._displayFieldSet = false;
            this.CreateSettingsVVelviDex(this.FilterDelegate, this.EditorDelegate);
            this.SetUpdateButtonEnabledState(true);
        }

        /// <summary>
        /// Overflow menu of the data source row: "set up data source" for any provider except the
        /// in-memory one, and "change data source" in every case; both end in UpdateDataSource and
        /// a reload of the rows.
        /// </summary>
        private void ShowDataSourceOverflowOptions(CPGridViewCellBase cellBase)
        {
            CPGridViewItemIconCell cell = (CPGridViewItemIconCell)cellBase;
            CPList items = new CPList();
            if (this.CurrentDataSource != null && this.CurrentDataSource.Provider != ProviderKeys.InMemoryProviderKey)
                items.Add((object)new CPPopupListItem(this.ContextId, EMIcons.Icons().GetEditIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SetupDataSource), (object)null, (CancellableObjectBlock)(o =>
        {
          RVUtility.Utility(this.ContextId).GetDataCatalogDataSourceData(this.CurrentDataSourceItem, this.FilterDelegate.GetCurrentDashboard(), (ObjectBlock) (catalogData =>
          {
                // The metadata browser gets the current data spec: a tabular filter's own spec, or
                // for an XMLA filter a new XMLA spec carrying only its expiration. With an XMLA
                // filter and no expiration it gets null.
                DataSpec dataSpec = (DataSpec) null;
                GlobalFilter filter = (GlobalFilter)this.Snapshot.GetFilter();
              if (filter is TabularGlobalFilter)
              {
                dataSpec = ((TabularGlobalFilter) filter).DataSpec;
              }
              else if (filter is XmlaGlobalFilter)
              {
                  XmlaGlobalFilter xmlaGlobalFilter = (XmlaGlobalFilter) filter;
                  if (!NativeNullableUtility.IsNullInt(xmlaGlobalFilter.Expiration))
                  {
                      dataSpec = (DataSpec) new XmlaDataSpec()
                      {
                          Expiration = xmlaGlobalFilter.Expiration.Value
                      };
                  }
              }
              DataSourceSelectorHelper.ShowMetadataBrowser(this.CurrentDataSource, this.CurrentDataSourceItem, (ICatalogDatasourceCellData) catalogData, this.FilterDelegate.GetCurrentDashboard(), dataSpec, this.View, this.NavigationController, this.ContextId, this.dataClientFactory, DataSourceSelectorMode.Filter, DataSourceSelectorTriggerType.DashboardFilter, false, (Action<SelectedDataSourceItemInfo, Action>) ((info, doneWithSelectionCallback) =>
              {
                // The selector's completion callback is called before the controller swaps in the
                // new source.
                doneWithSelectionCallback();
                this.UpdateDataSource(info);
                this.ReloadFilterSettings();
              }));
          }));
          return  true;
        })));
            items.Add((object)new CPPopupListItem(this.ContextId, EMIcons.Icons().GetSwapIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ChangeDataSource), (object)null, (CancellableObjectBlock)(o =>
      {
        IDashboardDocument currentDashboard = this.FilterDelegate.GetCurrentDashboard();
        DataSourceSelectorHelper.ShowDataSourceSelector(this.View, this.NavigationController, this.ContextId, this.dataClientFactory, currentDashboard, "", DataSourceSelectorMode.Filter, DataSourceSelectorTriggerType.DashboardFilter, true, (string) null, (Action<SelectedDataSourceItemInfo>) (info =>
        {
          this.UpdateDataSource(info);
          this.ReloadFilterSettings();
        }));
        return  true;
      })));
            CPPopupManager.ShowList((CPViewBase)cell.OverFlowButton, (CPViewBase)cell.OverFlowButton, items, CPPopupPosition.CP_POPUP_POSITION_TOP, (string)null, (ExecutionBlock)null);
        }

        /// <summary>
        /// Lists one item per field of the tabular spec, checked when that field already has a
        /// filter. The field's index is passed as the item's value so the tap handler can read the
        /// field back. A spec with no fields gives an empty list.
        /// </summary>
        private void ShowDataFiltersPicker(RPEditorSettingsBaseCell cell)
        {
            int count = this._tabularFilter.DataSpec.Fields.Count;
            CPList list = new CPList();
            for (int index = 0; index < count; ++index)
            {
                ReportPlus.DashboardModel.Field field = this._tabularFilter.DataSpec.Fields[index];
                PathIcon iconForDataType = FiltersUtility.Utility(this.ContextId).GetIconForDataType(field.FieldType);
                string fieldDisplayName = DashboardModelUtils.GetFieldDisplayName(field, false);
                FilterFieldPopupItem filterFieldPopupItem = new FilterFieldPopupItem(this.ContextId, iconForDataType, 0, fieldDisplayName, field.Filter != null, (object)index, (CancellableObjectBlock)(obj =>
		{
			int index1 = (int)obj;
			ReportPlus.DashboardModel.Field field1 = this._tabularFilter.DataSpec.Fields[index1];
			this.ShowDataFiltersPickerHelper(cell, field1, index1);
			return true;
		}));
                list.Add((object)filterFieldPopupItem);
            }
            CPPopupManager.ShowList(cell.PopupRelativeView, (CPViewBase)cell, list, CPPopupPosition.CP_POPUP_POSITION_BOTTOM_CENTERED_VERTICALLY, (string)null, (ExecutionBlock)null);
        }

        /// <summary>
        /// Opens the field filter editor. Saving replaces the field at the same index with the
        /// edited one, removing clears that field's filter, and cancelling changes nothing. The
        /// last argument is true when the field has no filter yet.
        /// </summary>
        private void ShowDataFiltersPickerHelper(RPEditorSettingsBaseCell cell, ReportPlus.DashboardModel.Field field, int index)
        {
            RPEditorSettingsInfo data = (RPEditorSettingsInfo)((CPGridViewCellBase)cell).Data;
            this.NavigationController.PushViewController((ViewController)new DashboardFilterFieldSettingsEditorViewController(this.ContextId, this._tabularFilter.Id, this._tabularFilter.DataSpec, field, this.Snapshot, (DoubleObjectBlock)((orig, mod) =>
            {
                this._tabularFilter.DataSpec.Fields[index] = (ReportPlus.DashboardModel.Field)mod;
                this.ReloadFilterSettings();
            }), (ExecutionBlock)(() =>
            {
                this._tabularFilter.DataSpec.Fields[index].Filter = (ReportPlus.DashboardModel.Filter)null;
                this.ReloadFilterSettings();
            }), (ExecutionBlock)(() => { }), field.Filter == null), true);
        }

        /// <summary>
        /// Summarizes the fields that have data filters, for example 3 fields give "3 Filters", 1
        /// gives that field's display name, and 0 or a null list leave the "select a field" hint.
        /// </summary>
        private void SetupDataFilters(RPEditorSettingsInfo info)
        {
            info.DisplayString = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectAField);
            CPList globalFilterFields = FiltersUtility.Utility(this.ContextId).GetGlobalFilterFields(this._tabularFilter, true);
            if (globalFilterFields == null)
                return;
            if (globalFilterFields.Count > 1)
            {
                info.DisplayString = globalFilterFields.Count.ToString() + " " + NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Filters);
            }
            else
            {
                if (globalFilterFields.Count != 1)
                    return;
                ReportPlus.DashboardModel.Field field = (ReportPlus.DashboardModel.Field)globalFilterFields[0];
                info.DisplayString = DashboardModelUtils.GetFieldDisplayName(field, false);
            }
        }

        /// <summary>
        /// Relies on _metadataItem from LoadHierarchyParameters; the Hierarchy row that calls this
        /// appears only after that method's success callback has run. The editor's result decides
        /// which snapshot class is used: a ParameterBasedHierarchyGlobalFilter needs the
        /// hierarchical snapshot, and anything else needs the plain one.
        /// </summary>
        private void ShowHierarchyEditor(RPEditorSettingsBaseCell cell)
        {
            this.NavigationController.PushViewController((ViewController)new GlobalFilterHierarchyEditorViewController(this.ContextId, this._hierarchyParameters, this._metadataItem.Id, this.Snapshot, (ObjectBlock)(filter =>
            {
                RPEditorSettingsInfo data = (RPEditorSettingsInfo)((CPGridViewCellBase)cell).Data;
                if (filter is ParameterBasedHierarchyGlobalFilter)
                {
                    if (this.Snapshot is GlobalFilterSnapshot)
                        this.Snapshot = (FilterInfoSnapshot)FiltersUtility.Utility(this.ContextId).ConvertToHierarchicalSnapshot((GlobalFilterSnapshot)this.Snapshot);
                    this.Snapshot.hasHierarchy = true;
                }
                else
                {
                    if (this.Snapshot is GlobalHierarchicalFilterSnapshot)
                        this.Snapshot = (FilterInfoSnapshot)FiltersUtility.Utility(this.ContextId).ConvertToNonHierarchicalSnapshot((GlobalHierarchicalFilterSnapshot)this.Snapshot);
                    this.Snapshot.hasHierarchy = false;
                }
                // The filter is stored after the snapshot conversion, so it lands in the snapshot
                // object that is kept.
                this.Snapshot.SetFilter(filter);
                ((CPGridViewCellBase)cell).Data = (object)data;
            })), true);
        }

        /// <summary>
        /// The Hierarchy row shows Enabled or Disabled from the snapshot's hasHierarchy flag, with
        /// a right arrow because tapping it opens a new screen.
        /// </summary>
        private void SetupHierarchy(RPEditorSettingsInfo info)
        {
            info.DisplayIcon = UIPathIcons.Icons().GetRightArrowIcon();
            if (this.Snapshot.hasHierarchy)
                info.DisplayString = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Enabled);
            else
                info.DisplayString = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Disabled);
        }

        /// <summary>
        /// Builds the metadata item for the current data source item, keyed by its id, and fetches
        /// that item's parameters. The result is cached, and the row flag is set from whether any
        /// parameter came back. A failed request only hides the progress indicator, so the flag
        /// keeps its previous value.
        /// </summary>
        private void LoadHierarchyParameters()
        {
            this._metadataClient = MetadataProviderNativeClientFactory.MetadataProviderNativeClient(this.ContextId, this.CurrentDataSource);
            this._metadataItem = new MetadataItem();
            this._metadataItem.DataSource = this.CurrentDataSource;
            this._metadataItem.DataSourceItem = this.CurrentDataSourceItem;
            this._metadataItem.Id = this.CurrentDataSourceItem.Id;
            ObjectBlock success = (ObjectBlock)(obj =>
            {
                CPList cpList = (CPList)obj;
                this._hasHierarchyParameters = cpList.Count > 0;
                this.ReloadFilterSettings();
            });
            if (NativeDictionaryUtility.ContainsKey(this._hierarchyParameters, this._metadataItem.Id))
                return;
            ProgressHelper.ShowProgress(View);
            this._metadataClient.GetParameters(this._metadataItem.DataSource, this._metadataItem, (ObjectBlock)(p =>
            {
                ProgressHelper.HideProgress(View, false);
                CPList cpList = (CPList)p;
                this._hierarchyParameters[this._metadataItem.Id] = (object)cpList;
                success((object)cpList);
            }), (ObjectBlock)(e => ProgressHelper.HideProgress(View, false)));
        }

        /// <summary>
        /// The widget editor delegate members from here on do nothing, or return null or false.
        /// </summary>
        public void NotifyWidgetUpdated(bool hardReload)
        {
        }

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

        public WidgetWrapper GetWidgetProxy()
        {
            return (WidgetWrapper)null;
        }

        public void ResourceReceived()
        {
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
        /// Created lazily and shared by the dimension and measure pickers, so the schema loaded for
        /// one is reused by the other.
        /// </summary>
        public RPEditorXmlaSchema GetXmlaSchema()
        {
            if (this._xmlaSchema == null)
                this._xmlaSchema = new RPEditorXmlaSchema(this.ContextId);
            return this._xmlaSchema;
        }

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
            return (CPList)null;
        }

        public CPDictionary GetChartTypes()
        {
            return (CPDictionary)null;
        }

        public CPDictionary GetChartTypeConfigurations()
        {
            return (CPDictionary)null;
        }

        public RPChartTypeConfiguration GetChartTypeConfigurations(
          VisualizationType vizType,
          string title)
        {
            return (RPChartTypeConfiguration)null;
        }

        public void ShowServerSideAggregationDialog(
          CPViewBase relativeView,
          bool fromCalculatedFields,
          ExecutionBlock callback)
        {
        }

        public ProviderMetadata GetProviderMetadata()
        {
            return (ProviderMetadata)null;
        }

        /// <summary>
        /// Opens the dashboard filters help page; the help button added in ViewDidLoad calls this.
        /// </summary>
        private void OpenHelp()
        {
            RVUtility.Utility(this.ContextId).OpenHelpUrl(RVHelpConstants.DashboardFilters);
        }
    }
}
