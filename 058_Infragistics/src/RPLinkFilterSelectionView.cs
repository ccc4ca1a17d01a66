/*
 * Grid that lists the sources a link filter can take its value from, in up to three sections. The
 * first section holds the current dashboard's global filters, with cross filters left out. The
 * second holds the visualization's columns and appears only for the TriggerOnClick trigger. The
 * last is a single row for typing a fixed value. Rows are RPFilterSelectionItem objects grouped by
 * their localized Grouping label. RPFilterSelectorColumn builds each row's cell according to the
 * type of its Value. Clicking a row passes the GlobalFilter or BaseColumnSpec to the callback, or
 * null for the fixed value. GetContentHeight works out the grid height from the same counts.
 */
using Core.Enums;
using Infragistics.ReportPlus.DashboardModel;
using System;
using DashboardDataType = Infragistics.ReportPlus.DashboardModel.DashboardDataType;

namespace Infragistics
{
    public class RPLinkFilterSelectionView : CPViewBase, CPGridViewCellSetupDelegate
    {
        private CPList _globalFilters = null;
        private CPList _schema = null;
        private CPGridView _grid = null;
        private CPGridViewSingleFieldMultiColumnDataSourceHelper _dsh = null;
        private ObjectBlock _valueSelectedBlock = null;
        private DashboardActionTriggerType _trigger;

        public RPLinkFilterSelectionView(string contextId, IDashboardDocument currentDashboard, CPList schema, DashboardActionTriggerType trigger, ObjectBlock valueSelected) : base(contextId)
        {
            this._globalFilters = DashboardDocumentUtils.GlobalFiltersExcludingCrossFilters(currentDashboard.GlobalFilters);
            this._schema = schema;
            this._trigger = trigger;
            this._valueSelectedBlock = valueSelected;
            this._grid = new CPGridView(this.ContextId);
            // A header height of 0 leaves the section headers as the only titles in the grid.
            this._grid.HeaderHeight = 0;
            this._grid.RowSeparatorHeight = NativeUIUtility.Utility().Densify(1);
            this.AddSubview(_grid);

            _dsh = new CPGridViewSingleFieldMultiColumnDataSourceHelper(new RPFilterSelectorColumn(this.ContextId, this));
            // This key is the name of RPFilterSelectionItem's Grouping property, whose values are
            // the localized section titles added below.
            _dsh.SectionKey = "Grouping";
            _dsh.AlwaysDisplaySectionHeaders = true;
            _dsh.SectionSortType = CPSectionSortType.OriginalObjectWay;
            // Section headers come from CreateSectionHeaderCell instead of the helper's default.
            _dsh.SectionHeaderCellGenerator = delegate (CPGridView g, CPCellPath path) {
                return CreateSectionHeaderCell(g, ((CPRowPath)path).SectionIndex);
            };

            CPList overallData = new CPList();

            string groupingC = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CurrentDashboardFilters);
            for (int i = 0; i < _globalFilters.Count; i++)
            {
                GlobalFilter gf = (GlobalFilter)_globalFilters[i];
                overallData.Add(new RPFilterSelectionItem(groupingC, gf));
            }

            // Column rows are only offered when the link fires on click; other trigger types list
            // filters and the fixed value only.
            if (_trigger == DashboardActionTriggerType.TriggerOnClick)
            {
                groupingC = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.VisualizationValue);
                for (int i = 0; i < _schema.Count; i++)
                {
                    BaseColumnSpec bc = (BaseColumnSpec)_schema[i];
                    overallData.Add(new RPFilterSelectionItem(groupingC, bc));
                }
            }

