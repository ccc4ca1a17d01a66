/*
 * Builds an editor that blends a second data source into a widget's tabular data: the user defines
 * join conditions and picks which of the second source's fields to bring in. The constructor lays
 * out two datasource cells, a scrollable list of join rows, a read-only list of the widget's own
 * fields and a checkbox grid of the target source's fields, then asks the data client to create a
 * widget for the target source; when that succeeds, LoadTargetFields registers an AdditionalTable
 * under a generated alias and seeds the first join row. Edits to join rows go through
 * JoinRowModified, which rewrites the table's join conditions and the validity flag that enables
 * the target checkboxes, while checking a target field adds an alias-qualified clone of it to the
 * widget's data spec. The changes land on a clone of the dashboard and on the widget's own data
 * spec, and are reported to the RPBlendingDelegate as they happen; JoinData removes stale
 * visualization columns before handing the result back.
 */
using System;
using Resources.WPF.Properties;
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DashboardModel;

using DMFilterUtility = Infragistics.ReportPlus.DataLayer.DashboardModelUtils;
using Infragistics.Controls.Layouts;

namespace Infragistics
{
    /// <summary>
    /// Serves as its own checkbox-state and grid-cell-setup delegate, so the target fields grid
    /// calls back into IsCellChecked, CellCheckedStateChanged and CellDataSet.
    /// </summary>
    public class RPBlendingJoinView : CPViewBase, CPCheckedItemStateDelegate, CPGridViewCellSetupDelegate
    {
        private CPButtonAreaView _buttonArea;
        private CPIconLabelButton _joinButton;
        private CPLabel _instruction1;
        private CPLabel _instruction2;
        private RPDatasourceCell _sourceDatasourceCell;
        private RPDatasourceCell _blendDatasourceCell;
        private CPScrollView _joinsView;
        private CPViewBase _joinsViewContent;
        /// <summary>
        /// Holds the RPBlendingJoinFieldRow instances in display order; index 0 is the row whose
        /// validity decides whether the join counts as valid.
        /// </summary>
        private CPList _joinFields;
        private CPIconLabelButton _addJoinRowButton;
        private CPViewBase _separator;
        private CPScrollView _sourceFieldsView;
        private CPViewBase _sourceFieldsScrollContainer;
        /// <summary>
        /// Holds the read-only cells for the widget's own fields, laid out in SizeChanged.
        /// </summary>
        private CPList _sourceFields;

        /// <summary>
        /// The blended table being edited; null for a new blend until LoadTargetFields creates and
        /// registers one, and reset to null when the user picks another source.
        /// </summary>
        private AdditionalTable _additionalTable;
        /// <summary>
        /// Callback handed to every join row; each field change re-derives the join conditions
        /// through JoinRowModified.
        /// </summary>
        private ObjectBlock _fieldChanged;
        /// <summary>
        /// Callback handed only to removable rows; the first row never receives it, so it cannot be
        /// deleted.
        /// </summary>
        private ObjectBlock _joinRowRemoved;
        /// <summary>
        /// Alias of the blended table, assigned in LoadTargetFields; while it is null the
        /// selected-field counters report zero and IsFieldIncludedInSpec builds names with no alias
        /// prefix.
        /// </summary>
        private string _targetTableAlias;
        private CPGridView _targetFieldsGridView;
        private CPGridViewSingleFieldMultiColumnDataSourceHelper _targetFieldsDsh;
        /// <summary>
        /// _dash is a working clone that receives every edit and is passed to the delegate;
        /// _originalDash is kept only to populate the source datasource cell.
        /// </summary>
        private IDashboardDocument _dash, _originalDash;
        private Widget _widget;
        /// <summary>
        /// Widget built for the target source by the data client; null until the asynchronous
        /// creation succeeds, and LoadTargetFields dereferences it without a check.
        /// </summary>
        private Widget _targetWidget;
        private SelectedDataSourceItemInfo _targetDatasource;
        private RPBlendingDelegate _delegate;
        private ProviderMetadata _providerMetadata;
        [Weak] protected WidgetEditorDelegate _editorDelegate;

        private WidgetWrapper _widgetWrapper;
        private TabularDataSpec _dataSpec;
        /// <summary>
        /// True when the first join row is valid; it gates the target checkboxes, the header cell
        /// and, together with a selected field, the join button.
        /// </summary>
        private bool _isJoinValid;
        /// <summary>
        /// True when no AdditionalTable was passed in, in which case the target source's data
        /// sources are added to the dashboard clone on creation.
        /// </summary>
        private bool _isNew;
        /// <summary>
        /// Set by both the success and error callbacks of the target widget creation, so ViewLoaded
        /// shows the progress indicator only while the request is still pending.
        /// </summary>
        private bool _targetDataSourceLoaded;
        private CPSearchCell _targetFieldsSearchCell;
        private RPBlendingJoinTargetFieldsHeaderCell _targetFieldsHeaderCell;
        /// <summary>
        /// Stored lowercased so FieldMatchesSearchTerm can compare it against lowercased display
        /// names.
        /// </summary>
        private string _targetFieldsSearchTerm;
        private bool _showOnlySelectedTargetFields;
        private readonly IDataClientFactory dataClientFactory;

        /// <summary>
        /// Layout guide for join rows and the add-row button.
        /// </summary>
        private CPItemLayoutGuide SizingGuide
        {
            get => base.CurrentTheme.ResolveItemGuide(RPEditorSettingsBaseCell.DefaultItemSizingGuide);
        }

        /// <summary>
        /// Layout guide for the field cells in both the source list and the target grid; its height
        /// is the row height of both lists.
        /// </summary>
        private CPItemLayoutGuide FieldSizingGuide
        {
            get => this.CurrentTheme.ResolveItemGuide(CPTheme.ItemGuideStyleMedium);
        }

