/*
 * Shows a modal header above a sectioned grid of visualization types for the editor to choose
 * from. The constructor builds the items through VisualizationHelper from the delegate's chart
 * configurations and custom types, drops types the delegate has disabled, and hands the rest to
 * the section-grouping data source. Clicking an implemented item stores it and its type as the
 * selection, then runs the callback. Cell setup compares each tile's type with the selection, and
 * for JSExtension also its text, to choose the border style.
 */
namespace Infragistics
{
    /// <summary>
    /// The view specifically for the editor's visualization picker.
    /// </summary>
    public class RPEditorVizPickerView : CPViewBase, CPGridViewCellSetupDelegate
    {

        #region Member Variables

        // the picker and datasource
        CPGridView _grid;
        CPModalHeaderLabel _headerLabel;
        RPEditorVisualizationPickerDSH _dsh;
        WidgetEditorDelegate _editorDelegate;
        /// <summary>
        /// Run with no arguments after a click selects an implemented item; it may be null.
        /// </summary>
        ExecutionBlock _onSelectedItem;

        RPVisualizationPickerItem _selectedItem;
        /// <summary>
        /// Compared against an item's Text to decide which JSExtension tile gets the selected
        /// border.
        /// </summary>
        string _selectedCustomVisualization;
        VisualizationType _selectedType;

        #endregion

        #region Constructor

        public RPEditorVizPickerView(string contextId, bool isXmla, WidgetEditorDelegate editorDelegate, ExecutionBlock onSelectedItem) : base(contextId)
        {
            _onSelectedItem = onSelectedItem;

            _headerLabel = new CPModalHeaderLabel(this.ContextId, "headerLabel", NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ChangeVisualization), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ChangeVisualizationDescription));
            _headerLabel.ShowSeparator = true;
            _headerLabel.SetBackgroundColor(this.CurrentTheme.ItemBackgroundColor.Native);
            this.AddSubview(_headerLabel);

            _grid = new CPGridView(this.ContextId);
            // Row separators and the grid header both get zero height, so only section headers
            // take vertical space.
            _grid.RowSeparatorHeight = _grid.HeaderHeight = 0;
            _grid.SectionHeaderUsesColumnSpacing = true;
            _grid.SectionHeaderHeight = this.CurrentTheme.SmallHitSize;

            // set data members
            _editorDelegate = editorDelegate;

            // theming
            UIUtility.SetAccessibilityName(_grid, "grid_VisualizationPicker");
            _grid.RowSpacing = _grid.ColumnSpacing = this.CurrentTheme.Padding10;
            this.AddSubview(_grid);