            groupingC = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FixedValue);
            // The fixed-value row's Value is a plain string; CellClicked maps it to null and
            // GetCell draws it as a hint row.
            overallData.Add(new RPFilterSelectionItem(groupingC, "fixedValue"));

            // The data source is attached before its Data is set, and UpdateData then loads the
            // rows.
            _grid.SetDataSource(_dsh);
            _dsh.Data = overallData;
            _grid.UpdateData(true);
        }

        public CPItemLayoutGuide SizingGuide
        {
            get
            {
                return base.CurrentTheme.ResolveItemGuide(RPLinkFilterSelectionView.DefaultSizingGuide);
            }
        }

        /// <summary>
        /// Counts one row per filter, one for the fixed value and one per section header, plus the
        /// columns when the trigger is on click. Each row adds the guide height and a separator.
        /// For example, 2 filters, 3 columns and 3 sections give 9 rows; with height 48 and
        /// separator 1 that is 441.
        /// </summary>
        public double GetContentHeight()
        {
            int numRows = _globalFilters.Count + 1 + _dsh.GetNumberOfSectionsInGrid();
            if (_trigger == DashboardActionTriggerType.TriggerOnClick)
            {
                numRows += _schema.Count;
            }

            return (numRows) * (this.SizingGuide.Height)
                       + (numRows * this._grid.RowSeparatorHeight);
        }

        public static string DefaultSizingGuide = CPTheme.ItemGuideStyleLarge;
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            this.MeasureView(this._grid, 0, 0, w, h);
        }

        private CPGridViewItemSectionHeaderCell CreateSectionHeaderCell(CPGridView grid, int section)
        {
            // Header cells are reused by the sectionHeader identifier; a new one is created only
            // when none is free.
            CPGridViewItemSectionHeaderCell cell = (CPGridViewItemSectionHeaderCell)grid.DequeueReusableCellWithIdentifier("sectionHeader");
            if (cell == null)
            {
                cell = new CPGridViewItemSectionHeaderCell(this.ContextId, DefaultSizingGuide, "sectionHeader");
            }
            cell.SetCornerRadius(0);
            // The header text is the section's Grouping value, for example the localized title for
            // the current dashboard's filters.
            cell.TextLabel.SetText(_dsh.ResolveSectionKey(section));
            return cell;
        }

        public void CellClicked(CPGridViewCellBase cell)
        {
            RPFilterSelectionItem item = (RPFilterSelectionItem)cell.Data;
            // Only the fixed-value row holds a string, so this branch reports null for it.
            if (item.Value is string)
            {
                _valueSelectedBlock(null);
            }
            else
            {
                // Otherwise the callback receives the GlobalFilter or BaseColumnSpec itself.
                _valueSelectedBlock(item.Value);
            }
        }

        /// <summary>
        /// Rows have no overflow menu.
        /// </summary>
        public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
        {
            return null;
        }

        public void CellDataSet(CPGridViewCellBase cell)
        {

        }
    }

    public class RPFilterSelectorColumn : CPGridViewColumnDefinition
    {
        public RPFilterSelectorColumn(string contextId, CPGridViewCellSetupDelegate del) : base(contextId, del) { }

        public override CPGridViewCellBase GetCell(CPGridView gridView, CPCellPath path, CPGridViewDatasourceHelper dsh)
        {
            // Each value type has its own reuse identifier, so a reused cell always comes from a
            // row of the same kind.
            RPFilterSelectionItem item = (RPFilterSelectionItem)dsh.ResolveDataObjectForRow(path);

            CPGridViewItemIconCell cell;

            // Column rows set their icon and colour every time, because a reused cell may have
            // shown a column of a different type.
            if (item.Value is BaseColumnSpec)
            {
                String cellIdentifier = "vizValue";

                cell = (CPGridViewItemIconCell)gridView.DequeueReusableCellWithIdentifier(cellIdentifier);
                if (cell == null)
                {
                    cell = new CPGridViewItemIconCell(this.ContextId, RPLinkFilterSelectionView.DefaultSizingGuide,
                        cellIdentifier);
                }

                BaseColumnSpec spec = (BaseColumnSpec)item.Value;
                cell.TextLabel.SetText(spec.DisplayCaption);

                // Number and String have their own icons; every other display type gets the date
                // icon.
                if (spec.DisplayType == DashboardDataType.Number)
                {
                    cell.SetIcon(EMIcons.Icons().GetNumericIcon(this.ContextId));
                    cell.SetIconColor(this.CurrentTheme.NumericTypeColor.Color);
                }
                else if (spec.DisplayType == DashboardDataType.String)
                {
                    cell.SetIcon(EMIcons.Icons().GetStringIcon(this.ContextId));
                    cell.SetIconColor(this.CurrentTheme.TextTypeColor.Color);
                }
                else
                {
                    cell.SetIcon(EMIcons.Icons().GetDateIcon(this.ContextId));
                    cell.SetIconColor(this.CurrentTheme.DateTypeColor.Color);
                }
            }
            else if (item.Value is Infragistics.ReportPlus.DashboardModel.GlobalFilter)
            {
                String cellIdentifier = "globalFilter";
                cell = (CPGridViewItemIconCell)gridView.DequeueReusableCellWithIdentifier(cellIdentifier);
                // The filter icon is the same for every filter row, so it is set only when the
                // cell is created.
                if (cell == null)
                {
                    cell = new CPGridViewItemIconCell(this.ContextId, RPLinkFilterSelectionView.DefaultSizingGuide,
                        cellIdentifier);
                    cell.SetIcon(EMIcons.Icons().GetFilterIcon());
                    cell.SetIconOutline(true);
                }
                Infragistics.ReportPlus.DashboardModel.GlobalFilter spec = (Infragistics.ReportPlus.DashboardModel.GlobalFilter)item.Value;
                cell.TextLabel.SetText(spec.Title);
            }
            else
            {
                String cellIdentifier = "fixedValue";
                cell = (CPGridViewItemIconCell)gridView.DequeueReusableCellWithIdentifier(cellIdentifier);
                if (cell == null)
                {
                    cell = new CPGridViewItemIconCell(this.ContextId, RPLinkFilterSelectionView.DefaultSizingGuide,
                        cellIdentifier);
                }
                // The fixed-value row shows a localized prompt in the hint text colour instead of
                // data.
                cell.TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.TypeAValue));
                cell.TextLabel.SetTextColor(this.CurrentTheme.HintTextColor.Native);

            }

            cell.SetCornerRadius(0);
            // The cell gets the column's setup delegate, which is the selection view, so its
            // CellClicked handles the click.
            cell.SetupCellDelegate = this.SetupCellDelegate;
            cell.Data = item;
            // Data is assigned before RefreshIcon is called, so the icon is refreshed after the
            // row data is in place.
            cell.RefreshIcon();

            return cell;
        }
    }

    /// <summary>
    /// One grid row: Grouping names its section and Value is a GlobalFilter, a BaseColumnSpec or
    /// the fixed-value string.
    /// </summary>
    public class RPFilterSelectionItem
    {
        public string Grouping { get; set; }
        public object Value { get; set; }

        public RPFilterSelectionItem(string group, object val)
        {
            Grouping = group;
            Value = val;
        }
    }
}