        public RPBlendingJoinView(IDataClientFactory dataClientFactory, string contextId,
            AdditionalTable additionalTable,
            IDashboardDocument dash,
            CPList dataSources, 
            Widget widget,
            SelectedDataSourceItemInfo targetDatasource,
            RPBlendingDelegate del, 
            ProviderMetadata providerMetadata,
            WidgetEditorDelegate editorDelegate,
            WidgetWrapper widgetWrapper) : base(contextId)
        {
            this.dataClientFactory = dataClientFactory;
            _originalDash = dash;
            // Edits are made on a clone so the caller's dashboard stays untouched until
            // JoinCompleted hands the clone back; the clone's data sources are then replaced with
            // the supplied list.
            _dash = _originalDash.CloneDashboard();
            _dash.DataSources = dataSources;
            _additionalTable = additionalTable;
            _widget = widget;
            _targetDatasource = targetDatasource;
            _delegate = del;
            _providerMetadata = providerMetadata;
            _editorDelegate = editorDelegate;
            _widgetWrapper = widgetWrapper;

            // A null AdditionalTable means a new blend; an existing one is rebuilt from its join
            // conditions below.
            _isNew = _additionalTable == null;
            _targetDataSourceLoaded = false;

            this.SetBackgroundColor(base.CurrentTheme.ItemBackgroundColor.Native);

            _instruction1 = new CPLabel(base.ContextId);
            _instruction1.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DSBlendInstruction1));
            _instruction1.SetFont(base.CurrentTheme.FontSizeBody, base.CurrentTheme.RegularFont);
            _instruction1.SetTextWrapping(true);
            this.AddSubview(_instruction1.Native);

