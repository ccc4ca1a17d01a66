/*
 * Shows a widget's data schema as a sectioned, searchable grid inside the widget editor, and runs
 * the menus that add, edit and delete calculated fields, joined data sources and machine learning
 * service tables. Schema arrives through SchemaUpdated, which stores the full list and re-runs the
 * current search; ExecuteFieldsSearch filters and sorts it, and SchemaUpdatedInternal drops
 * collapsed date entries before handing the rows to the grid's data source helper. Each model edit
 * records an undo/redo pair with the editor delegate, applies the change to the widget held by
 * WidgetProxy, and calls SchemaChanged so the editor pushes a fresh schema back in. The header
 * buttons depend on provider metadata, so SetProviderMetadata re-wires them once metadata is
 * known.
 */
namespace Infragistics
{
    using Com.Obnerio.Edt;
    using Infragistics.ReportPlus.DashboardModel;
    using Infragistics.ReportPlus.DataLayer;
    using Infragistics.ReportPlus.DataLayer.Api;
    using Infragistics.ReportPlus.DataLayer.Engine.ML;
    using Infragistics.ReportPlus.DataLayer.Engine.Util;
    using Infragistics.ReportPlus.Licensing;
    using System;
    using System.Collections.Generic;
    using System.Linq;

    /// <summary>
    /// Field list panel for the widget editor. It is also the grid's cell setup delegate, so
    /// CellClicked, CellDataSet and CellResolveOverflowItems are called by the grid, and the popup
    /// delegate, so it reacts when it is shown inside a popup.
    /// </summary>
    public class RPEditorFieldListView : RPEditorViewBase, CPGridViewCellSetupDelegate, CPPopupViewDelegate
    {
        /// <summary>
        /// Top header row with a "+" overflow button and an extra button. SetProviderMetadata can
        /// swap the overflow button's icon and action.
        /// </summary>
        private RPEditorFieldListHeaderCell _headerCell;
        private CPGridView _grid;
        /// <summary>
        /// Data source helper that groups the wrapped fields into grid sections. Its Data is
        /// replaced on every SchemaUpdatedInternal call.
        /// </summary>
        private RPEditorFieldListDSH _dsh;
        /// <summary>
        /// _fullSchema is the unfiltered list from the last SchemaUpdated call. _filteredSchema is
        /// the search or sort result currently shown, before collapsed date entries are removed.
        /// </summary>
        private CPList _filteredSchema, _fullSchema;
        /// <summary>
        /// Field opened in the calculated field editor. It stays null when a new field is being
        /// created, and CalculatedFieldCreated reads it to decide whether to replace an existing
        /// field.
        /// </summary>
        private Infragistics.ReportPlus.DashboardModel.Field _modifiedField;
        /// <summary>
        /// Ids of the open modal dialogs, used to close them from their completion callbacks. All
        /// ML dialogs share _datasourcePopupId, so only the latest one is tracked.
        /// </summary>
        private string _datasourcePopupId, _blendingPopupId, _calcuFieldPopupId;
        /// <summary>
        /// Capabilities of the widget's data provider. It stays null until SetProviderMetadata
        /// runs, and most capability checks treat null as "supported".
        /// </summary>
        private ProviderMetadata _providerMetadata;
        /// <summary>
        /// _scrollToBottom is set after blending changes are applied and cleared by the next
        /// WidgetUpdated, which scrolls the grid to the end. _dragEnabled is passed to every
        /// created cell.
        /// </summary>
        private bool _scrollToBottom, _dragEnabled;
        private BigQueryMetadataClientService _bigQueryMetadataClient;
        /// <summary>
        /// Called with a cell's data when a non-expandable field cell is clicked.
        /// </summary>
        public ObjectBlock onSelectedElementBlock;
        /// <summary>
        /// Space kept free on the right edge of the grid; LayoutContent subtracts it from the grid
        /// width.
        /// </summary>
        public double rightInset;
        private bool _inPopup;
        /// <summary>
        /// Set of field Names whose date hierarchy is expanded. Key and value are the same name,
        /// and only key membership is ever checked.
        /// </summary>
        private CPDictionary _expandedFields;
        private bool _expandDates;
        /// <summary>
        /// Selection mode is read when cells are created, and it also turns off the data preview
        /// load.
        /// </summary>
        private bool _selectionMode;
        private BoolForObjectBlock _isSelectedBlock;
        /// <summary>
        /// Sample rows loaded by LoadPreviewData. Cells read them lazily through the preview block
        /// set up in CreateCell.
        /// </summary>
        private Infragistics.ReportPlus.DataLayer.IDataTableResult _previewData;

        /// <summary>
        /// Builds the header, the grid and its section helper from the widget the editor delegate
        /// holds. The progress view stays up until the first SchemaUpdatedInternal call.
        /// dragEnabled, inPopup and expandDates are fixed here for the life of the view.
        /// </summary>
        public RPEditorFieldListView(IDataClientFactory dataClientFactory, string contextId, WidgetEditorDelegate editorDelegate, WidgetViewFeaturesDelegate featuresDelegate, bool dragEnabled, bool includeValuesSection, bool includeFixedLinesSection, bool inPopup, bool expandDates, ObjectBlock datasourceChangedBlock)
            : base(dataClientFactory, contextId, editorDelegate, featuresDelegate, true)
        {
            _inPopup = inPopup;
            _dragEnabled = dragEnabled;
            _expandDates = expandDates;
            _datasourceChangedBlock = datasourceChangedBlock;

            _headerCell = new RPEditorFieldListHeaderCell(ContextId, HeaderStyleGuide, "fieldHeader");
            // Default action of the header's "+" button. SetProviderMetadata later replaces it
            // with either this same action or the machine learning menu.
            _headerCell.OverflowClickedAction = (o) =>
            {
                ShowAddOptions();
            };
            _headerCell.SetOverflowIcon(EMIcons.Icons().GetPlusIcon());
            _headerCell.OverFlowButton.SetColor(CurrentTheme.AccentColorTextOnly.Native);
            _headerCell.CustomRightEdgePadding = CurrentTheme.Padding10;
            _headerCell.SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
            _headerCell.Font = CurrentTheme.MediumFont;
            _headerCell.TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Fields));
            // The header row itself is disabled, so it doesn't act as a selectable row.
            // IgnoreDisabledOpacity keeps it drawn at full opacity.
            _headerCell.Disable();
            _headerCell.IgnoreDisabledOpacity = true;

            // The extra button opens the machine learning menu. SetProviderMetadata decides
            // whether it stays visible.
            _headerCell.SetExtraButtonIcon(EMIcons.Icons().GetBrainIcon());
            _headerCell.ExtraButtonClickedAction = delegate
            {
                ShowMachineLearningOptions();
            };
            AddSubview(_headerCell);

            _grid = new CPGridView(ContextId);
            _grid.HeaderHeight = 0;
            _grid.RowSeparatorHeight = 0;
            _grid.ColumnSpacing = CurrentTheme.Padding10;
            _grid.RowHeight = CurrentTheme.SmallHitSize;
            _grid.RowSpacing = CurrentTheme.Padding5;
            AddSubview(_grid);

            Infragistics.ReportPlus.DashboardModel.Widget widget = editorDelegate.GetWidgetProxy().Widget;
            // The column definition calls back into CreateCell for every new cell, so cell
            // settings come from this view's fields at the moment the cell is created.
            RPGridViewColumnDefinition cellLayout = new RPGridViewColumnDefinition(ContextId, this, delegate (string identifier)
            {
                return CreateCell(identifier);
            });
            // Different accessibility prefixes let popup and docked instances of the list be told
            // apart.
            cellLayout.AccesibilityNamePrefix = _inPopup ? "popupFieldCell_" : "fieldCell_";
            _dsh = new RPEditorFieldListDSH(ContextId, widget, cellLayout, includeValuesSection, includeFixedLinesSection);
            // Section headers are built on demand from the section index. CreateSectionHeaderCell
            // maps that index back to the joined or service table it stands for.
            _dsh.SectionHeaderCellGenerator = (gridView, path) =>
            {
                return CreateSectionHeaderCell(gridView, path.SectionIndex);
            };

            // Grouping by the fields' TableAlias gives one section per joined table. That grouping
            // is what makes CreateSectionHeaderCell's index mapping line up with AdditionalTables
            // and ServiceAdditionalTables.
            if (widget.DataSpec.IsTabular || includeFixedLinesSection)
            {
                _dsh.SectionKey = "TableAlias";
            }

            // Inside a popup that includes fixed lines, sections are ordered by best match instead
            // of the default order.
            if (_inPopup && includeFixedLinesSection)
            {
                _dsh.SectionSortType = CPSectionSortType.SortByBestMatch;
            }

            _dsh.HideSectionHeadersWithNoData = true;

            _expandedFields = new CPDictionary();

            _grid.SetDataSource(_dsh);

            ShowProgressView();
            // Client used by EditBigQueryParameters to fetch model metadata. It is created once
            // and shared by all edits.
            _bigQueryMetadataClient = new BigQueryMetadataClientService(ContextId);

            SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);

            UIUtility.SetAccessibilityName(_headerCell.OverFlowButton, "addFieldsButton");
            UIUtility.SetAccessibilityName(this, "EditorFieldListView");
            UIUtility.SetAccessibilityName(_grid, "FieldListView");
        }

        /// <summary>
        /// Must be called before the grid creates its cells, because CreateCell reads
        /// _selectionMode and _isSelectedBlock only at creation time. It also stops
        /// SchemaUpdatedInternal from loading preview data.
        /// </summary>
        public void EnableSelectionMode(BoolForObjectBlock isSelectedBlock)
        {
            _selectionMode = true;
            _isSelectedBlock = isSelectedBlock;
        }

        /// <summary>
        /// When true, the search box shows no matter how many fields there are.
        /// </summary>
        public bool OverrideShouldShowSearch { get; set; }

        //this is a section header, not the current header of the list view
        private CPGridViewItemCell CreateSectionHeaderCell(CPGridView grid, int index)
        {
            CPGridViewItemCell headerCell = (CPGridViewItemCell)grid.DequeueReusableCellWithIdentifier("section");
            if (headerCell == null)
            {
                headerCell = new CPGridViewItemCell(ContextId, CPTheme.ItemGuideStyleLarge, "section");

                headerCell.SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
                headerCell.TextLabel.SetFont((float)CurrentTheme.FontSizeBody, CurrentTheme.MediumFont);
                headerCell.Disable();
                headerCell.IgnoreDisabledOpacity = true;

                if (!_inPopup)
                {
                    headerCell.SetOverflowIcon(EMIcons.Icons().GetOverflowIcon());
                    headerCell.SetOverflowVisiblity(true);
                    // The menu reads the clicked cell's current Data when the click happens, not
                    // when the cell was made. A reused cell therefore offers actions for whichever
                    // table it shows now.
                    headerCell.OverflowClickedAction = delegate (object overflowCell)
                    {
                        CPGridViewItemCell overflowHeaderCell = (CPGridViewItemCell)overflowCell;
                        CPList overflowItems = new CPList();
                        // Joined tables get a single Edit entry that reopens the blending editor.
                        if (overflowHeaderCell.Data is Infragistics.ReportPlus.DashboardModel.AdditionalTable)
                        {
                            overflowItems.Add(new CPPopupListItem(ContextId,
                                EMIcons.Icons().GetEditIcon(),
                                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Edit),
                                overflowHeaderCell,
                                delegate (object obj)
                                {
                                    CPGridViewItemCell localHeaderCell = (CPGridViewItemCell)obj;
                                    EditJoin(localHeaderCell);
                                    return true;
                                }));
                        }
                        else if (overflowHeaderCell.Data is Infragistics.ReportPlus.DashboardModel.ServiceAdditionalTable)
                        {
                            overflowItems.Add(new CPPopupListItem(ContextId,
                                EMIcons.Icons().GetEditIcon(),
                                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EditMLServiceParameters),
                                overflowHeaderCell,
                                delegate (object obj)
                                {
                                    CPGridViewItemCell localHeaderCell = (CPGridViewItemCell)obj;
                                    EditServiceTableParameters(localHeaderCell);
                                    return true;
                                }));

                            // If BigQuery model use different editor
                            string connectionName = WidgetProxy.IsBigQueryWidget()
                                ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ChangeBigQueryModel)
                                : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EditMLServiceConnection);
                            overflowItems.Add(new CPPopupListItem(ContextId,
                                EMIcons.Icons().GetEditIcon(),
                                connectionName,
                                overflowHeaderCell,
                                delegate (object obj)
                                {
                                    CPGridViewItemCell localHeaderCell = (CPGridViewItemCell)obj;
                                    EditServiceTableConnection(localHeaderCell);
                                    return true;
                                }));
                        }
                        // Every header menu ends with a spacer and a Delete entry, whatever the
                        // table type.
                        overflowItems.Add(new CPPopupListItemSpacer(ContextId));
                        overflowItems.Add(new CPPopupListDeleteItem(ContextId,
                            EMIcons.Icons().GetTrashIcon(),
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Delete),
                            overflowHeaderCell,
                            delegate (object obj)
                            {
                                CPGridViewItemCell deletedHeaderCell = (CPGridViewItemCell)obj;

                                // Deleting a join first asks the data client what depends on the
                                // alias. The confirm view lists those dependencies. On confirm,
                                // the dependencies are removed before the table, and the table's
                                // undo/redo pair is appended last, so the group undo restores the
                                // table before the things that depend on it.
                                if (deletedHeaderCell.Data is Infragistics.ReportPlus.DashboardModel.AdditionalTable at)
                                {
                                    var tableDataSpec = (TabularDataSpec)at.DataSpec;

                                    DataClientFactory.DataClient(WidgetProxy._dashboard, WidgetProxy.Widget).GetDeletionDependencies(WidgetProxy.Widget, at.Alias, DashboardElementType.AdditionalTable, delegate (CPList o) {
                                        CPList dependencies = o;
                                        RPAskToDeleteDependenciesView.Show(this,
                                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DeleteJoinedDataSource),
                                            NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AreYouSureYouWantToDeleteX), "%@", "%b" + tableDataSpec.DataSourceItem.Title) + "%b",
                                            dependencies,
                                            delegate {
                                                CPList undoRedoFromDependencies = DeleteDependencies(dependencies);
                                                CPList undoRedoFromTableDeletion = RemoveJoin(deletedHeaderCell);
                                                ((CPList)undoRedoFromDependencies[0]).Add(undoRedoFromTableDeletion[0]);
                                                ((CPList)undoRedoFromDependencies[1]).Add(undoRedoFromTableDeletion[1]);
                                                AddUndoRedoGroupFromList(undoRedoFromDependencies);
                                            });

                                    }, delegate (object e) {
                                        CPPopupManager.AlertRich(this,
                                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error),
                                            ((ReportPlusError)e).ErrorMessage,
                                            null,
                                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok),
                                            null,
                                            null);
                                    });
                                }
                                else if (deletedHeaderCell.Data is Infragistics.ReportPlus.DashboardModel.ServiceAdditionalTable)
                                {
                                    // Service tables follow the same confirm, delete and
                                    // undo-group flow as joins. They use the ServiceTable element
                                    // type and RemoveServiceTable.
                                    var mlTable = (ServiceAdditionalTable)deletedHeaderCell.Data;

                                    DataClientFactory.DataClient(WidgetProxy._dashboard, WidgetProxy.Widget).GetDeletionDependencies(WidgetProxy.Widget, mlTable.Alias, DashboardElementType.ServiceTable, delegate(CPList o)
                                    {
                                        CPList dependencies = o;
                                        RPAskToDeleteDependenciesView.Show(this,
                                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DeleteJoinedDataSource),
                                            NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AreYouSureYouWantToDeleteX), "%@", "%b" + GetProviderForServiceTable(mlTable) + "%b"),
                                            dependencies,
                                            delegate
                                            {
                                                CPList undoRedoFromDependencies = DeleteDependencies(dependencies);
                                                CPList undoRedoFromTableDeletion = RemoveServiceTable(deletedHeaderCell);
                                                ((CPList)undoRedoFromDependencies[0]).Add(undoRedoFromTableDeletion[0]);
                                                ((CPList)undoRedoFromDependencies[1]).Add(undoRedoFromTableDeletion[1]);
                                                AddUndoRedoGroupFromList(undoRedoFromDependencies);
                                            });

                                    }, delegate (object e) {
                                        CPPopupManager.AlertRich(this,
                                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error),
                                            ((ReportPlusError)e).ErrorMessage,
                                            null,
                                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok),
                                            null,
                                            null);
                                    });
                                }

                                return true;
                            }));

                        // The menu is anchored below the header's overflow button.
                        CPPopupManager.ShowList(overflowHeaderCell.OverFlowButton,
                            overflowHeaderCell.OverFlowButton,
                            overflowItems,
                            CPPopupPosition.BelowCenter,
                            null,
                            null);
                    };
                }
            }

            // Worked index mapping with 2 joins and 1 service table: index 1 gives
            // AdditionalTables[0] and index 2 gives AdditionalTables[1]. Index 3 fails the first
            // range check, so the code subtracts 2 from tableIndex 2 and gets
            // ServiceAdditionalTables[0]. Index 0 gives tableIndex -1, then -3, so no title or
            // Data is set here.
            if (WidgetProxy.Widget.DataSpec.IsTabular)
            {
                TabularDataSpec tabularDataSpec = (TabularDataSpec)WidgetProxy.Widget.DataSpec;
                int tableIndex = index - 1;
                if (tableIndex > -1 && tableIndex < tabularDataSpec.AdditionalTables.Count && tabularDataSpec.AdditionalTables.Count > 0)
                {
                    Infragistics.ReportPlus.DashboardModel.AdditionalTable table = tabularDataSpec.AdditionalTables[tableIndex];
                    var tableDataSpec = (TabularDataSpec)table.DataSpec;
                    string title = NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DSBlendFromSourceMsg), "%@", tableDataSpec.DataSourceItem.Title);
                    headerCell.TextLabel.SetText(title);
                    headerCell.Data = table;
                }
                else
                {
                    // Shift past the joined tables so the remainder indexes into the service table
                    // list.
                    tableIndex = tableIndex - tabularDataSpec.AdditionalTables.Count;
                    // ServiceAdditionalTables can be null here, so it is checked before use. The
                    // range check keeps out indexes past the last service table.
                    if (tabularDataSpec.ServiceAdditionalTables != null && tableIndex >= 0 && tableIndex < tabularDataSpec.ServiceAdditionalTables.Count && tabularDataSpec.ServiceAdditionalTables.Count > 0)
                    {
                        Infragistics.ReportPlus.DashboardModel.ServiceAdditionalTable table = tabularDataSpec.ServiceAdditionalTables[tableIndex];
                        string title = GetSectionTitleForServiceAdditionalTable(table);
                        headerCell.TextLabel.SetText(title);
                        headerCell.Data = table;
                    }
                }
            }

            // In a popup, the section whose key resolves to the localized "Values" text gets that
            // text as its title.
            if (_inPopup && _dsh.IncludeValuesSection && NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Values) == _dsh.ResolveSectionKey(index))
            {
                headerCell.TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Values));
            }

            if (_inPopup && _dsh.IncludesFixedLinesSection && NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FixedLinesLines) == _dsh.ResolveSectionKey(index))
            {
                // The empty string as the title is enough to differentiate between the new data/fixed lines option in the sections
                string fixedLinesTitle = NativeEMLocalizeUtil.Localize(WidgetProxy.Widget.DataSpec.IsTabular ? EMLocalizationKeys.FixedLinesLines : EMLocalizationKeys.FixedLinesLinesLower);
                headerCell.TextLabel.SetText(fixedLinesTitle);
            }

            // If there is at least 1 section between the first section, which is the fixed lines data source fields one, is placed the 'Fixed lines fields' title
            if (_inPopup && _dsh.IncludesFixedLinesSection && index >= 1)
            {
                string tableNamePrefix = "";

                int fieldsSectionLength = 0;
                if (WidgetProxy.Widget.DataSpec.IsTabular)
                {
                    var tabularDataSpec = (TabularDataSpec)WidgetProxy.Widget.DataSpec;
                    fieldsSectionLength = tabularDataSpec.AdditionalTables.Count + tabularDataSpec.ServiceAdditionalTables.Count;
                }

                if (fieldsSectionLength > 0)
                {
                    // The prefix comes from whatever table Data was attached by the index mapping
                    // above. A header without table Data falls back to the main data source's
                    // title.
                    if (headerCell.Data is Infragistics.ReportPlus.DashboardModel.AdditionalTable)
                    {
                        tableNamePrefix = ((Infragistics.ReportPlus.DashboardModel.AdditionalTable)headerCell.Data).DataSpec.DataSourceItem.Title + " ";
                    }
                    else if (headerCell.Data is Infragistics.ReportPlus.DashboardModel.ServiceAdditionalTable)
                    {
                        tableNamePrefix = GetProviderForServiceTable((ServiceAdditionalTable)headerCell.Data) + " ";
                    }
                    else
                    {
                        tableNamePrefix = WidgetProxy.Widget.DataSpec.DataSourceItem.Title + " ";
                    }

                    tableNamePrefix = tableNamePrefix.ToUpper();
                }

                string fixedLinesTitle = tableNamePrefix + NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FixedLinesFields);
                headerCell.TextLabel.SetText(fixedLinesTitle);
            }

            if (_inPopup)
            {
                headerCell.CustomLeftEdgePadding = CurrentTheme.Padding10;
            }

            // Applied to every header so it lines up with field cells, which get the same indent
            // in CreateCell.
            AddIndentToCell(headerCell);
            return headerCell;
        }

        /// <summary>
        /// Search shows once the full schema reaches the base class threshold
        /// ITEMS_TO_ENABLE_SEARCH, or when OverrideShouldShowSearch is set. With no schema yet,
        /// only the override can turn it on.
        /// </summary>
        protected override bool ShouldShowSearch()
        {
            return (OverrideShouldShowSearch || (_fullSchema != null && _fullSchema.Count >= RPEditorViewBase.ITEMS_TO_ENABLE_SEARCH));
        }

        /// <summary>
        /// Outside a popup, search is indented by the grid's column spacing so it lines up with the
        /// cells. Inside a popup, LayoutContent sets that spacing to 0, so a theme padding is used
        /// instead.
        /// </summary>
        protected override double SearchHorizontalPadding()
        {
            if (!_inPopup)
            {
                return _grid.ColumnSpacing;
            }

            return CurrentTheme.Padding10;
        }

        /// <summary>
        /// Expects SchemaUpdated to have stored _fullSchema. An empty or null term restores the
        /// full list unsorted. Otherwise labels are matched case-insensitively by substring: "date"
        /// keeps both "OrderDate" and "ShipDate". Tabular widgets then sort by the spec's
        /// FieldListSorting, and SortFields also pushes the result to the grid.
        /// </summary>
        public override void ExecuteFieldsSearch(string searchTerm)
        {
            if (searchTerm == null || searchTerm.Length == 0)
            {
                SchemaUpdatedInternal(_fullSchema);
                return;
            }

            CPList modifiedSchema = new CPList();
            for (int i = 0; i < _fullSchema.Count; ++i)
            {
                RPEditorFieldWrapper field = (RPEditorFieldWrapper)_fullSchema[i];
                if (NativeStringUtility.Contains(field.Label.ToLower(), searchTerm.ToLower()))
                {
                    modifiedSchema.Add(field);
                }
            }

            if (WidgetProxy != null && WidgetProxy.Widget.DataSpec is TabularDataSpec)
            {
                var tabularSpec = (TabularDataSpec)WidgetProxy.Widget.DataSpec;
                SortFields(modifiedSchema, tabularSpec.FieldListSorting);
            }
            else
            {
                SchemaUpdatedInternal(modifiedSchema);
            }
        }

        /// <summary>
        /// BigQuery ML tables are titled with their model id. Other service tables use the provider
        /// label. Both go into the same localized "blend from" message.
        /// </summary>
        private string GetSectionTitleForServiceAdditionalTable(ServiceAdditionalTable table)
        {
            if (table.DataProcessingTask is BigQueryMLDataProcessingTask bigQueryMLDataProcessingTask)
            {
                var bigQueryModelId = bigQueryMLDataProcessingTask.ModelId;
                return NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DSBlendFromSourceMsg), "%@", bigQueryModelId);
            }
            return NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DSBlendFromSourceMsg), "%@", GetProviderForServiceTable(table));
        }

        /// <summary>
        /// Returns the same fixed label for every service table. The label is used in section
        /// titles, delete prompts and fixed lines prefixes.
        /// </summary>
        private static string GetProviderForServiceTable(ServiceAdditionalTable table)
        {
            return "Azure model";
        }

        /// <summary>
        /// Offers only the actions allowed by both the bdj object and the provider metadata. If
        /// neither is allowed, the list is shown with no items.
        /// </summary>
        private void ShowAddOptions()
        {
            CPList options = new CPList();
            if (IsPreCalculatedFieldsSupported())
            {
                options.Add(new CPPopupListItem(ContextId,
                    EMIcons.Icons().GetCalculatedIcon(),
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CalculatedFieldText),
                    null,
                    delegate (object o)
                    {
                        ShowCalculatedFieldEditor(null);
                        return true;
                    }));
            }

            if (IsBlendingSupported())
            {
                options.Add(new CPPopupListItem(ContextId,
                    EMIcons.Icons().GetDataBlendIcon(),
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FieldsFromAnotherDatasource),
                    null,
                    delegate (object o)
                    {
                        ShowBlendEditor(null);
                        return true;
                    }));
            }

            CPPopupManager.ShowList(_headerCell.OverFlowButton, _headerCell.OverFlowButton, options, CPPopupPosition.AboveCenter, null, null);
        }

        /// <summary>
        /// A null list falls back to _filteredSchema. Sorting is done in place on the given list
        /// through DataSpevelviDex.SortTabularFields. The result is always pushed to the grid, even
        /// with NoSort.
        /// </summary>
        private void SortFields(CPList fields, Infragistics.ReportPlus.DashboardModel.DashboardSortingType sortingType)
        {
            CPList sortedList = fields != null ? fields : _filteredSchema;
            if (sortingType != DashboardSortingType.NoSort)
            {
                bool ascending = sortingType == DashboardSortingType.SortAscending;
                DataSpevelviDex.SortTabularFields(sortedList, ascending);
            }
            SchemaUpdatedInternal(sortedList);
        }

        /// <summary>
        /// ML is hidden when the provider says it is unsupported, when pre-transformation is
        /// enabled, or when bdj is set and refuses it. Null provider metadata counts as supported.
        /// </summary>
        private bool GetMachineLearningVisibility()
        {
            bool machineLearningSupported = _providerMetadata == null || _providerMetadata.IsMachineLearningIntegrationSupported;

            return machineLearningSupported && !DashboardModelUtils.IsPreTransformationEnabled(WidgetProxy.Widget) && (bdj == null || bdj.ShowMachineLearningModelsIntegration());
        }

        /// <summary>
        /// BigQuery widgets skip the menu entry and open the BigQuery model editor directly. Other
        /// widgets get an Azure entry. The anchor follows SetProviderMetadata: when the add-field
        /// button is visible, ML sits on the extra button; otherwise ML has moved onto the overflow
        /// button.
        /// </summary>
        private void ShowMachineLearningOptions()
        {
            CPList options = new CPList();
            bool machineLearningSupported = _providerMetadata == null || _providerMetadata.IsMachineLearningIntegrationSupported;

            if (machineLearningSupported && !DashboardModelUtils.IsPreTransformationEnabled(WidgetProxy.Widget))
            {
                if (WidgetProxy.IsBigQueryWidget())
                {
                    ShowBigQueryMLEditor(null);
                }
                else
                {
                    options.Add(new CPPopupListItem(ContextId, EMDataSourceIcons.Icons().GetAzureMlIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.MachineLearningAzure), null, delegate (object o)
                    {
                        ShowAzureEditor(null);
                        return true;
                    }));
                }
            }

            CPIconButton overflowButton = GetAddFieldVisibility() ? this._headerCell.ExtraButton : this._headerCell.OverFlowButton;
            CPPopupManager.ShowList(overflowButton, overflowButton, options, CPPopupPosition.AboveCenter, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.MachineLearningModels), null);
        }

        /// <summary>
        /// If the widget can't blend with the current provider, the server-side aggregation dialog
        /// is shown, and its continuation calls this method again. When aggregation is server-side
        /// only and same-source composites are supported, the selector is locked to the widget's
        /// main data source.
        /// </summary>
        private void ShowBlendEditor(Infragistics.ReportPlus.DashboardModel.AdditionalTable table)
        {
            if (!WidgetProxy.IsBlendingSupported(_providerMetadata))
            {
                _editorDelegate.ShowServerSideAggregationDialog(this, false, delegate {
                    ShowBlendEditor(table);
                });
                return;
            }

            DataSourceSelectorMode datasourceMode = DataSourceSelectorMode.Blend;
            string preseletedDs = null;

            if (_providerMetadata.ServerSideAggregationSupported && !_providerMetadata.ServerSideAggregationOptional &&
                _providerMetadata.SameDatasourceServerSideCompositeSupported)
            {
                datasourceMode = DataSourceSelectorMode.PreSelectedDataSource;
                preseletedDs = WidgetProxy.MainDataSource.Id;
            }

            RVAnalyticsUtility.Instance(ContextId).LogStartedDataBlend();
            DataSourceSelectorHelper.ShowDataSourceSelector(this,
                null,
                ContextId,
                dataClientFactory,
                WidgetProxy._dashboard,
                preseletedDs,
                datasourceMode,
                DataSourceSelectorTriggerType.DataBlending,
                false,
                IsBlendingSupportedBlock(ContextId),
                delegate (SelectedDataSourceItemInfo dsiInfo)
                {
                    // A selection that fails ValidateBlending goes through the server-side
                    // aggregation dialog before the blending editor opens.
                    if (ValidateBlending(dsiInfo, WidgetProxy, _providerMetadata))
                    {
                        OnDataSourceForBlendingSelected(table, dsiInfo);
                    }
                    else
                    {
                        _editorDelegate.ShowServerSideAggregationDialog(this, false, delegate
                        {
                            OnDataSourceForBlendingSelected(table, dsiInfo);
                        });
                    }
                });
        }

        /// <summary>
        /// The blending editor works on a cloned widget and a copy of the data sources, so
        /// cancelling leaves the live model untouched. The original dashboard and widget are
        /// captured first so undo can put them back. The popup closes in every case, and changes
        /// apply only when both results are non-null.
        /// </summary>
        private void OnDataSourceForBlendingSelected(Infragistics.ReportPlus.DashboardModel.AdditionalTable table, SelectedDataSourceItemInfo dsiInfo)
        {
            IDashboardDocument origDashboard = WidgetProxy._dashboard;
            Infragistics.ReportPlus.DashboardModel.Widget origWidget = WidgetProxy.Widget;

            // Earlier blending edits leave their data sources in UpdatedDataSources, so those are
            // used before the dashboard's own list.
            CPList dataSourcesCopy = WidgetProxy.UpdatedDataSources ?? ArrayUtility.CopyCPList(WidgetProxy._dashboard.DataSources);
            var blendingController = new RPBlendingViewController(dataClientFactory, ContextId, WidgetProxy._dashboard, dataSourcesCopy, (Infragistics.ReportPlus.DashboardModel.Widget)WidgetProxy.Widget.Clone(), dsiInfo, table, delegate (object updatedDash, object updatedWidget)
            {
                if (updatedDash != null && updatedWidget != null)
                {
                    _editorDelegate.AddUndoRedoChange(delegate
                    {
                        this.ApplyBlendingChanges(origDashboard, origWidget);
                    }, delegate {
                        this.ApplyBlendingChanges((IDashboardDocument)updatedDash, (Infragistics.ReportPlus.DashboardModel.Widget)updatedWidget);
                    });

                    ApplyBlendingChanges((IDashboardDocument)updatedDash, (Infragistics.ReportPlus.DashboardModel.Widget)updatedWidget);
                }

                CPPopupManager.Manager(ContextId).ClosePopup(_blendingPopupId, true);
            }, _providerMetadata, _editorDelegate, WidgetProxy);
            blendingController.ModalPresentationStyle = ViewControllerModalPresentationStyle.OverFullScreen;

            _blendingPopupId = CPPopupManager.ShowModalDialog(this, blendingController, true);
        }

        /// <summary>
        /// Rejects two cases when the widget aggregates on the server. The first is a picked item
        /// that is a stored procedure. The second is a data source that is not the widget's main
        /// source, or any source when the provider can't build same-source composites. Example:
        /// main source "A" with composites supported accepts "A" and rejects "B". Widgets without
        /// server aggregation always pass.
        /// </summary>
        public static bool ValidateBlending(SelectedDataSourceItemInfo dsiInfo, WidgetWrapper widgetWrapper,
            ProviderMetadata providerMetadata)
        {
            BaseDataSource chosenDs = dsiInfo.DataSource;

            if (dsiInfo.DataSourceItem.Properties.ContainsKey(EngineConstants.ProcedurePropertyName))
            {
                if (widgetWrapper.IsServerAggregationItem())
                {
                    return false;
                }
            }

            if (chosenDs != null && widgetWrapper.IsServerAggregationItem())
            {
                if (!providerMetadata.SameDatasourceServerSideCompositeSupported || widgetWrapper.MainDataSource.Id != chosenDs.Id)
                {
                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// The returned block expects a two-item list: a provider name string (possibly null) and
        /// the view to alert on. Null providers and providers with no registered metadata are
        /// allowed. A provider limited to same-source blending is refused with its own message.
        /// </summary>
        public static BoolForObjectBlock IsBlendingSupportedBlock(string contextId)
        {
            return delegate (object objs)
            {
                string datasource = (string)((CPList)objs)[0];
                CPViewBase view = (CPViewBase)((CPList)objs)[1];
                if (datasource == null)
                {
                    return true;
                }
                else
                {
                    var ufm = DatasourceUIMetadataRegistry.Instance(contextId).GetMetadataForProvider(datasource);
                    bool ret = ufm == null || ufm.IsBlendingSupported;
                    if (!ret)
                    {
                        CPPopupManager.Alert(view,
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DataBlending),
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DataBlendingNotSupported),
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok),
                            null,
                            null
                            );
                    }
                    else if (ufm != null && ufm.OnlySameDatasourceBlendingSupport)
                    {
                        ret = false;
                        CPPopupManager.Alert(view,
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error),
                            NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.BlendingWithSameDatasourceOnly), "%@", DatasourceUIMetadata.GetProviderName(datasource)),
                            NativeDataLayerLocalizeUtil.Localize(EMLocalizationKeys.Ok),
                            null,
                            null
                            );
                    }
                    return ret;
                }
            };
        }

        /// <summary>
        /// Returns the given list unchanged. Every ML editor takes its candidate fields through
        /// this method.
        /// </summary>
        private List<Infragistics.ReportPlus.DashboardModel.Field> FilterMLFields(List<Infragistics.ReportPlus.DashboardModel.Field> fieldsList)
        {
            return fieldsList;
        }

        /// <summary>
        /// Uses the same retry pattern as ShowBlendEditor when ML isn't supported. A null table
        /// means a new model is being added. The dialog's result goes through
        /// AddServiceAdditionalTable, which replaces any existing service table.
        /// </summary>
        private void ShowAzureEditor(Infragistics.ReportPlus.DashboardModel.ServiceAdditionalTable table)
        {
            if (!WidgetProxy.IsMachineLearningIntegrationSupported(_providerMetadata))
            {
                _editorDelegate.ShowServerSideAggregationDialog(this, false, delegate {
                    ShowAzureEditor(table);
                });
                return;
            }

            List<Infragistics.ReportPlus.DashboardModel.Field> supportedFields = FilterMLFields(((TabularDataSpec)WidgetProxy.Widget.DataSpec).Fields);

            AzureMLModelViewController controller = new AzureMLModelViewController(this.ContextId, supportedFields, table, delegate (object o)
            {
                AddServiceAdditionalTable((DataProcessingTask)o);
                CPPopupManager.Manager(ContextId).ClosePopup(_datasourcePopupId, true);
            });

            _datasourcePopupId = CPPopupManager.ShowModalDialog(this, controller, true, CurrentTheme.ExtraLargeDialogWidth, NativeUIUtility.Utility().Densify(768));
        }

        /// <summary>
        /// First step of the BigQuery flow: pick a model from the widget's own data source. Its
        /// callback closes this dialog and opens the fields editor with the chosen model id and
        /// metadata.
        /// </summary>
        private void ShowBigQueryMLEditor(ServiceAdditionalTable table)
        {
            WidgetWrapper widgetWrapper = this._editorDelegate.GetWidgetProxy();
            BaseDataSourceItem tableItem = widgetWrapper.Widget.DataSpec.DataSourceItem;
            BaseDataSource bigQueryDataSource = DashboardDocumentUtils.GetDataSource(widgetWrapper._dashboard.DataSources, tableItem.DataSourceId);
            BigQueryMLModelViewController controller = new BigQueryMLModelViewController(ContextId, bigQueryDataSource, tableItem, table, delegate (object modelId, object metadata) {
                CPPopupManager.Manager(ContextId).ClosePopup(_datasourcePopupId, true);

                ShowBigQueryFieldsEditor(table, (string) modelId, (AzureServiceMetadata)metadata);
            });

            _datasourcePopupId = CPPopupManager.ShowModalDialog(this, controller, true, CurrentTheme.MediumDialogWidth, NativeUIUtility.Utility().Densify(500));
        }

        /// <summary>
        /// The fields editor works on Azure-shaped tasks, so an existing BigQuery task is converted
        /// on the way in. The result is turned back into a BigQuery task carrying modelId. A null
        /// table starts with no task.
        /// </summary>
        private void ShowBigQueryFieldsEditor(ServiceAdditionalTable table, string modelId, AzureServiceMetadata metadata)
        {
            List<Infragistics.ReportPlus.DashboardModel.Field> supportedFields = FilterMLFields(((TabularDataSpec)WidgetProxy.Widget.DataSpec).Fields);
            var bigQueryDataProcessingTask = table == null ? null : (BigQueryMLDataProcessingTask) table.DataProcessingTask;

            var controller = new BigQueryMLModelFieldsViewController(ContextId, null, null, metadata, supportedFields,
                ConvertToAzureTask(bigQueryDataProcessingTask),
                delegate (object t) {
                    AddServiceAdditionalTable(CreateBigQueryTask((AzureMLDataProcessingTask)t, modelId));
                    CPPopupManager.Manager(ContextId).ClosePopup(_datasourcePopupId, true);
                });

            _datasourcePopupId = CPPopupManager.ShowModalDialog(this, controller, true, CurrentTheme.ExtraLargeDialogWidth, NativeUIUtility.Utility().Densify(768));
        }

        /// <summary>
        /// Converts the editor's result and then sets the model id, which the Azure-shaped task has
        /// no place to carry.
        /// </summary>
        private BigQueryMLDataProcessingTask CreateBigQueryTask(AzureMLDataProcessingTask azureTask, string modelId)
        {
            var bigQueryTask = ConvertToBigQueryTask(azureTask);
            bigQueryTask.ModelId = modelId;
            return bigQueryTask;
        }

        /// <summary>
        /// Only InputFields and OutputFields are carried over. A null task stays null, so the
        /// editor opens empty.
        /// </summary>
        private static AzureMLDataProcessingTask ConvertToAzureTask(BigQueryMLDataProcessingTask task)
        {
            if (task == null)
            {
                return null;
            }

            return new AzureMLDataProcessingTask
            {
                InputFields = task.InputFields,
                OutputFields = task.OutputFields,
            };
        }

        private static BigQueryMLDataProcessingTask ConvertToBigQueryTask(AzureMLDataProcessingTask task)
        {
            if (task == null)
            {
                return null;
            }

            return new BigQueryMLDataProcessingTask
            {
                InputFields = task.InputFields,
                OutputFields = task.OutputFields,
            };
        }

        /// <summary>
        /// Every change is made on one cloned widget, which the undo and redo blocks reuse. Undo
        /// strips the first service table from the clone and applies it. Redo adds the task again,
        /// which also replaces any table present. The initial apply mirrors redo.
        /// </summary>
        private void AddServiceAdditionalTable(DataProcessingTask dataTask)
        {
            Infragistics.ReportPlus.DashboardModel.Widget widgetCopy = (Infragistics.ReportPlus.DashboardModel.Widget) WidgetProxy.Widget.Clone();

            _editorDelegate.AddUndoRedoChange(delegate
            {
                DeleteServiceAdditionalTable((TabularDataSpec)widgetCopy.DataSpec);
                ApplyBlendingChanges(WidgetProxy._dashboard, widgetCopy);
            }, delegate
            {
                AddServiceAdditionalTable(dataTask, widgetCopy);
                ApplyBlendingChanges(WidgetProxy._dashboard, widgetCopy);
            });

            AddServiceAdditionalTable(dataTask, widgetCopy);
            ApplyBlendingChanges(WidgetProxy._dashboard, widgetCopy);
        }

        /// <summary>
        /// Creates a service table with alias "ML" and adds one field per output column. Example: a
        /// result column "Score" becomes FieldName "ML.Score" on non-BigQuery widgets and "Score"
        /// on BigQuery widgets, with label "Score" either way. Each new field's TableAlias ties it
        /// to its section and to later removal.
        /// </summary>
        private void AddServiceAdditionalTable(DataProcessingTask dataTask, Infragistics.ReportPlus.DashboardModel.Widget widget)
        {
            var tableDataSpec = (TabularDataSpec)widget.DataSpec;

            ServiceAdditionalTable table = new ServiceAdditionalTable();
            table.Alias = "ML";
            table.DataProcessingTask = dataTask;

            // For now allow only one ML model per table
            if (tableDataSpec.ServiceAdditionalTables.Count > 0)
            {
                DeleteServiceAdditionalTable(tableDataSpec);
            }

            tableDataSpec.ServiceAdditionalTables.Add(table);

            List<DataProcessingOutputField> mlFields = dataTask.OutputFields;
            for (int s = mlFields.Count, hs = 0; hs < s; ++hs)
            {
                DataProcessingOutputField mlField = mlFields[hs];
                Infragistics.ReportPlus.DashboardModel.Field newField = new Infragistics.ReportPlus.DashboardModel.Field();

                newField.FieldName = IsAliasIncludedInFieldName() ? table.Alias + "." + mlField.ResultColumnName : mlField.ResultColumnName;
                newField.FieldLabel = mlField.ResultColumnName;
                newField.FieldType = mlField.DataType;
                newField.TableAlias = table.Alias;
                tableDataSpec.Fields.Add(newField);
            }
        }

        private bool IsAliasIncludedInFieldName()
        {
            return !_editorDelegate.GetWidgetProxy().IsBigQueryWidget();
        }

        /// <summary>
        /// Needs at least one service table. It removes the first one and rebuilds Fields without
        /// the entries carrying that table's alias.
        /// </summary>
        private void DeleteServiceAdditionalTable(TabularDataSpec dataSpec)
        {
            var existingMLTable = dataSpec.ServiceAdditionalTables[0];
            dataSpec.ServiceAdditionalTables.RemoveAt(0);
            dataSpec.Fields = DashboardModelUtils.GetFieldsExcludingAlias(dataSpec.Fields, existingMLTable.Alias);
        }

        /// <summary>
        /// The widget object stays the same; only its data and visualization specs are replaced
        /// with those of w. The dashboard and UpdatedDataSources are replaced as well. Paging is
        /// turned off, and the flag makes the next WidgetUpdated scroll to the newly added fields.
        /// </summary>
        private void ApplyBlendingChanges(IDashboardDocument dash, Infragistics.ReportPlus.DashboardModel.Widget w)
        {
            //backup the dashboard and overwrite it with the updated one to retain widget and dashboard parity
            WidgetProxy._dashboard = dash;
            //update the specs
            WidgetProxy.UpdatedDataSources = dash.DataSources;
            WidgetProxy.Widget.DataSpec = w.DataSpec;
            WidgetProxy.Widget.VisualizationDataSpec = w.VisualizationDataSpec;
            _scrollToBottom = true;

            EnsurePagedRows(false);
            _editorDelegate.SchemaChanged();
        }

        /// <summary>
        /// Finds the join with the given alias in a widget, used to point the blending editor at
        /// the clone's table rather than the live one. Returns null for non-tabular widgets or an
        /// unknown alias.
        /// </summary>
        private AdditionalTable GetJoinAdditionalTable(Infragistics.ReportPlus.DashboardModel.Widget widget, string alias)
        {
            if (widget != null && widget.DataSpec.IsTabular)
            {
                var widgetSpec = (TabularDataSpec)widget.DataSpec;
                for (int s = widgetSpec.AdditionalTables.Count, i = 0; i < s; ++i)
                {
                    AdditionalTable assumedTable = widgetSpec.AdditionalTables[i];
                    if (assumedTable.Alias.Equals(alias))
                    {
                        return assumedTable;
                    }
                }
            }
            return null;
        }

        /// <summary>
        /// Rebuilds the selection info from the existing join's spec so the blending editor opens
        /// in edit mode. A resource source is looked up only when the item has a resource item.
        /// Undo, apply and popup handling match OnDataSourceForBlendingSelected.
        /// </summary>
        private void EditJoin(CPGridViewCellBase sectionCell)
        {
            Infragistics.ReportPlus.DashboardModel.AdditionalTable additionalTable = (Infragistics.ReportPlus.DashboardModel.AdditionalTable)sectionCell.Data;

            IDashboardDocument origDashboard = WidgetProxy._dashboard;
            Infragistics.ReportPlus.DashboardModel.Widget origWidget = WidgetProxy.Widget;

            SelectedDataSourceItemInfo dsiInfo = new SelectedDataSourceItemInfo();
            dsiInfo.DataSourceItem = additionalTable.DataSpec.DataSourceItem;
            dsiInfo.DataSpec = (TabularDataSpec)additionalTable.DataSpec;
            dsiInfo.Expiration = additionalTable.DataSpec.Expiration;
            dsiInfo.DataSource = RPDatasourceHelper.FindDataSourceById(WidgetProxy._dashboard, additionalTable.DataSpec.DataSourceItem.DataSourceId);
            if (additionalTable.DataSpec.DataSourceItem.ResourceItem != null)
            {
                dsiInfo.ResourceSource = RPDatasourceHelper.FindDataSourceById(WidgetProxy._dashboard, additionalTable.DataSpec.DataSourceItem.ResourceItem.Id);
            }

            Infragistics.ReportPlus.DashboardModel.Widget widgetCopy = (Infragistics.ReportPlus.DashboardModel.Widget)WidgetProxy.Widget.Clone();
            Infragistics.ReportPlus.DashboardModel.AdditionalTable copiedAdditionalTable = GetJoinAdditionalTable(widgetCopy, additionalTable.Alias);

            CPList dataSourcesCopy = WidgetProxy.UpdatedDataSources ?? ArrayUtility.CopyCPList(WidgetProxy._dashboard.DataSources);
            var blendingController = new RPBlendingViewController(dataClientFactory, ContextId, WidgetProxy._dashboard, dataSourcesCopy, widgetCopy, dsiInfo, copiedAdditionalTable, delegate (object updatedDash, object updatedWidget)
            {
                if (updatedDash != null && updatedWidget != null)
                {
                    _editorDelegate.AddUndoRedoChange(delegate
                    {
                        this.ApplyBlendingChanges(origDashboard, origWidget);
                    }, delegate {
                        this.ApplyBlendingChanges((IDashboardDocument)updatedDash, (Infragistics.ReportPlus.DashboardModel.Widget)updatedWidget);
                    });

                    ApplyBlendingChanges((IDashboardDocument)updatedDash, (Infragistics.ReportPlus.DashboardModel.Widget)updatedWidget);
                }

                CPPopupManager.Manager(ContextId).ClosePopup(_blendingPopupId, true);
            }, _providerMetadata, _editorDelegate, WidgetProxy);
            blendingController.ModalPresentationStyle = ViewControllerModalPresentationStyle.OverFullScreen;

            _blendingPopupId = CPPopupManager.ShowModalDialog(this, blendingController, true);
        }

        /// <summary>
        /// Removes a joined table from the live spec and returns an [undo, redo] pair of blocks for
        /// grouping. An empty list comes back when the join's data source is not in the dashboard.
        /// Undo puts the table back at its old index and re-adds the data source and resource
        /// source. Restored fields are appended at the end of Fields.
        /// </summary>
        private CPList RemoveJoin(CPGridViewCellBase sectionCell)
        {
            CPList undoRedoList = new CPList();

            TabularDataSpec dataSpec = (TabularDataSpec)WidgetProxy.Widget.DataSpec;
            Infragistics.ReportPlus.DashboardModel.VisualizationDataSpec vizSpec = WidgetProxy.Widget.VisualizationDataSpec;
            AdditionalTable tableToRemove = (AdditionalTable)sectionCell.Data;
            BaseDataSource dataSourceToRemove = DashboardDocumentUtils.GetDataSource(WidgetProxy._dashboard.DataSources, tableToRemove.DataSpec.DataSourceItem.DataSourceId);
            BaseDataSource resourceToRemove = null;
            // Stays -1 if the table is not found in the list; undo then appends the table instead
            // of inserting it.
            int removeIndex = -1;

            if (dataSourceToRemove == null)
            {
                return undoRedoList;
            }

            if (tableToRemove.DataSpec.DataSourceItem.ResourceItem != null)
            {
                resourceToRemove = DashboardDocumentUtils.GetDataSource(WidgetProxy._dashboard.DataSources, tableToRemove.DataSpec.DataSourceItem.ResourceItem.DataSourceId);
            }

            CPList fieldsToRemove = new CPList();
            CPList pivotColumnsToRemove = new CPList();

            // Collect fields that need to be removed
            CollectFieldsToRemove(dataSpec, tableToRemove.Alias, fieldsToRemove, pivotColumnsToRemove);

            for (int i = 0; i < dataSpec.AdditionalTables.Count; i++)
            {
                if (dataSpec.AdditionalTables[i] == tableToRemove)
                {
                    removeIndex = i;
                    break;
                }
            }

            undoRedoList.Add(delegate
            {
                if (removeIndex != -1)
                {
                    dataSpec.AdditionalTables.Insert(removeIndex, tableToRemove);
                }
                else
                {
                    dataSpec.AdditionalTables.Add(tableToRemove);
                }

                AddFieldsToWidget(dataSpec, fieldsToRemove);
                AddColumnsToVisualizationSpec(vizSpec, pivotColumnsToRemove);

                DashboardHelper.AddDataSource(WidgetProxy._dashboard, dataSourceToRemove);
                if (resourceToRemove != null)
                {
                    DashboardHelper.AddDataSource(WidgetProxy._dashboard, resourceToRemove);
                }

                this._editorDelegate.SchemaChanged();
            });
            undoRedoList.Add(delegate
            {
                dataSpec.AdditionalTables.Remove(tableToRemove);
                RemoveFieldsFromWidget(dataSpec, fieldsToRemove);
                RemoveColumnsFromVisualizationSpec(vizSpec, pivotColumnsToRemove);
                this._editorDelegate.SchemaChanged();
            });

            dataSpec.AdditionalTables.Remove(tableToRemove);
            RemoveFieldsFromWidget(dataSpec, fieldsToRemove);
            RemoveColumnsFromVisualizationSpec(vizSpec, pivotColumnsToRemove);

            // Removing a join turns paged rows back on for widgets that use them.
            // ApplyBlendingChanges turns them off.
            EnsurePagedRows(true);

            this._editorDelegate.SchemaChanged();
            return undoRedoList;
        }

        /// <summary>
        /// Does nothing unless the visualization shows paged rows. In that case the settings are
        /// grid settings, which the cast needs. Both the proxy flag and the saved setting are
        /// updated before the data reload.
        /// </summary>
        private void EnsurePagedRows(bool isEnabled)
        {
            if (!VisualizationHelper.ShouldShowPagedRows(WidgetProxy, WidgetProxy.WidgetType))
            {
                return;
            }

            WidgetProxy.PagingEnabled = isEnabled;
            ((GridVisualizationSettings)WidgetProxy.Widget.VisualizationSettings).PagedRows = isEnabled;

            this._editorDelegate.ReloadWidgetData();
        }

        /// <summary>
        /// Adds to fieldsToRemove every field whose TableAlias matches the table. Then it adds
        /// every visualization column bound to one of those fields by FieldName. The break stops a
        /// column from being added twice when several fields match it.
        /// </summary>
        private void CollectFieldsToRemove(TabularDataSpec dataSpec, string tableAlias, CPList fieldsToRemove, CPList pivotColumnsToRemove)
        {
            // Collect fields that need to be removed
            for (int j = 0; j < dataSpec.Fields.Count; j++)
            {
                Infragistics.ReportPlus.DashboardModel.Field field = dataSpec.Fields[j];
                if (field.TableAlias != null && field.TableAlias.Equals(tableAlias))
                {
                    fieldsToRemove.Add(field);
                }
            }

            // Make sure there are no existing visualization data spec items referencing the table that will be removed
            var vizSpecColumns = WidgetProxy.Widget.VisualizationDataSpec.GetAllColumns();
            for (int columnIndex = 0; columnIndex < vizSpecColumns.Count; ++columnIndex)
            {
                BaseColumnSpec column = (BaseColumnSpec)vizSpecColumns[columnIndex];
                for (int i = 0; i < fieldsToRemove.Count; i++)
                {
                    Infragistics.ReportPlus.DashboardModel.Field fieldColumnCandidate = (Infragistics.ReportPlus.DashboardModel.Field)fieldsToRemove[i];
                    if (column.TabularField != null && column.TabularField.FieldName != null && column.TabularField.FieldName.Equals(fieldColumnCandidate.FieldName))
                    {
                        pivotColumnsToRemove.Add(column);
                        break;
                    }
                }
            }
        }

        /// <summary>
        /// Picks the editor by task type. Any other task type leaves the menu action without
        /// effect.
        /// </summary>
        private void EditServiceTableParameters(CPGridViewCellBase sectionCell)
        {
            ServiceAdditionalTable table = (ServiceAdditionalTable)sectionCell.Data;

            if (table.DataProcessingTask is AzureMLDataProcessingTask)
            {
                EditAzureParameters(table);
            }
            else if (table.DataProcessingTask is BigQueryMLDataProcessingTask)
            {
                EditBigQueryParameters(table);
            }
        }

        /// <summary>
        /// Works on a clone of the task so dialog edits don't touch the live table until
        /// UpdateDataProcessingTask. Progress is shown while metadata is fetched from the task's
        /// MetadataUrl and hidden on both success and failure.
        /// </summary>
        private void EditAzureParameters(ServiceAdditionalTable table)
        {
            AzureMLDataProcessingTask azureDataTask = (AzureMLDataProcessingTask)table.DataProcessingTask.Clone();

            ProgressHelper.ShowProgress(this);
            RPMachineLearningService.GetAzureServiceMetadata(ContextId, azureDataTask.MetadataUrl, delegate (object m)
            {
                ProgressHelper.HideProgress(this, true);
                AzureServiceMetadata metadataResponse = (AzureServiceMetadata)m;
                List<Infragistics.ReportPlus.DashboardModel.Field> supportedFields = FilterMLFields(((TabularDataSpec)WidgetProxy.Widget.DataSpec).Fields);
                AzureMLModelFieldsViewController controller = new AzureMLModelFieldsViewController(this.ContextId,
                    azureDataTask.MetadataUrl,
                    azureDataTask.Key,
                    metadataResponse,
                    supportedFields,
                    azureDataTask,
                    delegate (object o)
                    {
                        DataProcessingTask data = (DataProcessingTask)o;
                        UpdateDataProcessingTask(table, data);
                        CPPopupManager.Manager(ContextId).ClosePopup(_datasourcePopupId, true);
                    });
                _datasourcePopupId = CPPopupManager.ShowModalDialog(this, controller, true,
                    CurrentTheme.ExtraLargeDialogWidth, NativeUIUtility.Utility().Densify(768));
            }, delegate (object e)
            {
                ProgressHelper.HideProgress(this, true);
                CPPopupManager.AlertRich(this,
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error),
                    ((ReportPlusError)e).ErrorMessage,
                    null,
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok),
                    null,
                    null
                );
            });
        }

        /// <summary>
        /// Same flow as EditAzureParameters, but metadata comes from the BigQuery client using the
        /// widget's own data source and the task's ModelId. The edited fields come back
        /// Azure-shaped and are converted with the original model id.
        /// </summary>
        private void EditBigQueryParameters(ServiceAdditionalTable table)
        {
            BigQueryMLDataProcessingTask bigQueryDataTask = (BigQueryMLDataProcessingTask) table.DataProcessingTask.Clone();

            ProgressHelper.ShowProgress(this);
            WidgetWrapper widgetWrapper = this.WidgetProxy;
            BaseDataSourceItem tableSource = widgetWrapper.Widget.DataSpec.DataSourceItem;
            BaseDataSource bigQueryDataSource = DashboardDocumentUtils.GetDataSource(widgetWrapper._dashboard.DataSources, tableSource.DataSourceId);
            _bigQueryMetadataClient.GetBigQueryModelMetadata(bigQueryDataSource, tableSource, bigQueryDataTask.ModelId, delegate (object m)
            {
                ProgressHelper.HideProgress(this, true);
                AzureServiceMetadata metadataResponse = (AzureServiceMetadata)m;
                List<Infragistics.ReportPlus.DashboardModel.Field> supportedFields = FilterMLFields(((TabularDataSpec)WidgetProxy.Widget.DataSpec).Fields);
                BigQueryMLModelFieldsViewController controller = new BigQueryMLModelFieldsViewController(this.ContextId,
                    null,
                    null,
                    metadataResponse,
                    supportedFields,
                    ConvertToAzureTask(bigQueryDataTask),
                    delegate (object o)
                    {
                        DataProcessingTask data = CreateBigQueryTask((AzureMLDataProcessingTask)o, bigQueryDataTask.ModelId);
                        UpdateDataProcessingTask(table, data);
                        CPPopupManager.Manager(ContextId).ClosePopup(_datasourcePopupId, true);
                    });
                _datasourcePopupId = CPPopupManager.ShowModalDialog(this, controller, true,
                    CurrentTheme.ExtraLargeDialogWidth, NativeUIUtility.Utility().Densify(768));
            }, delegate (object e)
            {
                ProgressHelper.HideProgress(this, true);
                CPPopupManager.AlertRich(this,
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error),
                    ((ReportPlusError)e).ErrorMessage,
                    null,
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok),
                    null,
                    null
                );
            });
        }

        /// <summary>
        /// Replaces a service table's task on a cloned widget. Visualization columns bound to the
        /// old output fields are removed. AddServiceAdditionalTable then deletes the first service
        /// table and adds the new one. Undo adds those columns back and re-adds the task still held
        /// by the table, then applies the clone.
        /// </summary>
        private void UpdateDataProcessingTask(ServiceAdditionalTable table, DataProcessingTask dataTask)
        {
            // Create copy for undo
            Infragistics.ReportPlus.DashboardModel.Widget widgetCopy = (Infragistics.ReportPlus.DashboardModel.Widget)WidgetProxy.Widget.Clone();

            // Get spec which would be changed
            var tableDataSpec = (TabularDataSpec)widgetCopy.DataSpec;
            Infragistics.ReportPlus.DashboardModel.VisualizationDataSpec vizSpec = widgetCopy.VisualizationDataSpec;

            // Collect tabular fields from the existing data processing task
            CPList fieldsToRemove = new CPList();
            CPList pivotColumnsToRemove = new CPList();
            CollectFieldsToRemove(tableDataSpec, table.Alias, fieldsToRemove, pivotColumnsToRemove);

            _editorDelegate.AddUndoRedoChange(delegate
            {
                AddColumnsToVisualizationSpec(vizSpec, pivotColumnsToRemove);
                AddServiceAdditionalTable(table.DataProcessingTask, widgetCopy);
                ApplyBlendingChanges(WidgetProxy._dashboard, widgetCopy);
            }, delegate
            {
                RemoveColumnsFromVisualizationSpec(vizSpec, pivotColumnsToRemove);
                AddServiceAdditionalTable(dataTask, widgetCopy);
                ApplyBlendingChanges(WidgetProxy._dashboard, widgetCopy);
            });

            RemoveColumnsFromVisualizationSpec(vizSpec, pivotColumnsToRemove);
            AddServiceAdditionalTable(dataTask, widgetCopy);
            ApplyBlendingChanges(WidgetProxy._dashboard, widgetCopy);
        }

        /// <summary>
        /// Reopens the model editor with the existing table. BigQuery widgets pick a model, and
        /// others edit the Azure connection.
        /// </summary>
        private void EditServiceTableConnection(CPGridViewCellBase sectionCell)
        {
            ServiceAdditionalTable table = (ServiceAdditionalTable)sectionCell.Data;

            if (WidgetProxy.IsBigQueryWidget())
            {
                ShowBigQueryMLEditor(table);
            }
            else
            {
                ShowAzureEditor(table);
            }
        }

        /// <summary>
        /// Same shape as RemoveJoin but for service tables: it collects fields and bound columns by
        /// alias, records the index for undo, and returns the [undo, redo] pair. No data sources
        /// are touched, and paging is left as it is.
        /// </summary>
        private CPList RemoveServiceTable(CPGridViewCellBase sectionCell)
        {
            CPList undoRedoList = new CPList();

            TabularDataSpec dataSpec = (TabularDataSpec)WidgetProxy.Widget.DataSpec;
            Infragistics.ReportPlus.DashboardModel.VisualizationDataSpec vizSpec = WidgetProxy.Widget.VisualizationDataSpec;
            ServiceAdditionalTable tableToRemove = (ServiceAdditionalTable)sectionCell.Data;

            CPList fieldsToRemove = new CPList();
            CPList pivotColumnsToRemove = new CPList();
            int removeIndex = -1;

            for (int i = 0; i < dataSpec.Fields.Count; i++)
            {
                Infragistics.ReportPlus.DashboardModel.Field field = dataSpec.Fields[i];
                if (field.TableAlias != null && field.TableAlias.Equals(tableToRemove.Alias))
                {
                    fieldsToRemove.Add(field);
                }
            }

            var vizSpecColumns = WidgetProxy.Widget.VisualizationDataSpec.GetAllColumns();
            for (int columnIndex = 0; columnIndex < vizSpecColumns.Count; ++columnIndex)
            {
                BaseColumnSpec column = (BaseColumnSpec)vizSpecColumns[columnIndex];
                for (int i = 0; i < fieldsToRemove.Count; i++)
                {
                    Infragistics.ReportPlus.DashboardModel.Field fieldColumnCandidate = (Infragistics.ReportPlus.DashboardModel.Field)fieldsToRemove[i];
                    if (column.TabularField != null && column.TabularField.FieldName != null && column.TabularField.FieldName.Equals(fieldColumnCandidate.FieldName))
                    {
                        pivotColumnsToRemove.Add(column);
                        break;
                    }
                }
            }

            for (int i = 0; i < dataSpec.ServiceAdditionalTables.Count; i++)
            {
                if (dataSpec.ServiceAdditionalTables[i] == tableToRemove)
                {
                    removeIndex = i;
                    break;
                }
            }

            undoRedoList.Add(delegate
            {
                if (removeIndex != -1)
                {
                    dataSpec.ServiceAdditionalTables.Insert(removeIndex, tableToRemove);
                }
                else
                {
                    dataSpec.ServiceAdditionalTables.Add(tableToRemove);
                }

                AddFieldsToWidget(dataSpec, fieldsToRemove);
                AddColumnsToVisualizationSpec(vizSpec, pivotColumnsToRemove);
                this._editorDelegate.SchemaChanged();
            });
            undoRedoList.Add(delegate
            {
                dataSpec.ServiceAdditionalTables.Remove(tableToRemove);
                RemoveFieldsFromWidget(dataSpec, fieldsToRemove);
                RemoveColumnsFromVisualizationSpec(vizSpec, pivotColumnsToRemove);
                this._editorDelegate.SchemaChanged();
            });

            dataSpec.ServiceAdditionalTables.Remove(tableToRemove);
            RemoveFieldsFromWidget(dataSpec, fieldsToRemove);
            RemoveColumnsFromVisualizationSpec(vizSpec, pivotColumnsToRemove);

            this._editorDelegate.SchemaChanged();
            return undoRedoList;
        }

        /// <summary>
        /// Removes each listed field object from the spec. Fields not present are skipped by the
        /// list removal.
        /// </summary>
        private void RemoveFieldsFromWidget(TabularDataSpec widgetSpec, CPList fields)
        {
            for (int i = 0; i < fields.Count; i++)
            {
                Infragistics.ReportPlus.DashboardModel.Field field = (Infragistics.ReportPlus.DashboardModel.Field)fields[i];
                widgetSpec.Fields.Remove(field);
            }
        }

        /// <summary>
        /// Appends the fields at the end, so undo doesn't bring back their original order among
        /// other fields.
        /// </summary>
        private void AddFieldsToWidget(TabularDataSpec widgetSpec, CPList fields)
        {
            for (int i = 0; i < fields.Count; i++)
            {
                Infragistics.ReportPlus.DashboardModel.Field field = (Infragistics.ReportPlus.DashboardModel.Field)fields[i];
                widgetSpec.Fields.Add(field);
            }
        }

        /// <summary>
        /// Removes each column by its location and identifier, so the column objects can later be
        /// added back by AddColumnsToVisualizationSpec.
        /// </summary>
        private void RemoveColumnsFromVisualizationSpec(Infragistics.ReportPlus.DashboardModel.VisualizationDataSpec spec, CPList columns)
        {
            for (int i = 0; i < columns.Count; ++i)
            {
                BaseColumnSpec column = (BaseColumnSpec)columns[i];
                spec.RemoveColumn(column.Location, column.Identifier);
            }
        }

        private void AddColumnsToVisualizationSpec(Infragistics.ReportPlus.DashboardModel.VisualizationDataSpec spec, CPList columns)
        {
            for (int i = 0; i < columns.Count; ++i)
            {
                BaseColumnSpec column = (BaseColumnSpec)columns[i];
                spec.AddColumn(column.Location, column);
            }
        }

        /// <summary>
        /// A null field opens the editor for a new field. The current full schema is given to the
        /// editor as the fields a calculation can refer to. Without provider metadata, no function
        /// list is passed and server-side aggregation is not required.
        /// </summary>
        private void ShowCalculatedFieldEditor(Infragistics.ReportPlus.DashboardModel.Field editField)
        {
            _modifiedField = editField;
            List<string> supportedCalcFuncs = this._providerMetadata == null ? null : WidgetProxy.GetSupportedCalculatedFunctions(_providerMetadata, true);
            bool serverSideAggregationRequired = _providerMetadata != null && !_providerMetadata.ServerSideAggregationOptional;
            RPCalcFieldEditorViewController controller = new RPCalcFieldEditorViewController(dataClientFactory, ContextId, _modifiedField, _fullSchema, supportedCalcFuncs, serverSideAggregationRequired, WidgetProxy.Widget.VisualizationDataSpec, this._editorDelegate, delegate (object o)
            {
                CalculatedFieldCreated((Infragistics.ReportPlus.DashboardModel.Field)o);
            });
            controller.ModalPresentationStyle = ViewControllerModalPresentationStyle.OverFullScreen;

            _calcuFieldPopupId = CPPopupManager.ShowModalDialog(this, controller, true);
        }

        /// <summary>
        /// Previous specs are cloned for undo, while the updated specs are the live objects changed
        /// in place. When a field is being edited, the old field is removed, and the first quick
        /// filter and first visualization column named after it are renamed. Example: editing
        /// "Margin" into "Margin %" moves a quick filter on "Margin" to "Margin %". The new field
        /// is then appended.
        /// </summary>
        private void CalculatedFieldCreated(Infragistics.ReportPlus.DashboardModel.Field calcField)
        {
            CPPopupManager.Manager(this.ContextId).ClosePopup(this._calcuFieldPopupId, true);

            Infragistics.ReportPlus.DashboardModel.DataSpec prevDataSpec = (Infragistics.ReportPlus.DashboardModel.DataSpec)WidgetProxy.Widget.DataSpec.Clone();
            Infragistics.ReportPlus.DashboardModel.DataSpec updatedDataSpec = WidgetProxy.Widget.DataSpec;
            Infragistics.ReportPlus.DashboardModel.VisualizationDataSpec prevVizSpec = (Infragistics.ReportPlus.DashboardModel.VisualizationDataSpec)WidgetProxy.Widget.VisualizationDataSpec.Clone();
            Infragistics.ReportPlus.DashboardModel.VisualizationDataSpec updatedVizSpec = WidgetProxy.Widget.VisualizationDataSpec;

            if (WidgetProxy.Widget.DataSpec.IsTabular)
            {
                TabularDataSpec tabularDataSpec = (TabularDataSpec)WidgetProxy.Widget.DataSpec;

                List<Infragistics.ReportPlus.DashboardModel.Field> tabularFields = DashboardModelUtils.GetActiveFields(tabularDataSpec);
                if (_modifiedField != null)
                {
                    //remove the field that may be currently there since we don't want to string match the display index later
                    tabularFields.Remove(_modifiedField);

                    for (int i = 0; i < tabularDataSpec.QuickFilters.Count; i++)
                    {
                        QuickFilter quickFilder = tabularDataSpec.QuickFilters[i];
                        if (quickFilder.FieldName.Equals(_modifiedField.FieldName))
                        {
                            quickFilder.FieldName = calcField.FieldLabel;
                            break;
                        }
                    }

                    var vizSpec = WidgetProxy.Widget.VisualizationDataSpec;
                    var columns = vizSpec.GetAllColumns();
                    for (int i = 0; i < columns.Count; i++)
                    {
                        BaseColumnSpec ts = (BaseColumnSpec)columns[i];
                        if (ts.Label != null && ts.Label.Equals(_modifiedField.FieldName))
                        {
                            ts.Label = calcField.FieldLabel;
                            ts.Expression = calcField.Expression;
                            ts.Type = calcField.FieldType;
                            break;
                        }
                    }
                }

                tabularFields.Add(calcField);
            }

            // The undo entry is recorded before the specs are applied. ApplySpecs runs without a
            // reload here because UpdateWidgetData follows.
            AddSpecsUndoRedo(prevDataSpec, updatedDataSpec, prevVizSpec, updatedVizSpec, false);
            ApplySpecs(updatedDataSpec, updatedVizSpec, false);
            UpdateWidgetData();
        }

        /// <summary>
        /// Returns an [undo, redo] pair of blocks, for callers that merge several changes into one
        /// group via AddUndoRedoGroupFromList.
        /// </summary>
        private CPList GenerateSpecsUndoRedo(Infragistics.ReportPlus.DashboardModel.DataSpec prevDataSpec, Infragistics.ReportPlus.DashboardModel.DataSpec updatedDataSpec, Infragistics.ReportPlus.DashboardModel.VisualizationDataSpec prevVizSpec, Infragistics.ReportPlus.DashboardModel.VisualizationDataSpec updatedVizSpec, bool updateData)
        {
            CPList undoRedoLists = new CPList();
            undoRedoLists.Add(delegate
            {
                ApplySpecs(prevDataSpec, prevVizSpec, updateData);
            });
            undoRedoLists.Add(delegate
            {
                ApplySpecs(updatedDataSpec, updatedVizSpec, updateData);
            });
            return undoRedoLists;
        }

        /// <summary>
        /// Registers the undo and redo as a single entry, for changes that are not grouped.
        /// </summary>
        private void AddSpecsUndoRedo(Infragistics.ReportPlus.DashboardModel.DataSpec prevDataSpec, Infragistics.ReportPlus.DashboardModel.DataSpec updatedDataSpec, Infragistics.ReportPlus.DashboardModel.VisualizationDataSpec prevVizSpec, Infragistics.ReportPlus.DashboardModel.VisualizationDataSpec updatedVizSpec, bool updateData)
        {
            _editorDelegate.AddUndoRedoChange(delegate
            {
                ApplySpecs(prevDataSpec, prevVizSpec, updateData);
            }, delegate
            {
                ApplySpecs(updatedDataSpec, updatedVizSpec, updateData);
            });
        }

        /// <summary>
        /// Assigns both specs to the live widget and notifies the editor. The widget data is
        /// reloaded only when updateData is set.
        /// </summary>
        private void ApplySpecs(Infragistics.ReportPlus.DashboardModel.DataSpec dataSpec, Infragistics.ReportPlus.DashboardModel.VisualizationDataSpec vizSpec, bool updateData)
        {
            WidgetProxy.Widget.DataSpec = dataSpec;
            WidgetProxy.Widget.VisualizationDataSpec = vizSpec;
            _editorDelegate.SchemaChanged();
            if (updateData)
            {
                _editorDelegate.ReloadWidgetData();
            }
        }

        private bool GetOverflowVisibility()
        {
            return GetAddFieldVisibility();
        }

        private bool IsBlendingSupported()
        {
            bool blendingAllowed = (bdj == null || bdj.ShowDataBlending());
            return blendingAllowed && (_providerMetadata == null || _providerMetadata.IsBlendingSupported);
        }

        private bool IsPreCalculatedFieldsSupported()
        {
            bool preCalulatedFieldsAllowed = (bdj == null || bdj.CanAddCalculatedFields());
            return (preCalulatedFieldsAllowed && (_providerMetadata == null || _providerMetadata.PreCalculatedFieldsSupported));
        }

        /// <summary>
        /// The add button is only offered for tabular widgets where blending or calculated fields
        /// are allowed.
        /// </summary>
        private bool GetAddFieldVisibility()
        {
            return WidgetProxy.Widget.DataSpec.IsTabular && (IsBlendingSupported() || IsPreCalculatedFieldsSupported());
        }

        private bool GetExtraButtonVisibility()
        {
            return GetMachineLearningVisibility();
        }

        /// <summary>
        /// Rebinds the section helper to the possibly replaced widget and reloads the grid. It then
        /// uses up the scroll-to-bottom flag left by ApplyBlendingChanges.
        /// </summary>
        public override void WidgetUpdated(bool hardReload)
        {
            base.WidgetUpdated(hardReload);
            _headerCell.SetOverflowVisiblity(GetOverflowVisibility());
            _dsh.SetWidget(WidgetProxy.Widget);
            if (_grid != null)
            {
                _dsh.InvalidateData();
                _grid.UpdateData(true);
                if (_scrollToBottom)
                {
                    _scrollToBottom = false;
                    _grid.ScrollToBottom(true);
                }
            }
        }

        /// <summary>
        /// When adding fields isn't possible but ML is, the overflow button takes the ML icon and
        /// action, and the extra button is hidden. Otherwise the "+" add menu is restored, and each
        /// button's visibility follows its capability check.
        /// </summary>
        public void SetProviderMetadata(ProviderMetadata metadata)
        {
            this._providerMetadata = metadata;
            bool canChangeFields = GetAddFieldVisibility();
            bool canChangeML = GetMachineLearningVisibility();
            if (!canChangeFields && canChangeML)
            {
                _headerCell.SetOverflowVisiblity(true);
                _headerCell.SetExtraButtonVisiblity(false);
                _headerCell.SetOverflowIcon(EMIcons.Icons().GetBrainIcon());
                _headerCell.OverflowClickedAction = delegate
                {
                    ShowMachineLearningOptions();
                };
            }
            else
            {
                _headerCell.OverflowClickedAction = delegate
                {
                    ShowAddOptions();
                };
                _headerCell.SetOverflowIcon(EMIcons.Icons().GetPlusIcon());
                _headerCell.SetOverflowVisiblity(GetOverflowVisibility());
                _headerCell.SetExtraButtonVisiblity(GetExtraButtonVisibility());
            }
        }

        /// <summary>
        /// Shows a schema after removing collapsed date entries, and hides the first-load progress
        /// view. A preview load follows only outside popups and selection mode, when bdj allows it,
        /// and when the schema has at most 100 entries.
        /// </summary>
        private void SchemaUpdatedInternal(CPList schema)
        {
            this._filteredSchema = schema;
            _dsh.Data = RemoveCollapsedFields(_filteredSchema);
            HideProgressView();
            _grid.UpdateData(true);
            if (((bdj == null || bdj.IsPreviewDataInEditorEnabled()) && !_inPopup && !_selectionMode) &&
                schema != null && schema.Count <= 100)
            {
                LoadPreviewData();
            }
        }

        /// <summary>
        /// Loads a small sample of rows for a cloned widget. The clone has a clean data spec
        /// without joined or service tables, grid settings, and one column per main-table field.
        /// Fields with a TableAlias are skipped because their tables were removed. Failures are
        /// only logged.
        /// </summary>
        private void LoadPreviewData()
        {
            WidgetWrapper widgetWrapper = this.WidgetProxy;
            if (widgetWrapper == null && _editorDelegate != null)
            {
                widgetWrapper = _editorDelegate.GetWidgetProxy();
            }

            if (widgetWrapper == null)
            {
                return;
            }

            Infragistics.ReportPlus.DashboardModel.Widget testWidget = (Infragistics.ReportPlus.DashboardModel.Widget)widgetWrapper.Widget.Clone();

            Infragistics.ReportPlus.DashboardModel.DataSpec testDataSpec = testWidget.DataSpec;
            if (!(testDataSpec is TabularDataSpec))
            {
                return;
            }

            TabularDataSpec tableCopy = RPPreviewDataViewController.GetDataSpecCleanCopy((TabularDataSpec)testDataSpec);

            tableCopy.AdditionalTables = null;
            tableCopy.ServiceAdditionalTables = null;

            testWidget.DataSpec = tableCopy;
            testWidget.VisualizationSettings = VisualizationHelper.CreateSettings(VisualizationType.Grid);

            GridVisualizationDataSpec gridDataSpec = new GridVisualizationDataSpec();
            List<Infragistics.ReportPlus.DashboardModel.Field> tabularFields = Infragistics.ReportPlus.DataLayer.DashboardModelUtils.GetActiveFields(tableCopy);
            for (int i = 0; i < tabularFields.Count; i++)
            {
                Infragistics.ReportPlus.DashboardModel.Field field = tabularFields[i];
                if (field.TableAlias != null)
                {
                    continue;
                }

                TabularColumnSpec spec = new TabularColumnSpec("", field);
                gridDataSpec.Columns.Add(spec);
            }
            testWidget.VisualizationDataSpec = gridDataSpec;

            DataClientFactory.DataClient(widgetWrapper._dashboard, testWidget).LoadDataForWidget(widgetWrapper._dashboard, testWidget, NativeNullableUtility.WrapInt(5), false, delegate (Infragistics.ReportPlus.DataLayer.IDataTableResult tableResult)
            {
                PreviewDataReady(tableResult);
            },
            delegate (Infragistics.ReportPlus.DataLayer.ReportPlusError e)
            {
                LoggerFactory.Instance.GetLogger().Error("Failed to load preview data: {}", e);
            });
        }

        private void PreviewDataReady(IDataTableResult tableResult)
        {
            this._previewData = tableResult;
        }

        /// <summary>
        /// Entries without a date aggregation are always kept. Date-aggregation entries are kept
        /// only when their Name is a key in _expandedFields, so a hierarchy's entries appear only
        /// after its field is expanded.
        /// </summary>
        private CPList RemoveCollapsedFields(CPList schema)
        {
            int s = schema.Count;
            CPList modifiedSchema = new CPList();
            for (int i = 0; i < s; i++)
            {
                RPEditorFieldWrapper field = (RPEditorFieldWrapper)schema[i];
                if (field.DateAggregation == null || (field.Name != null && _expandedFields.ContainsKey(field.Name)))
                {
                    modifiedSchema.Add(field);
                }
            }
            return modifiedSchema;
        }

        /// <summary>
        /// Marks a field as expanded without refreshing. The change shows at the next
        /// SchemaUpdatedInternal call.
        /// </summary>
        public void ExpandField(string fieldName)
        {
            _expandedFields[fieldName] = fieldName;
        }

        /// <summary>
        /// Stores the new full schema and applies the last search term again, so a search survives
        /// schema refreshes.
        /// </summary>
        public override void SchemaUpdated(CPList schema)
        {
            _fullSchema = schema;
            _searchCell.EnableSearch();
            ExecuteFieldsSearch(_lastSearchTerm);
        }

        public override string Title
        {
            get
            {
                return "Fields";
            }
        }

        /// <summary>
        /// Outside a popup, the header is placed first and pushes _top down. Inside a popup there
        /// is no header, and grid spacing is zeroed. The grid then takes the rest of the height and
        /// a width of w minus rightInset.
        /// </summary>
        public override void LayoutContent(double x, double y, double w, double h)
        {
            base.LayoutContent(x, y, w, h);

            double rightEdge = w - rightInset;

            if (!_inPopup)
            {
                double headerHeight = _headerCell.SizingGuide.Height;
                MeasureView(_headerCell, x, _top, w, headerHeight);
                _top += headerHeight;
            }
            else
            {
                _grid.RowSpacing = 0;
                _grid.ColumnSpacing = 0;
            }

            MeasureView(_grid, x, _top, rightEdge, h - _top);
        }

        /// <summary>
        /// The blocks capture this view, so they read _expandDates, _previewData and expansion
        /// state when the cell calls them, not at creation. Cells in a popup get no overflow menu.
        /// </summary>
        private CPGridViewCellBase CreateCell(string identifier)
        {
            ObjectBlock overflowBlock = _inPopup ? null : delegate (object o)
            {
                FieldOverflowClicked((RPEditorFieldCell)o);
            };

            BoolForObjectBlock alwaysExpandDateHierarchies = delegate (object o)
            {
                return _expandDates;
            };

            BoolForObjectBlock canExpandCell = delegate (object o)
            {
                return CanExpandCell((RPEditorFieldCell)o);
            };

            BoolForObjectBlock isExpandedCell = delegate (object o)
            {
                return IsExpandedCell((RPEditorFieldCell)o);
            };

            DoubleObjectBlock expandCell = delegate (object data, object rowIndex)
            {
                ExpandCell((RPEditorFieldWrapper)data);
            };

            ObjectExecutionBlock previewDataBlock = delegate() {
                if (_previewData != null)
                {
                    return _previewData.Table;
                }
                return null;
            };

            RPEditorFieldListCell cell = new RPEditorFieldListCell(ContextId, identifier, _dragEnabled, overflowBlock, alwaysExpandDateHierarchies,
                canExpandCell, isExpandedCell, expandCell, previewDataBlock);

            if (_selectionMode)
            {
                cell.EnableSelectionMode(_isSelectedBlock);
            }

            AddIndentToCell(cell);

            return cell;
        }

        /// <summary>
        /// Indents only when the fixed lines section is included and the widget's data spec is
        /// XMLA. Header cells get the same indent.
        /// </summary>
        private void AddIndentToCell(CPGridViewItemCell cell)
        {
            // Add indent to field cell so that it matches the one of the header
            if (_dsh.IncludesFixedLinesSection && WidgetProxy.Widget.DataSpec.IsXmla)
            {
                cell.CustomLeftEdgePadding = CurrentTheme.Padding20;
            }
        }

        /// <summary>
        /// A cell can expand only when date expansion is enabled and it holds a tabular field of a
        /// date-based type. Its wrapper must also have no date aggregation, which excludes entries
        /// that are already part of a hierarchy.
        /// </summary>
        private bool CanExpandCell(RPEditorFieldCell cell)
        {
            if (!_expandDates)
            {
                return false;
            }

            RPEditorFieldWrapper wrapper = (RPEditorFieldWrapper)cell.Data;
            return (wrapper is RPEditorTabularFieldWrapper) && DashboardModelUtils.IsDateBasedDataType(wrapper.Type) && wrapper.DateAggregation == null;
        }

        private bool IsExpandedCell(RPEditorFieldCell cell)
        {
            RPEditorFieldWrapper field = (RPEditorFieldWrapper)cell.Data;
            if (field.Name == null)
            {
                return false;
            }
            return _expandedFields.ContainsKey(field.Name);
        }

        /// <summary>
        /// Toggles the field's Name in _expandedFields and redraws from the current filtered
        /// schema. A nameless field is just redrawn.
        /// </summary>
        private void ExpandCell(RPEditorFieldWrapper field)
        {
            if (field.Name == null)
            {
                SchemaUpdatedInternal(_filteredSchema);
                return;
            }

            if (_expandedFields.ContainsKey(field.Name))
            {
                _expandedFields.Remove(field.Name);
            }
            else
            {
                _expandedFields[field.Name] = field.Name;
            }
            SchemaUpdatedInternal(_filteredSchema);
        }

        /// <summary>
        /// An empty list, as ModifyCalculatedField returns for edits, records nothing. The
        /// calculated field editor records its own undo when it finishes.
        /// </summary>
        private void AddUndoRedoFromList(CPList undoRedoList)
        {
            if (undoRedoList.Count > 0)
            {
                this._editorDelegate.AddUndoRedoChange((ExecutionBlock)undoRedoList[0], (ExecutionBlock)undoRedoList[1]);
            }
        }

        /// <summary>
        /// Expects [undos, redos]. Undo runs in reverse order and redo in forward order. Example:
        /// dependency steps A, B and then table T undo as T, B, A, so each item comes back before
        /// anything that needs it.
        /// </summary>
        private void AddUndoRedoGroupFromList(CPList undoRedoList)
        {
            CPList undos = (CPList)undoRedoList[0];
            CPList redos = (CPList)undoRedoList[1];
            this._editorDelegate.AddUndoRedoChange(delegate
            {
                for (int i = undos.Count - 1; i >= 0; --i)
                {
                    ((ExecutionBlock)undos[i]).Invoke();
                }
            }, delegate
            {
                for (int i = 0; i < redos.Count; ++i)
                {
                    ((ExecutionBlock)redos[i]).Invoke();
                }
            });
        }

        /// <summary>
        /// Removes each dependency, walking the list backwards, and collects its undo and redo into
        /// two lists. Joined and service tables are looked up again by alias in the live spec and
        /// wrapped in a temporary cell, because RemoveJoin and RemoveServiceTable read the table
        /// from a cell's Data.
        /// </summary>
        private CPList DeleteDependencies(CPList dependencies)
        {
            TabularDataSpec dataSpec = (TabularDataSpec)WidgetProxy.Widget.DataSpec;
            Infragistics.ReportPlus.DashboardModel.VisualizationDataSpec vizSpec = WidgetProxy.Widget.VisualizationDataSpec;

            CPList undoRedoFromDependencies = new CPList();
            undoRedoFromDependencies.Add(new CPList());
            undoRedoFromDependencies.Add(new CPList());

            for (int i = dependencies.Count - 1; i >= 0; --i)
            {
                //delete the calc fields
                if (dependencies[i] is Infragistics.ReportPlus.DashboardModel.Field)
                {
                    var undoRedoList = ModifyCalculatedField(((Infragistics.ReportPlus.DashboardModel.Field)dependencies[i]).FieldName, true);
                    ((CPList)undoRedoFromDependencies[0]).Add(undoRedoList[0]);
                    ((CPList)undoRedoFromDependencies[1]).Add(undoRedoList[1]);
                }
                else if (dependencies[i] is AdditionalTable) //remove join tables
                {
                    AdditionalTable table = (AdditionalTable)dependencies[i];
                    table = dataSpec.GetAdditionalTableFromAlias(table.Alias);
                    CPGridViewCellBase fakeCell = new CPGridViewCellBase(this.ContextId, "tmpDeleteCellAdditionalTable");
                    fakeCell.Data = table;
                    var undoRedoList = RemoveJoin(fakeCell);
                    ((CPList)undoRedoFromDependencies[0]).Add(undoRedoList[0]);
                    ((CPList)undoRedoFromDependencies[1]).Add(undoRedoList[1]);
                }
                else if (dependencies[i] is ServiceAdditionalTable) //remove service tables
                {
                    ServiceAdditionalTable table = (ServiceAdditionalTable)dependencies[i];
                    table = dataSpec.GetServiceAdditionalTableFromAlias(table.Alias);
                    CPGridViewCellBase fakeCell = new CPGridViewCellBase(this.ContextId, "tmpDeleteCellServiceAdditinalTable");
                    fakeCell.Data = table;
                    var undoRedoList = RemoveServiceTable(fakeCell);
                    ((CPList)undoRedoFromDependencies[0]).Add(undoRedoList[0]);
                    ((CPList)undoRedoFromDependencies[1]).Add(undoRedoList[1]);
                }
                else if (dependencies[i] is Infragistics.ReportPlus.DashboardModel.Binding) //remove filters/linked columns
                {
                    Infragistics.ReportPlus.DashboardModel.Binding binding = (Infragistics.ReportPlus.DashboardModel.Binding)dependencies[i];

                    // Find the position
                    int removalPosition = FiltersUtility.GetBindingIndex(WidgetProxy.Widget, binding.Target.GlobalFilterId);
                    // Redo looks the binding's index up again, because other changes may have
                    // moved it since this removal.
                    dataSpec.Bindings.Bindings.RemoveAt(removalPosition);
                    _editorDelegate.ReloadWidgetData();

                    ((CPList)undoRedoFromDependencies[0]).Add(delegate
                    {
                        dataSpec.Bindings.Bindings.Insert(removalPosition, binding);
                    });
                    ((CPList)undoRedoFromDependencies[1]).Add(delegate
                    {
                        dataSpec.Bindings.Bindings.RemoveAt(FiltersUtility.GetBindingIndex(WidgetProxy.Widget, binding.Target.GlobalFilterId));
                    });
                }
                else if (dependencies[i] is Infragistics.ReportPlus.DashboardModel.MeasureColumnSpec)
                {
                    var colSpec = (Infragistics.ReportPlus.DashboardModel.MeasureColumnSpec)dependencies[i];
                    // The removal position is kept so undo puts the measure back at the same spot
                    // in "Values".
                    int removalPosition = vizSpec.RemoveColumn("Values", colSpec.Identifier);
                    _editorDelegate.ReloadWidgetData();

                    ((CPList)undoRedoFromDependencies[0]).Add(delegate
                    {
                        vizSpec.InsertColumn("Values", removalPosition, colSpec);
                    });
                    ((CPList)undoRedoFromDependencies[1]).Add(delegate
                    {
                        vizSpec.RemoveColumn("Values", colSpec.Identifier);
                    });
                }
            }

            return undoRedoFromDependencies;
        }

        /// <summary>
        /// Edit opens the calculated field editor. Delete checks dependencies, asks for
        /// confirmation, then removes the dependencies and the field as one undo group, with the
        /// field last.
        /// </summary>
        private void FieldOverflowClicked(RPEditorFieldCell cell)
        {
            CPList overflowItems = new CPList();
            overflowItems.Add(new CPPopupListItem(ContextId,
                EMIcons.Icons().GetEditIcon(),
                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Edit),
                null,
                delegate (object o)
                {
                    this.AddUndoRedoFromList(ModifyCalculatedField(((RPEditorFieldWrapper)cell.Data).Name, false));
                    return true;
                }));
            overflowItems.Add(new CPPopupListItemSpacer(ContextId));
            overflowItems.Add(new CPPopupListDeleteItem(ContextId,
                EMIcons.Icons().GetTrashIcon(),
                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Delete),
                null,
                delegate (object o)
                {
                    DataClientFactory.DataClient(WidgetProxy._dashboard, WidgetProxy.Widget).GetDeletionDependencies(WidgetProxy.Widget, ((RPEditorFieldWrapper)cell.Data).Name, DashboardElementType.DataSpecField, delegate (CPList dependencies)
                    {
                        RPAskToDeleteDependenciesView.Show(this,
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DeleteCalculatedField),
                            NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AreYouSureYouWantToDeleteX), "%@", "%b" + ((RPEditorFieldWrapper)cell.Data).Name) + "%b",
                            dependencies,
                            delegate
                            {
                                CPList undoRedoFromDependencies = DeleteDependencies(dependencies);
                                CPList undoRedoFromThisField = ModifyCalculatedField(((RPEditorFieldWrapper)cell.Data).Name, true);
                                ((CPList)undoRedoFromDependencies[0]).Add(undoRedoFromThisField[0]);
                                ((CPList)undoRedoFromDependencies[1]).Add(undoRedoFromThisField[1]);
                                AddUndoRedoGroupFromList(undoRedoFromDependencies);
                            });

                    }, delegate (object e) {
                        CPPopupManager.AlertRich(this,
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error),
                            ((ReportPlusError)e).ErrorMessage,
                            null,
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok),
                            null,
                            null
                        );
                    });
                    return true;
                }));

            CPPopupManager.ShowList(cell.OverFlowButton, overflowItems, null);
        }

        /// <summary>
        /// Finds the first active field whose FieldName matches. Deleting it also removes its first
        /// quick filter and every visualization column labelled with it, and returns an [undo,
        /// redo] pair after applying with a reload. For hierarchy specs, a removal that returns a
        /// negative index is retried with the column's date aggregation. Editing opens the editor
        /// and returns an empty list, as does a name with no match.
        /// </summary>
        private CPList ModifyCalculatedField(string fieldName, bool delete)
        {
            CPList undoRedoFields = new CPList();

            if (WidgetProxy.Widget.DataSpec is TabularDataSpec)
            {
                TabularDataSpec dataSpec = (TabularDataSpec)WidgetProxy.Widget.DataSpec;
                List<Infragistics.ReportPlus.DashboardModel.Field> tabularFields = DashboardModelUtils.GetActiveFields(dataSpec);
                for (int i = 0; i < tabularFields.Count; i++)
                {
                    Infragistics.ReportPlus.DashboardModel.Field assumedField = tabularFields[i];
                    if (assumedField.FieldName.Equals(fieldName))
                    {
                        if (delete)
                        {
                            Infragistics.ReportPlus.DashboardModel.DataSpec prevDataSpec = (Infragistics.ReportPlus.DashboardModel.DataSpec)WidgetProxy.Widget.DataSpec.Clone();
                            Infragistics.ReportPlus.DashboardModel.DataSpec updatedDataSpec = WidgetProxy.Widget.DataSpec;
                            Infragistics.ReportPlus.DashboardModel.VisualizationDataSpec prevVizSpec = (Infragistics.ReportPlus.DashboardModel.VisualizationDataSpec)WidgetProxy.Widget.VisualizationDataSpec.Clone();
                            Infragistics.ReportPlus.DashboardModel.VisualizationDataSpec updatedVizSpec = WidgetProxy.Widget.VisualizationDataSpec;

                            tabularFields.RemoveAt(i);
                            for (int j = 0; j < dataSpec.QuickFilters.Count; j++)
                            {
                                QuickFilter quickFilder = dataSpec.QuickFilters[j];
                                if (quickFilder.FieldName.Equals(fieldName))
                                {
                                    dataSpec.QuickFilters.Remove(quickFilder);
                                    break;
                                }
                            }

                            Infragistics.ReportPlus.DashboardModel.VisualizationDataSpec vizSpec = WidgetProxy.Widget.VisualizationDataSpec;
                            var columns = vizSpec.GetAllColumns();
                            for (int i1 = 0; i1 < columns.Count; i1++)
                            {
                                BaseColumnSpec ts = (BaseColumnSpec)columns[i1];
                                if (ts.Label != null && ts.Label.Equals(assumedField.FieldName))
                                {
                                    int removeIndex = vizSpec.RemoveColumn(ts.Location, ts.Identifier);
                                    if (removeIndex < 0 && vizSpec is HierarchyVisualizationDataSpec)
                                    {
                                        ((HierarchyVisualizationDataSpec)vizSpec).RemoveColumn(ts.Location, ts.Identifier, ts.DateAggregation);
                                    }
                                }
                            }

                            // Generate undo/redo for the removal of the calculated field
                            undoRedoFields = GenerateSpecsUndoRedo(prevDataSpec, updatedDataSpec, prevVizSpec, updatedVizSpec, true);
                            ApplySpecs(updatedDataSpec, updatedVizSpec, true);
                        }
                        else
                        {
                            ShowCalculatedFieldEditor(assumedField);
                        }
                        return undoRedoFields;
                    }
                }
            }

            return undoRedoFields;
        }

        /// <summary>
        /// A click on an expandable date field toggles its hierarchy. Any other click passes the
        /// cell's data to onSelectedElementBlock, if one is set.
        /// </summary>
        public void CellClicked(CPGridViewCellBase cell)
        {
            object data = cell.Data;
            if (CanExpandCell((RPEditorFieldCell)cell))
            {
                ExpandCell((RPEditorFieldWrapper)data);
            }
            else
            {
                if (onSelectedElementBlock != null)
                {
                    onSelectedElementBlock(data);
                }
            }
        }

        /// <summary>
        /// Returns null; field cell overflow menus come from FieldOverflowClicked instead.
        /// </summary>
        public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
        {
            return null;
        }

        public void CellDataSet(CPGridViewCellBase c)
        {
            c.SetCursor(CPCursors.Hand);
        }

        public string PopupId { get; set; }

        /// <summary>
        /// When the list is shown in a popup with search visible, the search box gets focus once
        /// the popup is on screen.
        /// </summary>
        public void PopupFinishedShowing()
        {
            if (this._inPopup && this.ShouldShowSearch())
            {
                this._searchCell.SetTextFocus();
            }
        }

        public void CleanupAfterPopupCloses()
        {
        }

        public void PopupClosing()
        {
        }

        protected override bool SupportsInsets
        {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// Passes the new bottom inset to the grid and reloads it so the last rows can scroll clear
        /// of the inset.
        /// </summary>
        protected override void ViewInsetsChanged()
        {
            base.ViewInsetsChanged();
            _grid.GridBottomInset = BottomInset;
            _grid.UpdateData(true);
        }
    }
}
