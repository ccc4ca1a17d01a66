/*
 * Shows a searchable, single-column list of fields and reports the chosen one as a bracketed
 * label. The constructor wires the search bar's callback to FilterFields, which swaps the grid's
 * data between the full schema and a filtered copy; the schema list itself is never modified.
 * SizeChanged stacks the search bar above the grid. The view is also the grid's cell setup
 * delegate, so cell clicks arrive in CellClicked.
 */
using Infragistics.ReportPlus.DataLayer.Engine.Expressions;
using Infragistics.ReportPlus.DataLayer.Engine.Expressions.Functions;
using System;
using System.Linq;
using System.Windows;

namespace Infragistics
{
    public class RPCalcFieldFieldsView : CPViewBase, CPGridViewCellSetupDelegate
    {
        private CPGridView _fieldsGrid;
        private CPGridViewSingleFieldMultiColumnDataSourceHelper _fieldsDsh;
        /// <summary>
        /// Full list of RPEditorFieldWrapper items. Filtering reads from it and an empty filter
        /// restores it, so every item must cast to RPEditorFieldWrapper.
        /// </summary>
        private CPList _fieldsSchema;
        private CPSearchBar _fieldsSearchBar;
        private ObjectBlock _fieldSelectedBlock;
        /// <summary>
        /// Exposed through ItemSizingGuide. The field cells built in CreateFieldCell don't use it.
        /// </summary>
        private string _itemSizingGuide;

        public RPCalcFieldFieldsView(string contextId, string sizingGuide, CPList schema, ObjectBlock fieldSelectedBlock) : base(contextId)
        {
            _itemSizingGuide = sizingGuide;
            _fieldsSchema = schema;
            _fieldSelectedBlock = fieldSelectedBlock;

            _fieldsSearchBar = new CPSearchBar(ContextId, EMIcons.Icons().GetSearchIcon(), EMIcons.Icons().GetCloseIcon(), (o =>
            {
                FilterFields((string)o);
            }));
            AddSubview(_fieldsSearchBar);

            _fieldsGrid = new CPGridView(ContextId);
            _fieldsGrid.HeaderHeight = 0;
            _fieldsGrid.RowSeparatorHeight = 0;
            _fieldsGrid.RowHeight = CurrentTheme.SmallHitSize;
            _fieldsGrid.RowSpacing = 0;

            AddSubview(_fieldsGrid);

            // Passing this as the column's delegate routes CellClicked, CellDataSet and overflow
            // requests to this view. Each cell is built by CreateFieldCell.
            _fieldsDsh = new CPGridViewSingleFieldMultiColumnDataSourceHelper(ContextId,
                                                                           new CPGridViewColumnDefinition(ContextId,
                                                                               this,
                                                                               identifier => CreateFieldCell(identifier)),
                                                                           1);
            _fieldsDsh.Data = _fieldsSchema;
            _fieldsGrid.SetDataSource(_fieldsDsh);
        }

        public string ItemSizingGuide
        {
            get { return _itemSizingGuide; }
        }


        private void RefreshScreen()
        {
            // Layout runs again only once both dimensions are nonzero, so nothing is measured
            // before the first real size arrives.
            if (CurrentWidth > 0 && CurrentHeight > 0)
            {
                SizeChanged(CurrentWidth, CurrentHeight);
            }
        }

        public void FilterFields(string filter)
        {
            // A null or empty filter shows the original schema list again rather than a copy.
            if (filter == null || filter.Equals(""))
            {
                _fieldsDsh.Data = _fieldsSchema;
            }
            else
            {
                CPList newList = new CPList();
                // A null schema yields an empty filtered list instead of failing.
                if (_fieldsSchema != null)
                {
                    for (int i = 0; i < _fieldsSchema.Count; i++)
                    {
                        RPEditorFieldWrapper f = (RPEditorFieldWrapper)_fieldsSchema[i];

                        // A field is kept if either its Name or its Label contains the filter. For
                        // example, "Sales" keeps a field labelled "Total Sales".
                        if (NativeStringUtility.Contains(f.Name, filter) || NativeStringUtility.Contains(f.Label, filter))
                        {
                            newList.Add(f);
                        }

                    }
                }
                _fieldsDsh.Data = newList;
            }
            // Data was swapped on the helper, so the grid must reload to show it.
            _fieldsGrid.UpdateData(true);
        }

        private CPGridViewCellBase CreateFieldCell(string id)
        {
            var cell = new RPEditorFieldCell(ContextId, id);
            cell.SetCornerRadius(0); //force no corner radius b/c the grid view wont let us change the padding and this cell is close to full padding
            cell.ShouldSteaFocusFromTextEditors = false;
            return cell;
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            
            // The hint text is rebuilt from localized words on every size change.
            _fieldsSearchBar.SearchTextbox.SetHintText(
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Search) + " " +
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Fields));

            double searchBarHeight = CurrentTheme.SmallHitSize;
            MeasureView(_fieldsSearchBar, 0, 0, w, searchBarHeight);

            double paddingDiff = CurrentTheme.Padding5;
            
            // Example, if SmallHitSize were 40, Padding5 were 5 and h were 300: the grid starts at
            // y = 45 with height 255.
            double gridHeight = h - searchBarHeight - paddingDiff;
            
            MeasureView(_fieldsGrid, 0, searchBarHeight + paddingDiff, w, gridHeight);
        }

        /// <summary>
        /// Nothing happens without a callback. The Label, not the Name, is wrapped in square
        /// brackets, so a field labelled "Sales" sends "[Sales]".
        /// </summary>
        public void CellClicked(CPGridViewCellBase cell)
        {
            if (_fieldSelectedBlock != null)
            {
                RPEditorFieldWrapper item = (RPEditorFieldWrapper)cell.Data;
                _fieldSelectedBlock("[" + item.Label + "]");
            }
        }

        public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
        {
            // Null means field cells offer no overflow menu items.
            return null;
        }

        /// <summary>
        /// No per-cell setup is needed beyond the cell's own DataSet.
        /// </summary>
        public void CellDataSet(CPGridViewCellBase cell)
        {
            
        }
    }
}