            _instruction2 = new CPLabel(base.ContextId);
            _instruction2.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DSBlendInstruction2));
            _instruction2.SetFont(base.CurrentTheme.FontSizeBody, base.CurrentTheme.RegularFont);
            _instruction2.SetTextWrapping(true);
            this.AddSubview(_instruction2.Native);

            // The source cell shows the widget's own data source item resolved against the
            // original dashboard and cannot take focus.
            _sourceDatasourceCell = new RPDatasourceCell(base.ContextId,
                "sourceCell",
                new RPEditorDatasourceCellData(
                    base.ContextId,
                    _widget.DataSpec.DataSourceItem,
                    _originalDash,
                    null));
            _sourceDatasourceCell.IsFocusable = false;
            
            this.AddSubview(_sourceDatasourceCell.Native);

            // The blend cell starts with no data; CreateTargetDatasourceWidget fills it and wires
            // its change action to ChangeBlendDatasource.
            _blendDatasourceCell = new RPDatasourceCell(base.ContextId,
                "blendCell",
                null);

            this.AddSubview(_blendDatasourceCell.Native);

            bool joinRowsExist = false;

            _joinFields = new CPList();

            _joinsView = new CPScrollView(base.ContextId);
            _joinsView.PinchGestureEnabled = false;
            this.AddSubview(_joinsView.Native);

            _joinsViewContent = new CPViewBase(base.ContextId);
            _joinsViewContent.SetBackgroundColor(base.CurrentTheme.ItemBackgroundColor.Native);
            _joinsView.AddSubview(_joinsViewContent.Native);

            _fieldChanged = delegate (object obj)
            {
                JoinRowModified();
            };

            _joinRowRemoved = delegate (object obj)
            {
                JoinRowDeleted(obj as RPBlendingJoinFieldRow);
            };

            // _dataSpec refers to the same object as the widget's DataSpec, so every field or
            // table added or removed through it changes the widget directly.
            _dataSpec = _widget.DataSpec as TabularDataSpec;

            // Rebuilds one row per stored condition, decoding the bracketed names back into field
            // names. For example, a right name "B.[Qty]" with alias "B" becomes "Qty", and a left
            // name "A.[Price]" becomes "A.Price", which matches how blended fields are named in
            // the spec. An existing blend is treated as valid from the start.
            if (_additionalTable != null && _additionalTable.JoinConditions.Count > 0)
            {
                TabularDataSpec targetDS = _targetDatasource.DataSpec;
                SetIsJoinValid(true);
                joinRowsExist = true;

                for (int i = 0; i < _additionalTable.JoinConditions.Count; i++)
                {
                    JoinCondition condition = _additionalTable.JoinConditions[i];
                    string sourceName = GetFieldNameFromJoinCondition(null, condition.LeftFieldName);
                    string targetName = GetFieldNameFromJoinCondition(_additionalTable.Alias, condition.RightFieldName);
                    Field sourceField = FiltersUtility.GetFieldForNameFromSpec(_dataSpec, sourceName);
                    Field targetField = FiltersUtility.GetFieldForNameFromSpec(targetDS, targetName);

                    RPBlendingJoinFieldRow theRow = new RPBlendingJoinFieldRow(
                        dataClientFactory,
                        base.ContextId,
                        _editorDelegate,
                        SizingGuide.Name,
                        sourceField, targetField,
                        _dataSpec.Fields, targetDS.Fields,
                        _additionalTable,
                        _fieldChanged, i == 0 ? null : _joinRowRemoved);

                    _joinFields.Add(theRow);
                    _joinsViewContent.AddSubview(theRow.Native);
                }
            }

            _addJoinRowButton = new CPIconLabelButton(base.ContextId, this.SizingGuide.ButtonStyleName, CPIconButtonStyle.Secondary);
            _addJoinRowButton.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DSBlendAddRowMsg));
            // With no stored conditions the add-row button stays hidden until a first row becomes
            // valid.
            _addJoinRowButton.IsHidden = !joinRowsExist;
            _addJoinRowButton.AddClickHandler(new PointExecutionBlock(delegate (double x, double y)
            {
                AddJoinRow();
            }));
            
            _joinsViewContent.AddSubview(_addJoinRowButton.Native);

            _separator = new CPViewBase(base.ContextId);
            _separator.SetBackgroundColor(base.CurrentTheme.MainBackgroundColor.Native);
            this.AddSubview(_separator.Native);

            _sourceFieldsView = new CPScrollView(base.ContextId);
            _sourceFieldsView.PinchGestureEnabled = false;
            this.AddSubview(_sourceFieldsView.Native);

            _sourceFieldsScrollContainer = new CPViewBase(base.ContextId);
            _sourceFieldsScrollContainer.SetBackgroundColor(base.CurrentTheme.ItemBackgroundColor.Native);
            _sourceFieldsView.AddSubview(_sourceFieldsScrollContainer.Native);

            _sourceFields = new CPList();

            // Lists only fields that do not belong to the table being edited, so target fields the
            // user already selected are not shown again on the source side. The cell id is the
            // index in the full field list, not in the filtered list.
            for (int i = 0; i < _dataSpec.Fields.Count; i++)
            {
                Field f = _dataSpec.Fields[i];

                if (f.TableAlias == null || _additionalTable == null || !f.TableAlias.Equals(_additionalTable.Alias))
                {
                    CPGridViewItemIconCell sourceField = new CPGridViewItemIconCell(this.ContextId, FieldSizingGuide.Name, i.ToString());
                    sourceField.IsFocusable = false;
                    sourceField.SetIcon(RVCatalogMetadataUtils.GetIconForDataTypeWithFormatting(base.ContextId, f.FieldType, RVCatalogMetadataUtils.GetFieldDisplayFormatting(f)));

                    sourceField.Disable();

                    sourceField.TextLabel.SetText(f.FieldLabel != null ? f.FieldLabel : f.FieldName);

                    _sourceFields.Add(sourceField);

                    _sourceFieldsScrollContainer.AddSubview(sourceField.Native);
                }
            }

            // Every target field cell is a checkbox in multiple-selection mode that reports to
            // this view; checking it does not select the cell, and its state comes from
            // IsCellChecked.
            _targetFieldsDsh = new CPGridViewSingleFieldMultiColumnDataSourceHelper(base.ContextId, new CPGridViewColumnDefinition(
                base.ContextId,
                this,
                delegate (string cellId)
                {
                    CPGridViewItemCheckBoxCell cell = new CPGridViewItemCheckBoxCell(this.ContextId, this.FieldSizingGuide.Name, cellId);
                    cell.CheckedStateDelegate = this;
                    cell.EditMode = CPGridViewCheckBoxEditMode.Multiple;
                    cell.CheckedStateSelectsCell = false;
                    cell.EnsureChecked(cell.EditMode);
                    cell.SetCornerRadius(0);

                    return cell;
                }), 1)
            {
                // Section headers always come from the one cached header cell built by
                // CreateTargetFieldsSectionHeaderCell.
                SectionHeaderCellGenerator = (CPGridView gridView, CPCellPath path) =>
                {
                    return this.CreateTargetFieldsSectionHeaderCell(gridView, path.SectionIndex);
                },
                AlwaysDisplaySectionHeaders = true
            };
            // _targetWidget is still null at this point, so the grid starts empty and is filled
            // when LoadTargetFields runs.
            _targetFieldsDsh.Data = this.ResolveTargetGridViewData();

            _targetFieldsGridView = new CPGridView(this.ContextId);
            _targetFieldsGridView.HeaderHeight = 0;
            _targetFieldsGridView.RowSpacing = 0;
            _targetFieldsGridView.RowHeight = this.FieldSizingGuide.Height;
            _targetFieldsGridView.RowSeparatorHeight = 0;
            _targetFieldsGridView.SectionHeaderHeight = this.CurrentTheme.SmallHitSize + this.CurrentTheme.VerySmallHitSize;
            _targetFieldsGridView.SetDataSource(_targetFieldsDsh);
            base.AddSubview(_targetFieldsGridView.Native);

            // Only a new blend adds the target's data sources to the dashboard clone; an existing
            // blend already has them.
            this.CreateTargetDatasourceWidget(_isNew);

            _buttonArea = new CPButtonAreaView(base.ContextId);
            base.AddSubview(_buttonArea.Native);

            // Joining logs an analytics event and then runs JoinData.
            _joinButton = _buttonArea.AddCenterButton(null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.JoinData), delegate (double x, double y)
            {
                RVAnalyticsUtility.Instance(base.ContextId).LogAddedDataBlend();
                this.JoinData();
            }, CPIconButtonStyle.Primary);

            // The button is created after the validity flag may have been set above, so its
            // initial state is applied here; later changes go through UpdateJoinButtonState.
            if (!_isJoinValid)
            {
                _joinButton.Disable();
            }
        }

        /// <summary>
        /// Stores the flag and keeps the header cell in step with it when the header already
        /// exists, since the constructor can call this before the grid has built its header.
        /// </summary>
        private void SetIsJoinValid(bool valid)
        {
            _isJoinValid = valid;

            if (_targetFieldsHeaderCell != null)
            {
                _targetFieldsHeaderCell.SetHeaderEnabled(_isJoinValid, !_showOnlySelectedTargetFields);
            }
        }

        /// <summary>
        /// Builds the header and its search cell once and returns the same instance for every
        /// section; each call also re-applies the enabled state and refreshes the selection label.
        /// </summary>
        private CPGridViewItemCellBase CreateTargetFieldsSectionHeaderCell(CPGridView grid, int index)
        {
            if (_targetFieldsHeaderCell == null)
            {
                _targetFieldsHeaderCell = new RPBlendingJoinTargetFieldsHeaderCell(
                    base.ContextId,
                    CPTheme.ItemGuideStyleMedium,
                    "targetFieldsHeader",
                    delegate ()
                    {
                        ToggleShowSelectedTargetFields();
                    });
                _targetFieldsSearchCell = new CPSearchCell(
                    base.ContextId,
                    "targetFieldsSearchCell",
                    delegate (string s)
                    {
                        ApplyTargetFieldsSearch(s);
                    },
                    CPTheme.ItemGuideStyleMedium);

                _targetFieldsHeaderCell.SetSearchCell(_targetFieldsSearchCell);
                _targetFieldsHeaderCell.AlwaysKeepCellLocked = true;
            }

            _targetFieldsHeaderCell.SetHeaderEnabled(_isJoinValid, !_showOnlySelectedTargetFields);

            this.UpdateTargetFieldsSelectionInfo();

            return _targetFieldsHeaderCell;
        }

        /// <summary>
        /// Switches between showing all target fields and only the selected ones. Turning the
        /// filter on is ignored while no field is selected, and search is disabled while the filter
        /// is on. LoadTargetFields then rebuilds the grid data through ResolveTargetGridViewData.
        /// </summary>
        private void ToggleShowSelectedTargetFields()
        {
            if (!_showOnlySelectedTargetFields && this.GetTargetFieldsSelectedCount() == 0) return;

            _showOnlySelectedTargetFields = !_showOnlySelectedTargetFields;

            if (_targetFieldsSearchCell != null)
            {
                if (_showOnlySelectedTargetFields)
                {
                    _targetFieldsSearchCell.DisableSearch();
                }
                else
                {
                    _targetFieldsSearchCell.EnableSearch();
                }
            }
            
            this.UpdateTargetFieldsSelectionInfo();
            this.LoadTargetFields();
        }

        /// <summary>
        /// A null term stays null, which ResolveTargetGridViewData treats as blank. The grid is
        /// reloaded only once the target widget exists, because LoadTargetFields dereferences it.
        /// </summary>
        private void ApplyTargetFieldsSearch(string searchTerm)
        {
            _targetFieldsSearchTerm = searchTerm?.ToLowerInvariant();

            if (_targetWidget != null)
            {
                this.LoadTargetFields();
            }
        }

        /// <summary>
        /// Hides the add-row button until the new, empty row is completed; JoinRowModified shows it
        /// again once the join is valid. Target fields come from the loaded target widget when
        /// there is one, otherwise from the initially selected source's spec.
        /// </summary>
        private void AddJoinRow()
        {
            _addJoinRowButton.IsHidden = true;
            TabularDataSpec targetDS = _targetWidget != null ? _targetWidget.DataSpec as TabularDataSpec : _targetDatasource.DataSpec as TabularDataSpec;

            RPBlendingJoinFieldRow theRow = new RPBlendingJoinFieldRow(
                dataClientFactory,
                base.ContextId,
                _editorDelegate,
                SizingGuide.Name,
                null, null,
                _dataSpec.Fields, targetDS.Fields,
                _additionalTable,
                _fieldChanged, _joinRowRemoved);

            _joinFields.Add(theRow);
            _joinsViewContent.AddSubview(theRow.Native);

            this.TriggerSizeChanged();
        }

        /// <summary>
        /// Gathers the target fields still selected in the spec, removes every visualization column
        /// that refers to a field of the blended table but is no longer among them, and then passes
        /// the working dashboard and widget to the delegate.
        /// </summary>
        private void JoinData()
        {
            CPList iteratorFields = new CPList();
            for (int i = 0; i < _dataSpec.Fields.Count; i++)
            {
                Field f = _dataSpec.Fields[i];

                if (f.TableAlias != null && f.TableAlias.Equals(_additionalTable.Alias))
                {
                    iteratorFields.Add(f);
                }
            }

            CPList columnsToRemove = new CPList();
            // Columns to drop are collected first and removed in a second pass, so the list being
            // scanned is not changed while it is iterated.
            CPList allColumns = _widget.VisualizationDataSpec.GetAllColumns();
            
            for (int i = 0; i < allColumns.Count; i++)
            {
                BaseColumnSpec visField = allColumns[i] as BaseColumnSpec;
                Field field = visField.TabularField;

                string tableAlias = field == null ? null : field.TableAlias;

                if (tableAlias != null && tableAlias.Equals(_additionalTable.Alias))
                {
                    bool identicalFieldExists = false;

                    for (int j = 0; j < iteratorFields.Count; j++)
                    {
                        Field iteratorField = iteratorFields[j] as Field;

                        if (tableAlias.Equals(iteratorField.TableAlias) &&
                            field.FieldName.Equals(iteratorField.FieldName))
                        {
                            identicalFieldExists = true;
                            break;
                        }
                    }

                    if (!identicalFieldExists)
                    {
                        columnsToRemove.Add(visField);
                    }
                }
            }

            for (int i = 0; i < columnsToRemove.Count; i++)
            {
                BaseColumnSpec col = columnsToRemove[i] as BaseColumnSpec;
                _widget.VisualizationDataSpec.RemoveColumn(col.Location, col.Identifier);
            }

            _delegate.JoinCompleted(_dash, _widget);
        }

        /// <summary>
        /// Rebuilds the join conditions from scratch, one per row in order. It stops at the first
        /// invalid row and leaves the list empty, so conditions are kept only when every row is
        /// valid; the validity flag, however, follows row 0 alone.
        /// </summary>
        private void JoinRowModified()
        {
            _additionalTable.JoinConditions = new List<JoinCondition>();

            bool firstJoinValid = true;

            for (int i = 0; i < _joinFields.Count; i++)
            {
                RPBlendingJoinFieldRow row = _joinFields[i] as RPBlendingJoinFieldRow;

                bool validRow = row.IsValid();

                if (i == 0)
                {
                    firstJoinValid = validRow;
                }

                if (!validRow)
                {
                    _additionalTable.JoinConditions = new List<JoinCondition>();
                    break;
                }

                JoinCondition condition = new JoinCondition();

                // Encodes the source side in bracket form. For a blended field with alias "A" and
                // name "A.Price", the text after the first dot gives "A.[Price]"; a field with no
                // alias gives "[Price]". GetFieldNameFromJoinCondition reverses this format.
                string leftFieldName = "";
                if (row.SourceField.TableAlias != null && row.SourceField.TableAlias != "")
                {
                    int startIndex = row.SourceField.FieldName.IndexOf(".") + 1;
                    string columnName = CPStringUtility.Substring(row.SourceField.FieldName, startIndex, row.SourceField.FieldName.Length - startIndex);
                    leftFieldName = row.SourceField.TableAlias + ".[" + columnName + "]";
                } else
                {
                    leftFieldName = "[" + row.SourceField.FieldName + "]";
                }

                condition.LeftFieldName = leftFieldName;
                // The target side is always qualified with the blended table's alias, e.g.
                // "B.[Qty]".
                condition.RightFieldName = _additionalTable.Alias + ".[" + row.TargetField.FieldName + "]";

                _additionalTable.JoinConditions.Add(condition);
            }

            SetIsJoinValid(firstJoinValid);

            // Reloading the grid makes CellDataSet run again, so the checkboxes are enabled or
            // disabled to match the new validity.
            _targetFieldsDsh.InvalidateData();
            _targetFieldsGridView.UpdateData(true);

            // The add-row button is shown only while the join is valid.
            _addJoinRowButton.IsHidden = !_isJoinValid;

            JoinModified();
            this.UpdateJoinButtonState();
            this.TriggerSizeChanged();
        }

        /// <summary>
        /// Removes the row, then rebuilds the join conditions and validity from the rows left.
        /// </summary>
        private void JoinRowDeleted(RPBlendingJoinFieldRow row)
        {
            // The row is unloaded and detached before the conditions are rebuilt, so
            // JoinRowModified sees only the rows that remain.
            row.Unload();

            _joinsViewContent.RemoveSubview(row.Native);
            _joinFields.Remove(row);

            JoinRowModified();

            // Overrides the visibility JoinRowModified set: the add-row button stays visible
            // unless one of the remaining rows is still invalid.
            _addJoinRowButton.IsHidden = false;
            for (int i = 0; i < _joinFields.Count; i++)
            {
                if (!((RPBlendingJoinFieldRow)_joinFields[i]).IsValid())
                {
                    _addJoinRowButton.IsHidden = true;
                    break;
                }
            }

            this.TriggerSizeChanged();
        }

        /// <summary>
        /// Counts spec fields tagged with the blended table's alias, i.e. the target fields
        /// currently checked; it returns 0 before an alias exists or when the spec has no field
        /// list.
        /// </summary>
        private int GetTargetFieldsSelectedCount()
        {
            if (_dataSpec == null || _dataSpec.Fields == null || _targetTableAlias == null) return 0;

            int count = 0;

            for (int i = _dataSpec.Fields.Count - 1; i >= 0; i--)
            {
                Field f = _dataSpec.Fields[i];

                if (f.TableAlias != null && f.TableAlias == _targetTableAlias)
                {
                    count++;
                }
            }

            return count;
        }

        /// <summary>
        /// The join button is enabled only when the join is valid and at least one target field is
        /// in the spec; the loop stops at the first such field.
        /// </summary>
        private void UpdateJoinButtonState()
        {
            bool hasSelectedFields = false;

            for (int i = _dataSpec.Fields.Count - 1; i >= 0; i--)
            {
                Field f = _dataSpec.Fields[i];

                if (f.TableAlias != null && f.TableAlias == _targetTableAlias)
                {
                    hasSelectedFields = true;
                    break;
                }
            }

            if (_isJoinValid && hasSelectedFields)
            {
                _joinButton.Enable();
            }
            else
            {
                _joinButton.Disable();
            }
        }

        /// <summary>
        /// Reverses the encoding from JoinRowModified: with an alias it drops the alias and the
        /// following dot ("B.[Qty]" with "B" gives "[Qty]"), then strips every bracket ("Qty").
        /// With a null alias only the brackets go, so "A.[Price]" gives "A.Price".
        /// </summary>
        private string GetFieldNameFromJoinCondition(string alias, string fieldName)
        {
            string result = fieldName;

            if (alias != null)
            {
                result = CPStringUtility.Substring(result, alias.Length + 1);
            }

            result = result.Replace("[", "").Replace("]", "");

            return result;
        }

        /// <summary>
        /// Shows a progress indicator over the target grid only while the target widget request has
        /// not answered yet.
        /// </summary>
        public void ViewLoaded()
        {
            if (!_targetDataSourceLoaded)
            {
                ProgressHelper.ShowProgress(_targetFieldsGridView);
            }
        }

        /// <summary>
        /// Points the blend cell at the chosen target source, whose change action opens the source
        /// selector, and asks the data client to create a widget for that source. On success the
        /// widget is merged with catalog metadata, the show-selected filter is reset and
        /// LoadTargetFields fills the grid. On failure the progress indicator is hidden and the
        /// error is shown; for a no-access error, confirming the popup ends the flow by passing
        /// nulls to JoinCompleted.
        /// </summary>
        private void CreateTargetDatasourceWidget(bool addDatasources)
        {
            if (addDatasources)
            {
                DashboardHelper.AddDataSourcesInSelection(_dash, _targetDatasource);
            }

            _blendDatasourceCell.Data = new RPEditorDatasourceCellData(
                base.ContextId,
                _targetDatasource.DataSourceItem,
                _dash,
                null,
                delegate ()
                {
                    ChangeBlendDatasource();
                });

            dataClientFactory.DataClient(_targetDatasource.DataSource)
                .CreateWidget(
                _dash,
                _targetDatasource.DataSourceItem,
                null,
                1440,
                delegate (object w)
                {
                    ProgressHelper.HideProgress(_targetFieldsGridView, false);
                    Infragistics.ReportPlus.DashboardModel.Widget widgetReplica = RVCatalogMetadataUtils.GetMetadataWidget(this.ContextId, _targetDatasource);
                    _targetWidget = RVCatalogMetadataUtils.ApplyMetadataWidget(w as Widget, widgetReplica, _targetDatasource.CatalogItemMetadataId, true);
                    _targetDataSourceLoaded = true;
                    _showOnlySelectedTargetFields = false;
                    LoadTargetFields();
                },
                delegate (ReportPlusError error)
                {
                    _targetDataSourceLoaded = true;
                    ProgressHelper.HideProgress(_targetFieldsGridView, false);

                    ObjectBlock okButtonAction = null;

                    if (error.ErrorCode == ReportPlusErrorCode.NoAccessError) {
                        okButtonAction = delegate (object o)
                        {
                            _delegate.JoinCompleted(null, null);
                        };
                    }

                    CPPopupManager.AskRich(
                        this,
                        NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error),
                        error.ErrorMessage,
                        null,
                        NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok),
                        null,
                        base.CurrentTheme.ErrorColor.Native,
                        null,
                        okButtonAction);
            });
        }

        /// <summary>
        /// Derives a new alias from the highest first character among existing additional table
        /// aliases. For example, aliases "A" and "C" give "D", and a single "A" gives "B"; with no
        /// tables the result is "A". The result is lowercased when the main data source uses the
        /// Redshift provider.
        /// </summary>
        private string GenerateTableAlias()
        {
            string result;

            if (_dataSpec.AdditionalTables.Count > 0)
            {
                char maxChar = 'A';
                for (int i = 0; i < _dataSpec.AdditionalTables.Count; i++)
                {
                    char nextChar = _dataSpec.AdditionalTables[i].Alias[0];

                    if (nextChar > maxChar)
                    {
                        maxChar = nextChar;
                    }
                }

                maxChar++;

                result = NativeUIUtility.Utility().AddCharToString("", maxChar);
            }
            else
            {
                result = "A";
            }

            return _widgetWrapper.MainDataSource.Provider == ProviderKeys.RedshiftProviderKey ? result.ToLowerInvariant() : result;
        }

        /// <summary>
        /// Must run only after _targetWidget is set. For a tabular target it creates and registers
        /// the AdditionalTable on first use, or reuses its alias otherwise. It seeds a single
        /// non-removable join row when there are none, then rebuilds the grid data. A non-tabular
        /// target is rejected with an alert whose OK reopens the source selector.
        /// </summary>
        private void LoadTargetFields()
        {
            if (_targetWidget.DataSpec.IsTabular)
            {
                if (_additionalTable == null)
                {
                    _additionalTable = new AdditionalTable();
                    _targetTableAlias = GenerateTableAlias();
                    _additionalTable.Alias = _targetTableAlias;
                    _additionalTable.DataSpec = _targetWidget.DataSpec;


                    // Registering the table in the widget's spec makes it part of the blend before
                    // any join condition exists; OnDataSourceForBlendingSelected removes it again
                    // if the user switches source.
                    _dataSpec.AdditionalTables.Add(_additionalTable);
                }
                else
                {
                    _targetTableAlias = _additionalTable.Alias;
                }

                // Runs on every reload, for example after a search or filter toggle, so the first
                // row is added only when the list is empty.
                if (_joinFields.Count == 0)
                {
                    RPBlendingJoinFieldRow theRow = new RPBlendingJoinFieldRow(
                        dataClientFactory,
                        base.ContextId,
                        _editorDelegate,
                        SizingGuide.Name,
                        null, null,
                        (_widget.DataSpec as TabularDataSpec).Fields,
                        (_targetWidget.DataSpec as TabularDataSpec).Fields,
                        _additionalTable,
                        _fieldChanged);

                    _joinFields.Add(theRow);
                    _joinsViewContent.AddSubview(theRow.Native);
                }

                _targetFieldsDsh.Data = this.ResolveTargetGridViewData();
                _targetFieldsDsh.InvalidateData();
                _targetFieldsGridView.UpdateData(true);

                this.UpdateTargetFieldsSelectionInfo();
                this.TriggerSizeChanged(); // needed because the first item is loaded when the sizing has already been done
            }
            else
            {
                CPPopupManager.AlertRich(this, 
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DSBlendingUnsupportedTitle),
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DSBlendingUnsupportedSubTitle),
                    null,
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok),
                    null,
                    delegate (object o)
                    {
                        ChangeBlendDatasource();
                    });
            }
        }

        /// <summary>
        /// The header shows "show all" while the selected-only filter is on, otherwise the selected
        /// count, e.g. "3 selected". The search term argument is always passed empty.
        /// </summary>
        private void UpdateTargetFieldsSelectionInfo()
        {
            if (_targetFieldsHeaderCell != null)
            {
                string selInfo;

                if (_showOnlySelectedTargetFields)
                {
                    selInfo = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LowerShowAll);
                }
                else
                {
                    selInfo = this.GetTargetFieldsSelectedCount().ToString() + " " + NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LowerSelected);
                }

                string searchTerm = "";

                _targetFieldsHeaderCell.SetSelectionInfo(searchTerm, selInfo);
            }
        }

        /// <summary>
        /// Opens the source selector in blend mode. When the current provider requires server-side
        /// aggregation and supports composites over the same source, the selector is pre-set to the
        /// main data source instead. A selection that fails blending validation first shows the
        /// server-side aggregation dialog; confirming it switches the widget's source item to
        /// client aggregation before continuing.
        /// </summary>
        private void ChangeBlendDatasource()
        {
            DataSourceSelectorMode mode = DataSourceSelectorMode.Blend;
            string preSelectedDatasourceId = null;

            if (_providerMetadata.ServerSideAggregationSupported && !_providerMetadata.ServerSideAggregationOptional && _providerMetadata.SameDatasourceServerSideCompositeSupported)
            {
                mode = DataSourceSelectorMode.PreSelectedDataSource;
                preSelectedDatasourceId = _widgetWrapper.MainDataSource.Id;
            }

            DataSourceSelectorHelper.ShowDataSourceSelector(
                this,
                null,
                base.ContextId,
                this.dataClientFactory,
                _dash,
                preSelectedDatasourceId,
                mode,
                DataSourceSelectorTriggerType.DataBlending,
                false,
                RPEditorFieldListView.IsBlendingSupportedBlock(this.ContextId),
                delegate (SelectedDataSourceItemInfo info)
                {
                    if (RPEditorFieldListView.ValidateBlending(info, _widgetWrapper, _providerMetadata))
                    {
                        this.OnDataSourceForBlendingSelected(info);
                    }
                    else
                    {
                        _editorDelegate.ShowServerSideAggregationDialog(this, false, delegate ()
                        {
                            _widget.DataSpec.DataSourceItem.Properties.SetBoolValue(ProviderKeys.ServerAggregationMode, false);
                            this.OnDataSourceForBlendingSelected(info);
                        });
                    }
                });
        }

        /// <summary>
        /// Discards the current blend before loading a new one: marks the join invalid, removes
        /// every spec field tagged with the old alias, unregisters the table and clears the join
        /// rows. CreateTargetDatasourceWidget then adds the new source's data sources to the clone.
        /// </summary>
        private void OnDataSourceForBlendingSelected(object o)
        {
            SetIsJoinValid(false);

            if (_additionalTable != null)
            {
                // Iterates backwards so RemoveAt does not shift fields that have not been checked
                // yet.
                for (int i = _dataSpec.Fields.Count - 1; i >= 0; i--)
                {
                    Field f = _dataSpec.Fields[i];

                    if (f.TableAlias != null && f.TableAlias.Equals(_additionalTable.Alias))
                    {
                        _dataSpec.Fields.RemoveAt(i);
                    }
                }

                _dataSpec.AdditionalTables.Remove(_additionalTable);
                // Clearing the table makes LoadTargetFields create a fresh one with a newly
                // generated alias for the new source.
                _additionalTable = null;
            }

            _targetDatasource = o as SelectedDataSourceItemInfo;

            for (int i = 0; i < _joinFields.Count; i++)
            {
                CPViewBase field = _joinFields[i] as CPViewBase;
                _joinsViewContent.RemoveSubview(field.Native);
            }

            _joinFields.Clear();

            _addJoinRowButton.IsHidden = true;

            this.CreateTargetDatasourceWidget(true);

            this.UpdateJoinButtonState();
            this.TriggerSizeChanged();
        }

        /// <summary>
        /// Sends the working dashboard, its data sources and the widget to the delegate after each
        /// join or field-selection change, when a delegate was given.
        /// </summary>
        private void JoinModified()
        {
            if (_delegate != null)
            {
                _delegate.DashboardAndWidgetUpdated(_dash, _dash.DataSources, _widget);
            }
        }

        /// <summary>
        /// Lays out from top to bottom: the first instruction, the two datasource cells side by
        /// side, the join rows, a separator, then two columns (own fields on the left, the second
        /// instruction and the target grid on the right) above the button area, which is anchored
        /// to the bottom.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            double spacing = this.CurrentTheme.Padding20;
            double subSpacing = this.CurrentTheme.Padding10;
            double cur = spacing;

            // Truncated to a whole number, so for w = 801 each datasource cell is 400 wide.
            double halfway = (int)(w / 2);

            double sourceRowHeight = this.FieldSizingGuide.Height;
            double joinRowHeight = this.SizingGuide.Height;

            _instruction1.CalculateSizeToFit(w - spacing * 2);
            double instructionWidth = _instruction1.GetCalculatedWidth();
            double instructionHeight = _instruction1.GetCalculatedHeight();
            this.MeasureView(_instruction1.Native, spacing, cur, instructionWidth, instructionHeight, this.CurrentTheme.RestOpacity);
            cur = cur + instructionHeight;

            double datasourceCellHeight = CurrentTheme.LargeHitSize;
            base.MeasureView(_sourceDatasourceCell.Native, 0, cur, halfway, datasourceCellHeight);
            base.MeasureView(_blendDatasourceCell.Native, halfway, cur, halfway, datasourceCellHeight);
            cur = cur + datasourceCellHeight;

            // Each join row takes its height plus subSpacing; the add-row button sits below the
            // last row and adds its height only when it is visible.
            double joinTableRowHeights = 0;
            for (int i = 0; i < _joinFields.Count; i++)
            {
                CPViewBase join = _joinFields[i] as CPViewBase;
                _joinsViewContent.MeasureView(join.Native, 0, joinTableRowHeights, w, joinRowHeight);
                joinTableRowHeights += joinRowHeight + subSpacing;
            }

            _addJoinRowButton.CalculateSizeToFit();
            double addJoinRowButtonWidth = _addJoinRowButton.GetCalculatedWidth();
            double addJoinRowButtonHeight = _addJoinRowButton.GetCalculatedHeight();
            _joinsViewContent.MeasureView(_addJoinRowButton.Native, w - spacing * 2 - addJoinRowButtonWidth, joinTableRowHeights, addJoinRowButtonWidth, addJoinRowButtonHeight);

            if (!_addJoinRowButton.IsHidden)
            {
                joinTableRowHeights = joinTableRowHeights + addJoinRowButtonHeight;
            }

            // The visible join area is capped at three rows with two gaps between them. With rows
            // of 40 and spacing of 10, four rows give 200 of content but a 140-high view, so the
            // rest scrolls.
            double joinTableHeight = Math.Min(joinTableRowHeights, joinRowHeight * 3 + 2 * subSpacing);
            base.MeasureView(_joinsView.Native, 0, cur, w, joinTableHeight);
            _joinsView.SetContentSize(w, joinTableRowHeights);

            cur = cur + joinTableHeight + spacing;

            double separatorHeight = NativeUIUtility.Utility().Densify(2);
            base.MeasureView(_separator.Native, 0, cur, w, separatorHeight);
            cur = cur + separatorHeight;

            double buttonAreaHeight = _buttonArea.GetCalculatedHeight(w);
            double scrollEndHeight = h - buttonAreaHeight;

            joinTableRowHeights = 0;
            for (int i = 0; i < _sourceFields.Count; i++)
            {
                CPViewBase field = _sourceFields[i] as CPViewBase;
                _sourceFieldsScrollContainer.MeasureView(field.Native, 0, joinTableRowHeights, w / 2 - spacing * 2, sourceRowHeight);
                joinTableRowHeights += sourceRowHeight;
            }

            base.MeasureView(_sourceFieldsView.Native, spacing, cur, w / 2 - spacing - subSpacing, scrollEndHeight - cur);
            // The source list's content is at least as tall as its view, so the container always
            // fills the visible area.
            _sourceFieldsView.SetContentSize(w / 2 - spacing * 2, Math.Max((scrollEndHeight - cur), joinTableRowHeights));

            _instruction2.CalculateSizeToFit(w / 2 - spacing * 2);
            double instructionWidthR = _instruction2.GetCalculatedWidth();
            double instructionHeightR = _instruction2.GetCalculatedHeight();
            // The second instruction is centred vertically in the first row slot of the right
            // column, and the target grid starts one row below it.
            this.MeasureView(_instruction2.Native, w / 2 + spacing, cur + sourceRowHeight / 2 - instructionHeightR / 2, instructionWidthR, instructionHeightR, this.CurrentTheme.RestOpacity);
            cur += sourceRowHeight;

            base.MeasureView(_targetFieldsGridView.Native, w / 2 + subSpacing, cur, w / 2 - spacing - subSpacing, scrollEndHeight - cur);

            base.MeasureView(_buttonArea.Native, 0, h - buttonAreaHeight, w, buttonAreaHeight);
        }

        /// <summary>
        /// Returns the target widget's fields after applying the selected-only filter and the
        /// search term; the result is empty until the target widget exists. The cast assumes a
        /// tabular spec, which LoadTargetFields checks before calling this.
        /// </summary>
        private CPList ResolveTargetGridViewData()
        {
            CPList result = new CPList();

            if (_targetWidget != null && _targetWidget.DataSpec != null)
            {
                var tabularDataSpec = (TabularDataSpec)_targetWidget.DataSpec;
                for (int i = 0; i < tabularDataSpec.Fields.Count; i++)
                {
                    var field = tabularDataSpec.Fields[i];

                    if (_showOnlySelectedTargetFields && !this.IsFieldIncludedInSpec(field, false)) continue;
                    if (!CPStringUtility.IsBlank(_targetFieldsSearchTerm) && !FieldMatchesSearchTerm(field, _targetFieldsSearchTerm)) continue;

                    result.Add(field);
                }
            }
            
            return result;
        }

        /// <summary>
        /// Case-insensitive substring match on the display name; the term is already lowercased, so
        /// "pri" matches "Unit Price". A field with no display name never matches.
        /// </summary>
        private static bool FieldMatchesSearchTerm(Field field, string lowerSearchTerm)
        {
            string name = DMFilterUtility.GetFieldDisplayName(field);

            return name != null && name.ToLowerInvariant().Contains(lowerSearchTerm);
        }

        /// <summary>
        /// Clicks on target cells need no handling; selection goes through the checkbox callbacks.
        /// </summary>
        public void CellClicked(CPGridViewCellBase cell)
        {
        }

        public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
        {
            return null;
        }

        /// <summary>
        /// Fills a target checkbox cell with the field's type icon and colour and its display name.
        /// The cell is disabled until the join is valid, so fields cannot be picked before the join
        /// conditions are complete.
        /// </summary>
        public void CellDataSet(CPGridViewCellBase cell)
        {
            Field field = cell.Data as Field;
            CPGridViewItemCheckBoxCell checkCell = cell as CPGridViewItemCheckBoxCell;
            checkCell.SetIcon(RVCatalogMetadataUtils.GetIconForDataTypeWithFormatting(base.ContextId, field.FieldType, RVCatalogMetadataUtils.GetFieldDisplayFormatting(field)));
            checkCell.SetIconColor(FiltersUtility.Utility(this.ContextId).GetIconColorForDataType(field.FieldType));
            checkCell.TextLabel.SetText(RVCatalogMetadataUtils.GetFieldDisplayName(field));

            if (_isJoinValid)
            {
                checkCell.Enable();
            }
            else
            {
                checkCell.Disable();
            }
        }

        /// <summary>
        /// Matches a target field against the spec by its alias-qualified name, e.g. alias "B" and
        /// field "Qty" give "B.Qty". When remove is true, the first matching entry is deleted
        /// before returning true.
        /// </summary>
        private bool IsFieldIncludedInSpec(Field field, bool remove)
        {
            string name = _targetTableAlias + "." + field.FieldName;

            for (int i = 0; i < _dataSpec.Fields.Count; i++)
            {
                Field specField = _dataSpec.Fields[i];

                if (name.Equals(specField.FieldName))
                {
                    if (remove)
                    {
                        _dataSpec.Fields.RemoveAt(i);
                    }
                    return true;
                }
            }

            return false;
        }

        /// <summary>
        /// A change that reports Unchecked adds the field to the spec; any other state removes its
        /// qualified entry. The added field is a clone whose label falls back to the original name,
        /// so it still displays unqualified, while its name is qualified with the alias and it is
        /// tagged with that alias so later alias scans find it.
        /// </summary>
        public void CellCheckedStateChanged(CPGridViewItemCheckBoxCell cell, CPCheckedState isSelected)
        {
            Field field = cell.Data as Field;

            string name = _targetTableAlias + "." + field.FieldName;

            if (isSelected == CPCheckedState.Unchecked)
            {
                Field clonedField = new Field(field);

                if (clonedField.FieldLabel == null || clonedField.FieldLabel.Length == 0)
                {
                    clonedField.FieldLabel = clonedField.FieldName;
                }

                clonedField.FieldName = name;
                clonedField.TableAlias = _targetTableAlias;

                _dataSpec.Fields.Add(clonedField);
            }
            else
            {
                this.IsFieldIncludedInSpec(field, true);
            }

            this.UpdateTargetFieldsSelectionInfo();
            // After the spec changes, the header count, the preview scroll position, the
            // delegate's copy of the dashboard and the join button are all refreshed, followed by
            // a new layout pass.
            _delegate.ScrollPreviewGridToTheRight();
            JoinModified();

            this.UpdateJoinButtonState();

            this.TriggerSizeChanged();
        }

        /// <summary>
        /// Reports Unchecked for target fields already in the spec and Undefined for all others;
        /// CellCheckedStateChanged uses the same mapping when it decides whether to add or remove a
        /// field.
        /// </summary>
        public CPCheckedState IsCellChecked(CPGridViewItemCheckBoxCell cell)
        {
            Field field = cell.Data as Field;

            if (field != null && this.IsFieldIncludedInSpec(field, false))
            {
                return CPCheckedState.Unchecked;
            }
            else
            {
                return CPCheckedState.Undefined;
            }
        }
    }
}