            // Target column width for the data source, which is also given a row height aspect of
            // 1.
            double panelWidth = this.CurrentTheme.ExtraLargeHitSize + this.CurrentTheme.Padding10;
            _dsh = new RPEditorVisualizationPickerDSH(ContextId, new CPGridViewColumnDefinition(ContextId, this, delegate (string identifier) { return this.CreateCell(identifier); }), panelWidth, 1, -1);
            // The list is filtered once, here in the constructor, against the types the delegate
            // has enabled.
            _dsh.Data = FilterVisualizationTypes(VisualizationHelper.GetVisualizationPickerItems(isXmla, _editorDelegate.GetChartTypeConfigurations(), _editorDelegate.GetCustomVisualizationTypes()), _editorDelegate);
            _grid.SetDataSource(_dsh);

        }

        /// <summary>
        /// filters out visualization configurations that are disabled in the current configuration.
        /// </summary>
        /// <param name="list"></param>
        /// <param name="editorDelegate"></param>
        /// <returns></returns>
        private static CPList FilterVisualizationTypes(CPList list, WidgetEditorDelegate editorDelegate)
        {
            var result = new CPList();
            int count = list.Count;
            for (int i = 0; i < count; i++)
            {
                var item = list[i] as RPVisualizationPickerItem;
                // Custom items are kept without consulting the delegate; built-in items stay only
                // when their type's unique identifier is enabled.
                if (item.IsCustom || (editorDelegate.IsVisualizationTypeEnabled(VisualizationHelper.UniqueIdentifier(item.VizType))))
                {
                    result.Add(item);
                }
            }
            return result;
        }
        #endregion
        #region Properties

        public RPVisualizationPickerItem SelectedItem { get { return _selectedItem; } set { _selectedItem = value; } }

        public string SelectedCustomVisualization { get { return _selectedCustomVisualization; } set { _selectedCustomVisualization = value; } }

        public VisualizationType SelectionType { get { return _selectedType; } set { _selectedType = value; } }
        #endregion
        #region Layout

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            double pad = this.CurrentTheme.DisplayAreaPadding;
            _headerLabel.CustomPadding = pad;
            // The header is sized after its padding is set, so the height read below includes that
            // padding.
            _headerLabel.CalculateSizeToFit();

            double top = this.CurrentTheme.Padding10;
            double hdrHeight = _headerLabel.GetCalculatedHeight();
            MeasureView(_headerLabel, 0, top, w, hdrHeight);
            top += hdrHeight;

            // Each side is inset by the display padding minus the column spacing. Example: padding
            // 20 and spacing 10 give an offset of 10 and a width of w - 20.
            double gridOffset = pad - _grid.ColumnSpacing;
            double gridWidth = w - (gridOffset * 2);
            MeasureView(_grid, gridOffset, top, gridWidth, h - top);
        }

        private CPGridViewItemCellBase CreateCell(string identifier)
        {
            return new RPEditorVizPickerCell(this.ContextId, CPTheme.ItemGuideStyleMedium, identifier, _editorDelegate);
        }

        #endregion

        #region CPGridViewCellSetupDelegate

        public void CellClicked(CPGridViewCellBase cell)
        {
            var item = cell.Data as RPVisualizationPickerItem;
            
            // Clicks on items that are not implemented change nothing: the selection and the
            // callback are left alone.
            if (item.IsImplemented)
            {
                this.SelectedItem = item;
                this.SelectionType = item.VizType;
                if (_onSelectedItem != null)
                {
                    _onSelectedItem();
                }
            }
        }

        public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
        {
            return null;
        }

        public void CellDataSet(CPGridViewCellBase c)
        {
            var cell = c as RPEditorVizPickerCell;
            var data = cell.Data as RPVisualizationPickerItem;

            //Unselect all non-custom visualization types
            cell.SetSelected(this.SelectionType == data.VizType, false);

            //reselect custom visualization
            if (this.SelectionType == VisualizationType.JSExtension && data.VizType == VisualizationType.JSExtension)
            {
                // Several tiles can share JSExtension, so among them only the one whose Text
                // equals the selected custom visualization gets the selected border.
                var containsCustomVizUuid = (data.Text == this.SelectedCustomVisualization);
                this.MarkCellAsSelected(containsCustomVizUuid, cell);
            }
            else if (this.SelectionType == data.VizType)
            {
                // For every type other than JSExtension, a type match alone marks the tile as
                // selected.
                this.MarkCellAsSelected(true, cell);
            }
            else
            {
                this.MarkCellAsSelected(false, cell);
            }
        }

        /// <summary>
        /// Only border width and color change. Every CellDataSet call reaches one of the branches
        /// that calls this, so recycled cells are always restyled.
        /// </summary>
        private void MarkCellAsSelected(bool isSelected, RPEditorVizPickerCell cell)
        {
            //update border weight and color
            if (isSelected)
            {
                cell._selectionView.SetBorderWidth(this.CurrentTheme.BorderWidth2);
                cell._selectionView.SetBorderColor(this.CurrentTheme.AccentColor.Native);
            }
            else
            {
                cell._selectionView.SetBorderWidth(this.CurrentTheme.BorderWidth1);
                cell._selectionView.SetBorderColor(this.CurrentTheme.ForegroundColor.Native);
            }
        }
        #endregion
    }

}
