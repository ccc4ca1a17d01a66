using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    /// <summary>
    /// Xmla schema editor view with 2 scrolls: one for measures tree and other for dimensions tree.
    /// </summary>
    public class RPEditorXmlaSchemaView : RPEditorViewBase, CPGridViewCellSetupDelegate
    {
        /// <summary>
        /// Whether to use or not the header cell.
        /// </summary>
        protected bool _hideHeaderCell;

        /// <summary>
        /// Whether to apply the metadata visibility or not.
        /// </summary>
        protected bool _applyMetadataVisibility;


        /// <summary>
        /// Fixed lines listview.
        /// </summary>
        protected RPEditorFieldListView _fixedLineListView;

        /// <summary>
        /// Editor section Dimensions Header.
        /// </summary>
        protected CPGridViewItemSectionHeaderCell _dimensionsHeaderCell;

        /// <summary>
        /// Dimension tree scroll.
        /// </summary>
        protected CPGridView _dimensionsGrid;

        protected CPGridViewSingleFieldMultiColumnDataSourceHelper _dimensionsDsh;

        /// <summary>
        /// Editor section Measures Header.
        /// </summary>
        protected CPGridViewItemSectionHeaderCell _measuresHeaderCell;

        /// <summary>
        /// Measures tree scroll.
        /// </summary>
        protected CPGridView _measuresGrid;

        protected CPGridViewSingleFieldMultiColumnDataSourceHelper _measuresDsh;

        /// <summary>
        /// The cached xmla Metadata Visibility instance corresponding to the current catalog item being edited.
        /// </summary>
        protected RVXmlaItemMetadata _xmlaMetadata;

        private CPGridViewRowSeparatorCell _searchSeparatorCell;

        private CPResizerView _splitSeparator;

        private CPGridView _fixedFieldsGrid;

        private CPGridViewSingleFieldMultiColumnDataSourceHelper _fixedFieldsDsh;

        private CPDictionary _expandedElements;

        private CPDictionary _searchExpandedElements;

        private CPDictionary _measuresSearchResult;
        private CPDictionary _dimensionsSearchResult;
        private string _currentDimensionsSearchTerm;

        private bool _dragEnabled;
        private bool _dimensionsGridExpanded;
        private bool _measuresGridExpanded;

        private bool _includeFixedLinesSection;

        private double _dimensionsHeightRatio;
        private int _expandingRowIndex;

        /// <summary>
        /// Right inset subtracted from the grids width.
        /// </summary>
        public double rightInset;

        /// <summary>
        /// Whether to show only dimensions or not.
        /// </summary>
        public bool ShowOnlyDimensions { get; set; }

        /// <summary>
        /// Whether to show only date dimensions or not.
        /// </summary>
        public bool ShowOnlyDateDimensions { get; set; }

        /// <summary>
        /// Whether to show only date hierarchies or not.
        /// </summary>
        public bool ShowOnlyDateHierarchies { get; set; }
        /// <summary>
        /// Whether to show only measures or not.
        /// </summary>
        public bool ShowOnlyMeasures { get; set; }

        /// <summary>
        /// Whether to show the fixed field section.
        /// </summary>
        public bool ShowFixedFields { get; set; }

        /// <summary>
        /// Whether to show sets or not.
        /// </summary>
        public bool ShowSets { get; set; }

        /// <summary>
        /// Whether to show levels or not.
        /// </summary>
        public bool ShowLevels { get; set; }

        /// <summary>
        /// Fields that should be left out of the tree.
        /// </summary>
        public CPList ExcludeFields { get; set; }

        /// <summary>
        /// Source data source.
        /// </summary>
        public BaseDataSource DataSource { get; set; }

        /// <summary>
        /// Source data item.
        /// </summary>
        public BaseDataSourceItem DataSourceItem { get; set; }

        /// <summary>
        /// Keeps track of the version of the schema to use when pulling data from the server for currenct widget.
        /// </summary>
        public Func<DateTime?> SchemaVersionResolver { get; set; }

        /// <summary>
        /// Fixed lines listview.
        /// </summary>
        public RPEditorFieldListView FixedLineListView
        {
            get
            {
                return _fixedLineListView;
            }
            set
            {
                // The previous list view is removed before the new one is added, so two list views
                // are never shown at once.
                if (_fixedLineListView != null)
                {
                    RemoveSubview(_fixedLineListView);
                }
                _fixedLineListView = value;
                AddSubview(_fixedLineListView);
            }
        }

        /// <summary>
        /// Constructor for the xmla schema editor view.
        /// </summary>
        /// <param name="dataClientFactory">The data client factory to use for the web service call to browse xmla schema.</param>
        /// <param name="contextId">See CPViewCore.constructor</param>
        /// <param name="editorDelegate">The editor delegate</param>
        /// <param name="dragEnabled">Whether the cell should have the drag image behavior.</param>
        /// <param name="includeFixedLinesSection">Whether to include the fixed lines section.</param>
        public RPEditorXmlaSchemaView(IDataClientFactory dataClientFactory, string contextId, WidgetEditorDelegate editorDelegate, bool dragEnabled, bool includeFixedLinesSection)
            : base(dataClientFactory, contextId, editorDelegate, null, true)
        {
            // Returns null until SetWidget supplies the widget's schema version, so schema calls
            // made before then have a version to pass.
            SchemaVersionResolver = () => null;
            _expandingRowIndex = -1;
            _dragEnabled = dragEnabled;
            _expandedElements = new CPDictionary();
            _searchExpandedElements = new CPDictionary();
            _applyMetadataVisibility = true;
            _includeFixedLinesSection = includeFixedLinesSection;
            this.ShowSets = true;
            this.ShowLevels = true;

            _searchSeparatorCell = new CPGridViewRowSeparatorCell(ContextId, "searchSeparatorCell");
            _searchSeparatorCell.SetBackgroundColor(ColorUtility.ApplyAlphaToNativeColor(20, this.CurrentTheme.DividerColor.Native));
            this.AddSubview(_searchSeparatorCell);

            _dimensionsHeaderCell = new CPGridViewItemSectionHeaderCell(this.ContextId, CPTheme.ItemGuideStyleLarge, "dimensionsHeader");
            _dimensionsHeaderCell.Font = this.CurrentTheme.MediumFont;
            _dimensionsHeaderCell.SetCornerRadius(0);
            _dimensionsHeaderCell.SetBackgroundColor(this.CurrentTheme.ItemBackgroundColor.Native);
            _dimensionsHeaderCell.TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Dimensions));
            AddSubview(_dimensionsHeaderCell);

            _dimensionsGrid = new CPGridView(this.ContextId);
            _dimensionsGrid.HeaderHeight = 0;
            _dimensionsGrid.RowSeparatorHeight = 0;
            _dimensionsGrid.ColumnSpacing = this.CurrentTheme.Padding10;
            _dimensionsGrid.RowHeight = this.CurrentTheme.SmallHitSize;
            _dimensionsGrid.RowSpacing = 0;
            _dimensionsGrid.SetBackgroundColor(this.CurrentTheme.ItemBackgroundColor.Native);
            _dimensionsGrid.SetScrollbarsAlwaysVisible(false, true);
            this.AddSubview(_dimensionsGrid);

            // All three grids share CreateCell. The flags decide whether cells are treated as
            // measures or as fixed fields.
            _dimensionsDsh = new CPGridViewSingleFieldMultiColumnDataSourceHelper(this.ContextId, new CPGridViewColumnDefinition(this.ContextId, this, identifier => { return CreateCell(identifier, false, false); }), 1);
            _dimensionsGrid.SetDataSource(_dimensionsDsh);

            _fixedFieldsGrid = new CPGridView(this.ContextId);
            _fixedFieldsGrid.HeaderHeight = 0;
            _fixedFieldsGrid.RowSeparatorHeight = 0;
            _fixedFieldsGrid.ColumnSpacing = this.CurrentTheme.Padding10;
            _fixedFieldsGrid.RowHeight = this.CurrentTheme.SmallHitSize;
            _fixedFieldsGrid.RowSpacing = 0;
            _fixedFieldsGrid.SetBackgroundColor(this.CurrentTheme.ItemBackgroundColor.Native);
            this.AddSubview(_fixedFieldsGrid);

            _fixedFieldsDsh = new CPGridViewSingleFieldMultiColumnDataSourceHelper(this.ContextId, new CPGridViewColumnDefinition(this.ContextId, this, identifier => { return CreateCell(identifier, false, true); }), 1);
            _fixedFieldsGrid.SetDataSource(_fixedFieldsDsh);

            // Fixed fields load during construction only when an editor delegate and widget proxy
            // exist, and only for Google Ads widgets.
            LoadFixedFields();

            _measuresHeaderCell = new CPGridViewItemSectionHeaderCell(this.ContextId, CPTheme.ItemGuideStyleLarge, "measuresHeader");
            _measuresHeaderCell.Font = this.CurrentTheme.MediumFont;
            _measuresHeaderCell.SetCornerRadius(0);
            _measuresHeaderCell.SetBackgroundColor(this.CurrentTheme.ItemBackgroundColor.Native);
            _measuresHeaderCell.TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Measures));
            AddSubview(_measuresHeaderCell);

            _measuresGrid = new CPGridView(this.ContextId);
            _measuresGrid.HeaderHeight = 0;
            _measuresGrid.RowSeparatorHeight = 0;
            _measuresGrid.ColumnSpacing = this.CurrentTheme.Padding10;
            _measuresGrid.RowHeight = this.CurrentTheme.SmallHitSize;
            _measuresGrid.RowSpacing = 0;
            _measuresGrid.SetBackgroundColor(this.CurrentTheme.ItemBackgroundColor.Native);
            _measuresGrid.SetScrollbarsAlwaysVisible(false, true);
            this.AddSubview(_measuresGrid);

            _measuresDsh = new CPGridViewSingleFieldMultiColumnDataSourceHelper(this.ContextId, new CPGridViewColumnDefinition(this.ContextId, this, identifier => { return CreateCell(identifier, true, false); }), 1);
            _measuresGrid.SetDataSource(_measuresDsh);

            _splitSeparator = new CPResizerView(ContextId);
            _splitSeparator.SetBackgroundColor(this.CurrentTheme.ItemBackgroundColor.Native);
            // Starts at an even split. Every drag lays out the whole view again through
            // SizeChanged.
            _splitSeparator.Position = 0.5;
            _splitSeparator.DragMove = (x, y) =>
            {
                SizeChanged(CurrentWidth, CurrentHeight);
            };
            this.AddSubview(_splitSeparator);

            _dimensionsGridExpanded = false;
            _measuresGridExpanded = false;
            // Used only when there is no split layout: dimensions get 60% of the available height
            // and measures 40%.
            _dimensionsHeightRatio = 0.6;

            this.ShowProgressView();
            this.SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
            UIUtility.SetAccessibilityName(this, "RPEditorXmlaSchemaView");
        }

        public override void WidgetUpdated(bool hardReload)
        {
            base.WidgetUpdated(hardReload);

            if (_dimensionsGrid != null)
            {
                _dimensionsGrid.UpdateData(true);
            }
            if (_measuresGrid != null)
            {
                _measuresGrid.UpdateData(true);
            }
        }

        protected override bool ShouldShowSearch()
        {
            return true;
        }

        /// <summary>
        /// Customize the relation between the search bar and scrolls horizontal padding.
        /// </summary>
        protected override double SearchHorizontalPadding()
        {
            // With the grids overrided ColumnSpacing, it works now for both the dimensions grid and the measure grid
            return _dimensionsGrid.ColumnSpacing;
        }

        /// <summary>
        /// Executes the dimensions and measures search for the fields.
        /// </summary>
        /// <param name="searchTerm">The term to use for searching.</param>
        public override void ExecuteFieldsSearch(string searchTerm)
        {
            // Don't execute dimension search when only showing measures.
            if (!ShowOnlyMeasures)
            {
                SearchDimensions(searchTerm);
            }
            
            // Don't execute measures search when only showing dimensions or fixed lines.
            if (!ShowOnlyDimensions)
            {
                SearchMeasures(searchTerm);
            }

            if (_includeFixedLinesSection)
            {
                // When _includeFixedLinesSection is set, FixedLineListView must be assigned before
                // any search runs.
                FixedLineListView.ExecuteFieldsSearch(searchTerm);
            }
        }

        /// <summary>
        /// Launch the measures search with the search term provided.
        /// </summary>
        /// <param name="searchTerm">The term to use when searching.</param>
        private void SearchMeasures(string searchTerm)
        {
            if (searchTerm == null || searchTerm.Length == 0)
            {
                _measuresSearchResult = null;
            }
            else
            {
                _measuresSearchResult = this._editorDelegate.GetXmlaSchema().SearchMeasures(searchTerm);
            }
            UpdateTreeData(true, true, _measuresSearchResult != null, null);
        }

        /// <summary>
        /// Launch the dimensions search with the search term provided.
        /// </summary>
        /// <param name="searchTerm">The term to search.</param>
        private void SearchDimensions(string searchTerm)
        {
            if (searchTerm == null || searchTerm.Length == 0)
            {
                // Clearing the term makes any search result still in flight fail the match in its
                // callback.
                _currentDimensionsSearchTerm = null;
                _dimensionsSearchResult = null;
                UpdateTreeData(false, true, false, () => { ProgressHelper.HideProgress(_dimensionsGrid, false); });
            }
            else
            {
                _currentDimensionsSearchTerm = searchTerm;
                // The grid is captured in a local so the progress shown here is the same one the
                // callback hides.
                CPGridView progressView = _dimensionsGrid;
                ProgressHelper.ShowProgress(progressView);
                this._editorDelegate.GetXmlaSchema().SearchDimensions(DataSource, DataSourceItem, SchemaVersionResolver(), ShowLevels, ShowSets, searchTerm, (st, r) =>
                {
                    String currentSearchTerm = (String)st;
                    // Search callbacks can arrive out of order. A result is applied only if its
                    // term still matches the latest term, and it is dropped if the search was
                    // cleared meanwhile, so a stale result never replaces a newer one.
                    if (_currentDimensionsSearchTerm != null && currentSearchTerm == _currentDimensionsSearchTerm)
                    {
                        _dimensionsSearchResult = (CPDictionary)r;
                        UpdateTreeData(false, true, true, () => { ProgressHelper.HideProgress(progressView, false); });
                    }
                });
            }
        }

        /// <summary>
        /// Removes excluded fields from the provided list, and then if there's any XmlaMetadata
        /// loads it and remove all the hidden fields from that metadata.
        /// </summary>
        protected virtual CPList PreProcessFields(CPList data)
        {
            // Excluded fields are removed first. Metadata is then loaded only into the fields that
            // remain, and hidden fields are dropped only when _applyMetadataVisibility is set.
            data = RemoveExcludedFields(data);

            if (_xmlaMetadata != null && !_xmlaMetadata.IsEmpty)
            {
                LoadXmlaMetadata(data);
                if (_applyMetadataVisibility)
                {
                    data = RemoveHiddenFields(data);
                }
            }

            return data;
        }

        /// <summary>
        /// Called when a field was updated so subclasses can do something with it.
        /// </summary>
        /// <param name="xmlaField">Field that was updated.</param>
        protected virtual void FieldUpdated(IRPEditorXMLAFieldWrapper xmlaField)
        {
        }

        /// <summary>
        /// Called when a field's visibility was updated so subclasses can do additional updates to the visibility to it's descendants.
        /// </summary>
        /// <param name="xmlaField">FIeld that was updated.</param>
        /// <param name="forceVisibilityUpdate">Whether or not to force the visibility update in the provided field's children.</param>
        protected virtual void UpdateVisibilityForChildren(IRPEditorXMLAFieldWrapper xmlaField, bool forceVisibilityUpdate)
        {
        }

        /// <summary>
        /// Gets the catalog metadata visibility from the metadata instance for the provided field wrappers.
        /// </summary>
        /// <param name="data">The field wrappers.</param>
        private void LoadXmlaMetadata(CPList data)
        {
            // Only dimension, measure, folder and measure group wrappers get metadata. Every
            // wrapper is still passed to UpdateVisibilityForChildren.
            for (int i = data.Count, j = 0; j < i; j++)
            {
                IRPEditorXMLAFieldWrapper xmlaWrapper = (IRPEditorXMLAFieldWrapper)data[j];
                // Until the MD code pathway is validated, we only will support to search for accepted element types.
                if (xmlaWrapper is RPEditorXMLADimensionFieldWrapper)
                {
                    _xmlaMetadata.LoadMetadataInDimensionElement(((RPEditorXMLADimensionFieldWrapper)xmlaWrapper).XmlaElement);
                }
                else if (xmlaWrapper is RPEditorXMLAMeasureFieldWrapper)
                {
                    _xmlaMetadata.LoadMetadataInMeasure(((RPEditorXMLAMeasureFieldWrapper)xmlaWrapper).XmlaMeasure);
                }
                else if (xmlaWrapper is RPEditorXMLAFolderWrapper)
                {
                    RPEditorXMLAFolderWrapper folderWrapper = (RPEditorXMLAFolderWrapper)xmlaWrapper;
                    xmlaWrapper.Metadata = _xmlaMetadata.GetMetadataForFolder(folderWrapper.ContainerUniqueName, folderWrapper.FolderName);
                }
                else if (xmlaWrapper is RPEditorXMLAMeasureGroupWrapper)
                {
                    xmlaWrapper.Metadata = _xmlaMetadata.GetMetadataForGroup(((RPEditorXMLAMeasureGroupWrapper)xmlaWrapper).GroupName);
                }

                // Update the visibility for the children of the node.
                UpdateVisibilityForChildren(xmlaWrapper, false);
            }
        }

        /// <summary>
        /// Remove any field in the excluded fields list from the provided list of field wrappers.
        /// </summary>
        /// <param name="data">The field wrappers.</param>
        /// <returns>The provided field wrappers list with the excluded fields removed.</returns>
        private CPList RemoveExcludedFields(CPList data)
        {
            if (ExcludeFields != null)
            {
                // Only the first wrapper whose Name equals a spec's Identifier is removed.
                // Duplicates with the same name stay in the list, and specs without an Identifier
                // are skipped. The list is changed in place.
                for (int i = 0; i < ExcludeFields.Count; i++)
                {
                    BaseColumnSpec spec = (BaseColumnSpec) ExcludeFields[i];
                    if (spec.Identifier != null)
                    {
                        for (int j = 0; j < data.Count; j++)
                        {
                            RPEditorFieldWrapper wrapper = (RPEditorFieldWrapper)data[j];
                            if (spec.Identifier.Equals(wrapper.Name))
                            {
                                data.Remove(wrapper);
                                break;
                            }
                        }
                    }
                }
            }

            return data;
        }

        /// <summary>
        /// Removes hidden fields from the provided fields.
        /// </summary>
        /// <param name="data">The field data.</param>
        /// <returns>The visible fields.</returns>
        private CPList RemoveHiddenFields(CPList data)
        {
            if (_xmlaMetadata.IsEmpty)
            {
                return data;
            }

            // Returns a new list, so the caller's list keeps its hidden fields.
            CPList visibleFields = new CPList();
            for (int fieldCount = data.Count, i = 0; i < fieldCount; i++)
            {
                IRPEditorXMLAFieldWrapper xmlaWrapper = (IRPEditorXMLAFieldWrapper)data[i];
                if (RVCatalogMetadataUtils.IsXmlaFieldVisible(xmlaWrapper))
                {
                    visibleFields.Add(xmlaWrapper);
                }
            }

            return visibleFields;
        }

        /// <summary>
        /// Notify when the schema data was updated.
        /// </summary>
        /// <param name="schema">Schema.</param>
        public override void SchemaUpdated(CPList schema)
        {
            _searchCell.EnableSearch();

            // Each tree is read with the expanded set that matches its search state, and the
            // current search term and results are kept, so a schema reload leaves searches in
            // place.
            _dimensionsDsh.Data = PreProcessFields(this._editorDelegate.GetXmlaSchema().GetDimensionsData(GetCurrentlyExpandedElements(false), _currentDimensionsSearchTerm, _dimensionsSearchResult, ShowLevels, ShowOnlyDateDimensions, ShowOnlyDateHierarchies));
            _measuresDsh.Data = PreProcessFields(this._editorDelegate.GetXmlaSchema().GetMeasuresData(GetCurrentlyExpandedElements(true), _measuresSearchResult));

            this.HideProgressView();
            _dimensionsGrid.UpdateData(true);
            _measuresGrid.UpdateData(true);
        }

        private void LoadFixedFields()
        {
            if (_editorDelegate == null || _editorDelegate.GetWidgetProxy() == null) return;
            if (_editorDelegate.GetWidgetProxy().IsGoogleAdsWidget())
            {
                LoadGoogleAdsFixedFields();
            }
        }

        private void LoadGoogleAdsFixedFields()
        {
            // <Date> always included, can't remove it.
            CPList fields = new CPList();
            // The date hierarchy is built locally rather than taken from the schema, and its
            // unique name is reused as its dimension name.
            XmlaHierarchy dateHierarchy = new XmlaHierarchy();
            dateHierarchy.Caption = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DateRange);
            dateHierarchy.UniqueName = GoogleAdsProviderModel.SEGMENTS_DATE;
            dateHierarchy.DimensionType = DashboardXmlaDimensionEnumType.DATE;
            dateHierarchy.DimensionUniqueName = dateHierarchy.UniqueName;
            RPEditorXMLADimensionFieldWrapper dimensionFieldWrapper = new RPEditorXMLADimensionFieldWrapper(dateHierarchy, ProviderKeys.GoogleAdsProviderKey);
            fields.Add(dimensionFieldWrapper);

            SetFixedFields(fields);
        }

        private void SetFixedFields(CPList fields)
        {
            _fixedFieldsDsh.Data = fields;
            _fixedFieldsGrid.UpdateData(true);
        }

        /// <summary>
        /// Return the title for the edition
        /// </summary>
        public override string Title
        {
            get
            {
                return "Dimensions & Measures";
            }
        }

        private CPDictionary GetCurrentlyExpandedElements(bool measures)
        {
            // While a search result is active, expansion state is kept in a separate dictionary.
            // Expanding search results therefore does not change the expansion state of the normal
            // tree, and clearing the search restores it.
            return (measures ? _measuresSearchResult : _dimensionsSearchResult) != null ? _searchExpandedElements : _expandedElements;
        }

        public override void LayoutContent(double x, double y, double w, double h)
        {
            base.LayoutContent(x, y, w, h);

            double availableWidth = w - this.rightInset;

            double headerSize = _hideHeaderCell ? 0 : this.CurrentTheme.MediumHitSize;
            double splitHeight = NativeUIUtility.Utility().Densify(1);
            double searchHeight = this.CurrentTheme.SmallHitSize;

            // Search section.
            LayoutSeparator(_searchSeparatorCell, w, splitHeight);

            double headerCount = DetermineHeaderCount();
            double availableHeight = CalculateAvailableHeight(h, headerSize, headerCount, searchHeight);

            // Expanding one grid gives it the whole available height, and the split is ignored.
            double dimensionsHeight = ShowOnlyDimensions ? availableHeight : _dimensionsGridExpanded ? availableHeight : availableHeight * _dimensionsHeightRatio;
            double measuresHeight = ShowOnlyMeasures ? availableHeight : _measuresGridExpanded ? availableHeight : availableHeight * (1 - _dimensionsHeightRatio);

            bool needsSplit = NeedsSplit();

            // Measures.
            _measuresHeaderCell.IsHidden = ShowOnlyDimensions;
            _measuresGrid.IsHidden = ShouldHideMeasuresGrid();

            // Dimensions.
            _dimensionsHeaderCell.IsHidden = ShouldHideDimensionsHeader();
            _dimensionsGrid.IsHidden = ShouldHideDimensionsGrid();

            _splitSeparator.IsHidden = !needsSplit;

            _splitSeparator.Size = availableHeight;

            if (_includeFixedLinesSection)
            {
                dimensionsHeight = LayoutFixedLinesSection(x, w, dimensionsHeight, searchHeight);
            }

            // With the fixed lines section the list view replaces the dimensions grid, so the
            // split layout is not used even though NeedsSplit returns true.
            if (needsSplit && !_includeFixedLinesSection)
            {
                LayoutSplitSection(x, w, availableWidth, headerSize, searchHeight, dimensionsHeight, measuresHeight);
            }
            else
            {
                dimensionsHeight = LayoutNoSplitSection(x, w, availableWidth, headerSize, dimensionsHeight, measuresHeight);
            }
        }

        private void LayoutSeparator(CPGridViewRowSeparatorCell separator, double width, double height)
        {
            MeasureView(separator, 0, this._top, width, height);
            this._top += height;
        }

        private double DetermineHeaderCount()
        {
            return (ShowOnlyMeasures || ShowOnlyDimensions) ? 1 : 2;
        }

        private double CalculateAvailableHeight(
            double totalHeight,
            double headerSize,
            double headerCount,
            double splitHeight)
        {
            // _top already covers the search separator laid out above. The split height is
            // subtracted only when a separator will be shown.
            return totalHeight - (headerSize * headerCount) - this._top - (NeedsSplit() ? splitHeight : 0);
        }

        private bool NeedsSplit()
        {
            return (!ShowOnlyDimensions && !ShowOnlyMeasures) || _includeFixedLinesSection;
        }

        private bool ShouldHideMeasuresGrid()
        {
            return (_dimensionsGridExpanded && !ShowOnlyMeasures) || ShowOnlyDimensions;
        }

        private bool ShouldHideDimensionsHeader()
        {
            return ShowOnlyMeasures || _includeFixedLinesSection;
        }

        private bool ShouldHideDimensionsGrid()
        {
            return _measuresGridExpanded || ShowOnlyMeasures || _includeFixedLinesSection;
        }

        private double LayoutFixedLinesSection(
            double x,
            double width,
            double dimensionsHeight,
            double splitHeight)
        {
            // The split position is the fraction taken from the top of the separator's size. With
            // Size 400 and Position 0.5 the upper section gets 400 - 200 = 200.
            dimensionsHeight = (_splitSeparator.Size - (_splitSeparator.Size * _splitSeparator.Position));

            MeasureView(FixedLineListView, x, this._top, width, dimensionsHeight);
            this._top += dimensionsHeight;

            MeasureView(_splitSeparator, 0, this._top, width, splitHeight);
            this._top += splitHeight;

            return dimensionsHeight;
        }

        private void LayoutSplitSection(
            double x,
            double width,
            double availableWidth,
            double headerSize,
            double splitHeight,
            double dimensionsHeight,
            double measuresHeight)
        {
            // Both grid heights come from the separator and replace the ratio-based values passed
            // in. The measures grid takes whatever the dimensions grid leaves, so the two always
            // add up to the separator's size.
            dimensionsHeight = (_splitSeparator.Size - (_splitSeparator.Size * _splitSeparator.Position));
            measuresHeight = _splitSeparator.Size - dimensionsHeight;

            if (!_hideHeaderCell)
            {
                MeasureView(_dimensionsHeaderCell, 0, this._top, width, headerSize);
                this._top += headerSize;
            }

            MeasureView(_dimensionsGrid, x, this._top, availableWidth, dimensionsHeight);
            this._top += dimensionsHeight;

            MeasureView(_splitSeparator, 0, this._top, width, splitHeight);
            this._top += splitHeight;

            if (!_hideHeaderCell)
            {
                MeasureView(_measuresHeaderCell, 0, this._top, width, headerSize);
                this._top += headerSize;
            }
            MeasureView(_measuresGrid, x, this._top, availableWidth, measuresHeight);
        }

        private double LayoutNoSplitSection(
            double x,
            double width,
            double availableWidth,
            double headerSize,
            double dimensionsHeight,
            double measuresHeight)
        {
            if (!_includeFixedLinesSection && !ShowOnlyMeasures)
            {
                dimensionsHeight = LayoutFixedFields(width, headerSize, dimensionsHeight, availableWidth);
            }

            // Only dimensions are being displayed OR only measures are being displayed.
            if (!ShowOnlyDimensions)
            {
                if (!_hideHeaderCell)
                {
                    MeasureView(_measuresHeaderCell, 0, this._top, width, headerSize);
                    this._top += headerSize;
                }
                if (!_measuresGrid.IsHidden)
                {
                    MeasureView(_measuresGrid, x, this._top, availableWidth, measuresHeight);
                }
            }

            return dimensionsHeight;
        }

        private double LayoutFixedFields(
            double width,
            double headerSize,
            double dimensionsHeight,
            double availableWidth)
        {
            bool fixedFieldsNotNull = ShowFixedFields && _fixedFieldsDsh.Data != null && _fixedFieldsDsh.Data.Count > 0;
            _fixedFieldsGrid.IsHidden = !fixedFieldsNotNull;

            if (fixedFieldsNotNull)
            {
                // One fixed field takes one header height and two or more take two. Because the
                // fixed fields sit above the dimensions header, their height is taken from the
                // dimensions grid.
                double fixedFieldsHeight = _fixedFieldsDsh.Data.Count == 1 ? headerSize : 2*headerSize;
                dimensionsHeight -= fixedFieldsHeight;
                MeasureView(_fixedFieldsGrid, 0, this._top, availableWidth, fixedFieldsHeight);
                this._top += fixedFieldsHeight;
            }

            // Only dimensions are being displayed.
            if (!_hideHeaderCell)
            {
                MeasureView(_dimensionsHeaderCell, 0, this._top, width, headerSize);
                this._top += headerSize;
            }

            if (!_dimensionsGrid.IsHidden)
            {
                MeasureView(_dimensionsGrid, 0, this._top, availableWidth, dimensionsHeight);
                this._top += dimensionsHeight;
            }
            return dimensionsHeight;
        }

        private CPGridViewCellBase CreateCell(string identifier, bool measure, bool fixedField)
        {
            RPEditorXmlaCell cell = CreateNewCellInstance(identifier, _dragEnabled, ShowLevels, obj => { RPEditorFieldWrapper fieldWrapper = (RPEditorFieldWrapper)((CPGridViewCellBase)obj).Data; return ShouldIndentCell(fieldWrapper.Name, measure, fixedField); }, () => { return GetCurrentlyExpandedElements(measure); }, (data, rowIndex) => { this.RowExpansionChanged((RPEditorFieldWrapper)data, (int)rowIndex); });
            cell.IsFixedField = fixedField;
            return cell;
        }

        protected virtual RPEditorXmlaCell CreateNewCellInstance(string identifier, bool dragEnabled, bool showLevels, BoolForObjectBlock indentBlock, ObjectExecutionBlock expandedElementsBlock, DoubleObjectBlock expansionChanged)
        {
            return new RPEditorXmlaCell(this.ContextId, identifier, _dragEnabled, showLevels, indentBlock, expandedElementsBlock, expansionChanged);
        }

        private bool ShouldIndentCell(string fieldName, bool isMeasure, bool isFixedField)
        {
            if (isFixedField) return false;
            // Cells are indented unless the schema disables the default measures group and the row
            // is a measure. Fixed fields are never indented.
            return _editorDelegate.GetXmlaSchema() == null || !(_editorDelegate.GetXmlaSchema().DisableXmlaMeasuresDefaultGroup && (isFixedField || isMeasure));
        }

        private void RowExpansionChanged(RPEditorFieldWrapper field, int rowIndex)
        {
            // A non-negative index means a server expansion is still pending. Further clicks are
            // dropped until its callback resets the index to -1, so two row insertions cannot
            // interleave on the same grid.
            if (_expandingRowIndex >= 0)
            {
                // Don't handle expansions if there's one progressing.
                return;
            }

            if (field is IRPEditorXMLAFieldWrapper)
            {
                IRPEditorXMLAFieldWrapper xf = (IRPEditorXMLAFieldWrapper)field;
                UpdateExpansionStatus(rowIndex, xf);
            }
        }

        private bool IsMeasureField(RPEditorFieldWrapper field)
        {
            return field is RPEditorXMLAMeasureFieldWrapper ||
                    field is RPEditorXMLAMeasureGroupWrapper ||
                    (field is RPEditorXMLAFolderWrapper && ((RPEditorXMLAFolderWrapper)field).IsMeasuresFolder);
        }

        /// <summary>
        /// Update the expansion status of the provided field.
        /// For those fields being expanded, if the children are not available they are retrieved from the server.
        /// </summary>
        /// <param name="rowIndex">The row index for the element being updated.</param>
        /// <param name="xmlaField">The field being updated.</param>
        private void UpdateExpansionStatus(int rowIndex, IRPEditorXMLAFieldWrapper xmlaField)
        {
            bool isMeasure = IsMeasureField((RPEditorFieldWrapper) xmlaField);
 
            RPEditorXmlaCell clickedCell = GetExpandingCell(rowIndex, isMeasure);
            if (clickedCell != null) 
            {
                // The button is toggled before the state changes, so the cell reflects the click
                // even while its children load from the server.
                clickedCell.ToggleExpansionButton();
            }

            if (IsExpanded(xmlaField))
            {
                SetExpanded(xmlaField, false);
                ExpansionDataReady(rowIndex, false, isMeasure);
                if (clickedCell != null)
                {
                    clickedCell.IsLoading = false;
                }
            }
            else if (xmlaField.Children != null)
            {
                SetExpanded(xmlaField, true);
                ExpansionDataReady(rowIndex, true, isMeasure);
                if (clickedCell != null)
                {
                    clickedCell.IsLoading = false;
                }
            }
            else
            {
                // The index is set before the asynchronous call, so clicks that arrive while the
                // children load are ignored by RowExpansionChanged.
                _expandingRowIndex = rowIndex;

                _editorDelegate.GetXmlaSchema().ExpandElement(DataSource, DataSourceItem, SchemaVersionResolver(), (RPEditorFieldWrapper)xmlaField, ShowLevels, ShowSets, () =>
                {
                    if (clickedCell != null)
                    {
                        clickedCell.IsLoading = false; 
                    }
                    // The index is reset before SetExpanded and ExpansionDataReady, so expansion
                    // is possible again once the new rows are inserted.
                    _expandingRowIndex = -1;
                    SetExpanded(xmlaField, true);
                    ExpandedForFirstTime(xmlaField);
                    ExpansionDataReady(rowIndex, true, isMeasure);
                }, (error) =>
                {
                    if (clickedCell != null)
                    {
                        // The row did not expand, so the arrow is turned back as well.
                        clickedCell.ToggleExpansionButton();
                        clickedCell.IsLoading = false;
                    }
                    _expandingRowIndex = -1;
                    ProgressHelper.HideProgress(this, false);
                });
            }
        }

        /// <summary>
        /// Helper method to get the expanding cell based on the current dimension datasource helper and measures datasource helper.
        /// </summary>
        /// <param name="rowIndex">The rowIndex.</param>
        /// <param name="isMeasure">If is measure the cell should be found in the measures datasource helper.</param>
        /// <returns>The expanding cell.</returns>
        private RPEditorXmlaCell GetExpandingCell(int rowIndex, bool isMeasure)
        {
            return (RPEditorXmlaCell)(isMeasure ? this._measuresGrid : this._dimensionsGrid).CellAtPath(new CPCellPath(rowIndex, 0, 0));
        }

        /// <summary>
        /// Verify if the xml field wrapper instance is a measure field or measure group wrapper instance.
        /// </summary>
        /// <param name="xf">The xml field wrapper field instance.</param>
        /// <returns>True if is measure or measure group wrapper, false otherwise.</returns>
        private bool IsMeasureOrGroupField(IRPEditorXMLAFieldWrapper xf)
        {
            return xf is RPEditorXMLAMeasureFieldWrapper || xf is RPEditorXMLAMeasureGroupWrapper;
        }

        private bool IsExpanded(IRPEditorXMLAFieldWrapper xf)
        {
            // Measures and measure groups look up the measures dictionary and everything else the
            // dimensions one. Folders, including measures folders, always use the dimensions side
            // here.
            return ((CPDictionary) GetCurrentlyExpandedElements(IsMeasureOrGroupField(xf))).ContainsKey(xf.UniqueName);            
        }

        private void SetExpanded(IRPEditorXMLAFieldWrapper xf, bool expanded)
        {
            CPDictionary dictionaryToUse = GetCurrentlyExpandedElements(IsMeasureOrGroupField(xf));
            if (expanded)
            {
                dictionaryToUse[xf.UniqueName] = xf;
            }
            else
            {
                dictionaryToUse.Remove(xf.UniqueName);
            }
        }

        private void ExpansionDataReady(int rowIndex, bool expanded, bool measures)
        {
            int rowsUpdated = 0;
            CPGridViewSingleFieldMultiColumnDataSourceHelper datasource = measures ? _measuresDsh : _dimensionsDsh;
            CPGridView grid = measures ? _measuresGrid : _dimensionsGrid;

            if (!expanded)
            {
                // Removing rows. It's better to get the number of children now, before the data is updated,
                // since then we won't know how many rows to remove.
                rowsUpdated = GetNumberOfExpandedItems(datasource.Data, rowIndex);
            }

            UpdateTreeData(measures, false, false, null);
            
            // The row count is read only after UpdateTreeData, because the new children appear in
            // the data only once the tree has been rebuilt with the element marked as expanded.
            if (expanded)
            {
                // Inserting rows. It's better to get the number of children now, after the data is updated,
                // since then we will know how many rows to insert.
                rowsUpdated = GetNumberOfExpandedItems(datasource.Data, rowIndex);
            }
            // Row paths start at rowIndex + 1 so the clicked row itself is never inserted or
            // removed. With rowIndex 4 and 3 children the paths are rows 5, 6 and 7.
            CPList rowPathToUpdate = new CPList();
            for (int i = 1; i <= rowsUpdated; i++)
            {
                rowPathToUpdate.Add(new CPRowPath(rowIndex + i, 0));
            }

            if (expanded)
            {
                grid.InsertRows(rowPathToUpdate, new CPGridRowExpansionAnimator(rowIndex));
            }
            else
            {
                grid.RemoveRows(rowPathToUpdate, new CPGridRowCollapseAnimator(rowIndex));
            }
        }

        /// <summary>
        /// Generic implementation to get the search results and update the grid tree data properly.
        /// </summary>
        /// <param name="measures">Whether to update the measures tree data or not.</param>
        /// <param name="render">Whether the view should be rendered.</param>
        /// <param name="expandFirstLevel"> whether to expand the first level elements</param>
        /// <param name="completion">The completion handler</param>
        protected void UpdateTreeData(bool measures, bool render, bool expandFirstLevel, ExecutionBlock completion)
        {
            ObjectBlock completionBlock = (newData) =>
            {
                if (measures)
                {
                    this._measuresDsh.Data = (CPList)newData;
                    if (render)
                    {
                        this._measuresGrid.UpdateData(true);
                    }
                }
                else
                {
                    this._dimensionsDsh.Data = (CPList)newData;
                    if (render)
                    {
                        this._dimensionsGrid.UpdateData(true);
                    }
                }

                if (completion != null)
                {
                    completion();
                }
            };

            CPList data = GetGridData(measures);
            if (expandFirstLevel)
            {
                // Expanding adds children, so the data read before the expansion is stale. The
                // callback reads the grid data again.
                ExpandFirstLevelItems(data, () =>
                {
                    // We gotta get the new data after we expanded the first level items.
                    CPList newData = GetGridData(measures);
                    completionBlock(newData);
                });
            }
            else
            {
                completionBlock(data);
            }
        }

        protected CPList GetGridData(bool measures)
        {
            CPList data;
            if (measures)
            {
                data = this._editorDelegate.GetXmlaSchema().GetMeasuresData(GetCurrentlyExpandedElements(true), _measuresSearchResult);
            }
            else
            {
                data = this._editorDelegate.GetXmlaSchema().GetDimensionsData(GetCurrentlyExpandedElements(measures), _currentDimensionsSearchTerm, _dimensionsSearchResult, ShowLevels, ShowOnlyDateDimensions, ShowOnlyDateHierarchies);
            }
            return PreProcessFields(data);
        }

        /// <summary>
        /// Expands the first level items for a given data.
        /// </summary>
        /// <param name="completion">The completion handler to be executed after all the expansions are performed.</param>
        private void ExpandFirstLevelItems(CPList data, ExecutionBlock completion)
        {
            // Only top-level dimensions and measure groups are expanded. Those that already have
            // children are only marked as expanded, and the rest are collected to be loaded from
            // the server.
            int numItems = data.Count;
            CPList itemsToExpand = new CPList();
            for (int i = 0; i < numItems; i++)
            {
                IRPEditorXMLAFieldWrapper item = (IRPEditorXMLAFieldWrapper)data[i];
                if (item.IsDimension || item is RPEditorXMLAMeasureGroupWrapper)
                {
                    if (item.Children == null)
                    {
                        itemsToExpand.Add(item);
                    }
                    else
                    {
                        SetExpanded(item, true);
                    }
                }
            }

            if (itemsToExpand.Count > 0)
            {
                ExpandElements(itemsToExpand, 0, completion);
            }
            else
            {
                completion();
            }
        }

        /// <summary>
        /// Expands the items one at a time, recursing from each callback, so completion runs once,
        /// after the last item has either loaded or failed.
        /// </summary>
        private void ExpandElements(CPList toExpand, int pos, ExecutionBlock completion)
        {
            if (pos == toExpand.Count)
            {
                completion();
                return;
            }

            RPEditorFieldWrapper item = (RPEditorFieldWrapper)toExpand[pos];
            _editorDelegate.GetXmlaSchema().ExpandElement(DataSource, DataSourceItem,
                SchemaVersionResolver(), item, ShowLevels, ShowSets, () =>
            {
                SetExpanded((IRPEditorXMLAFieldWrapper)item, true);
                ExpandedForFirstTime((IRPEditorXMLAFieldWrapper)item);
                ExpandElements(toExpand, pos + 1, completion);
            }, (e) =>
                {
                    // Allow other elements to expand even if one fails.
                    ExpandElements(toExpand, pos + 1, completion);
                });
        }

        /// <summary>
        /// Called when an element is expanded for the first time.
        /// </summary>
        /// <param name="xmlaField">The expanded element.</param>
        protected virtual void ExpandedForFirstTime(IRPEditorXMLAFieldWrapper xmlaField)
        {
        }

        /// <summary>
        /// Counts the rows under rowIndex by indentation: every following row indented deeper than
        /// the row at rowIndex is a descendant, and the first row at the same or a shallower level
        /// ends the run. With indentations 0,1,2,1,0 and rowIndex 0 the result is 3.
        /// </summary>
        private int GetNumberOfExpandedItems(CPList data, int rowIndex)
        {
            int indentation = ((IRPEditorXMLAFieldWrapper)data[rowIndex]).Indentation;
            int numRows = data.Count;
            int firstChildIndex = rowIndex + 1;
            int numOfChildren = 0;
            for (int i = firstChildIndex; i < numRows; i++)
            {
                int childIndentation = ((IRPEditorXMLAFieldWrapper)data[i]).Indentation;
                if (childIndentation <= indentation)
                {
                    break;
                }
                else
                {
                    numOfChildren++;
                }
            }

            return numOfChildren;
        }

        #region Editor Delegate
        /// <summary>
        /// On selecting an element handle expansion
        /// </summary>
        public ObjectBlock onSelectedElementBlock;

        /// <summary>
        /// Notifies that a cell was clicked.
        /// </summary>
        /// <param name="cell">Cell clicked.</param>
        public void CellClicked(CPGridViewCellBase cell)
        {
            object data = cell.Data;

            // See if it was selected
            if (onSelectedElementBlock != null && IsSelectable(data))
            {
                onSelectedElementBlock(data);
            }
            else
            {
                // Expand or hide children if has any
                if (data is IRPEditorXMLAFieldWrapper)
                {
                    IRPEditorXMLAFieldWrapper xmlaElement = (IRPEditorXMLAFieldWrapper)data;
                    // Elements hidden by inheritance never expand, even when they have children.
                    if (xmlaElement.IsHiddenByInheritance == false && RPEditorXmlaCell.CanExpand(xmlaElement, this.ShowLevels))
                    {
                        RowExpansionChanged((RPEditorFieldWrapper)xmlaElement, ((CPRowPath)cell.Path).RowIndex);
                    }
                }
            }
        }

        private static bool IsSelectable(object data)
        {
            return (data is IRPEditorXMLAFieldWrapper) && ((IRPEditorXMLAFieldWrapper)data).IsQueryable;
        }

        private void DataUpdated()
        {
            this._editorDelegate.NotifyWidgetUpdated(true);
        }

        public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
        {
            return null;
        }

        public void CellDataSet(CPGridViewCellBase c)
        {
            
        }

        public override void SetWidget(WidgetWrapper widget)
        {
            base.SetWidget(widget);
            // Data source, item and schema version are read from the widget. The resolver reads
            // the version on every call, so later changes to the widget's version are picked up.
            DataSourceItem = WidgetProxy.Widget.DataSpec.DataSourceItem; 
            DataSource = DashboardDocumentUtils.GetDataSource(WidgetProxy._dashboard.DataSources, DataSourceItem.DataSourceId);
            SchemaVersionResolver = () => WidgetProxy.Widget.XmlaDataSpec.SchemaVersion;

            // Null when the widget has no item metadata. PreProcessFields then skips metadata
            // handling.
            _xmlaMetadata = widget.ItemMetadata?.XmlaMetadata;
        }

        /// <summary>
        /// Replace the current xmla metadata.
        /// </summary>
        /// <param name="md">The new xmla metadata.</param>
        public void SetXmlaMetadata(RVXmlaItemMetadata md)
        {
            _xmlaMetadata = md;
        }
        #endregion Editor Delegate

        /// <summary>
        /// This sub view supports layout with insets
        /// </summary>
        protected override bool SupportsInsets
        {
            get
            {
                return true;
            }
        }

        protected override void ViewInsetsChanged()
        {
            base.ViewInsetsChanged();

            // apply insets to the gird view
            _measuresGrid.GridBottomInset = BottomInset;
            _measuresGrid.UpdateData(true);
        }
    }

}
