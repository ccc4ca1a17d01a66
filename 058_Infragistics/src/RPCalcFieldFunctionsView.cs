/*
 * Lists calculation functions grouped into sections by localized category, with a search bar, and
 * reports a clicked function as an insertable call template. Functions arrive through a callback
 * from RPCalcFieldEditorUtility.GetFunctions. FunctionsLoaded keeps the raw list and builds an
 * availability-filtered list, which FilterFunctions narrows further by search text. Row heights
 * come from off-screen measuring labels and are cached per function name and grid width.
 * GenerateFunctionExpression is shared with RPCalcFieldFunctionCell so a row's template and the
 * inserted text match.
 */
using Infragistics.ReportPlus.DataLayer.Engine.Expressions;
using Infragistics.ReportPlus.DataLayer.Engine.Expressions.Functions;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;

namespace Infragistics
{
    public class RPCalcFieldFunctionsView : CPViewBase, CPGridViewCellSetupDelegate
    {
        private CPGridView _functionsGrid;
        private CPGridViewSingleFieldMultiColumnDataSourceHelper _functionsDsh;
        private CPOverflowLabel _nameMeasureLabel;
        private CPOverflowLabel _descriptionMeasureLabel;
        private CPOverflowLabel _formulaMeasureLabel;
        /// <summary>
        /// Availability-filtered list. Searches start from it, so a search never brings back a
        /// function that availability filtering dropped.
        /// </summary>
        private CPList _functionData;
        /// <summary>
        /// Unfiltered list from the loader, kept so UpdateWithAvailableFunctions can filter again
        /// without reloading.
        /// </summary>
        private CPList _allFunctions;
        private CPSearchBar _functionsSearchBar;
        private ObjectBlock _functionSelectedBlock;
        /// <summary>
        /// Two-level cache: function name maps to a dictionary, which maps grid width (as a string)
        /// to row height.
        /// </summary>
        private CPDictionary _cellHeights;
        private string _itemSizingGuide;
        /// <summary>
        /// Null or empty means no restriction: every function is shown as loaded, without cloning.
        /// </summary>
        private List<string> _availableFunctions;
        /// <summary>
        /// When false, unavailable functions stay in the list but are marked disabled.
        /// </summary>
        private bool _showOnlyEnabledFunctions;

        public RPCalcFieldFunctionsView(string contextId, string sizingGuide, List<string> availableFunctions, bool showOnlyEnabledFunctions,  ObjectBlock functionSelectedBlock)
            : base(contextId)
        {
            _itemSizingGuide = sizingGuide;
            _cellHeights = new CPDictionary();
            _availableFunctions = availableFunctions;
            _showOnlyEnabledFunctions = showOnlyEnabledFunctions;
            _functionSelectedBlock = functionSelectedBlock;

            _functionsSearchBar = new CPSearchBar(ContextId, EMIcons.Icons().GetSearchIcon(), EMIcons.Icons().GetCloseIcon(), (o =>
            {
                FilterFunctions((string)o);
            }));
            AddSubview(_functionsSearchBar);

            _functionsGrid = new CPGridView(ContextId);
            _functionsGrid.HeaderHeight = 0;
            _functionsGrid.RowSeparatorHeight = NativeUIUtility.Utility().Densify(1);
            _functionsGrid.SectionHeaderHeight = CurrentTheme.SmallHitSize;
            _functionsGrid.RowSpacing = 0;

            AddSubview(_functionsGrid);

            _functionsDsh = new CPGridViewSingleFieldMultiColumnDataSourceHelper(ContextId,
                                                                           new CPGridViewColumnDefinition(ContextId,
                                                                               this,
                                                                               identifier => CreateFunctionCell(identifier)),
                                                                           1);
            // Rows are grouped into sections by each descriptor's LocalizedCategoryName property.
            _functionsDsh.SectionKey = "LocalizedCategoryName";
            _functionsGrid.SetDataSource(_functionsDsh);

            // The grid stays empty until this callback delivers a non-null list.
            RPCalcFieldEditorUtility.GetFunctions(contextId, (o) =>
            {
                FunctionsLoaded(o);
            });

            // Row heights are variable and computed per row by HeightForRow.
            _functionsDsh.RowHeightListener = (r, s) => HeightForRow(r, s);
            _functionsDsh.SectionHeaderCellGenerator = ((grid, path) =>
            { return CreateSectionHeaderCell(grid, ((CPRowPath)path).SectionIndex); });



            // These three labels are never added as subviews. HeightForRow uses them only to
            // measure text.
            _nameMeasureLabel = new CPOverflowLabel(ContextId);
            _nameMeasureLabel.SetFont(CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);

            _descriptionMeasureLabel = new CPOverflowLabel(ContextId);
            _descriptionMeasureLabel.SetTextWrapping(true);
            _descriptionMeasureLabel.SetFont(CurrentTheme.FontSizeSecondary, CurrentTheme.RegularFont);

            _formulaMeasureLabel = new CPOverflowLabel(ContextId);
            _formulaMeasureLabel.SetTextWrapping(true);
            _formulaMeasureLabel.SetFont(CurrentTheme.FontSizeSecondary, CurrentTheme.RegularFont);
        }

        public string ItemSizingGuide
        {
            get { return _itemSizingGuide; }
        }

        private void RefreshScreen()
        {
            if (CurrentWidth > 0 && CurrentHeight > 0)
            {
                SizeChanged(CurrentWidth, CurrentHeight);
            }
        }

        /// <summary>
        /// Replaces the availability list and filters the kept raw list again. If functions haven't
        /// loaded yet, that list is null and FunctionsLoaded ignores the call.
        /// </summary>
        public void UpdateWithAvailableFunctions(List<string> availableFunctions)
        {
            _availableFunctions = availableFunctions;
            FunctionsLoaded(_allFunctions);
        }


        void FunctionsLoaded(object o)
        {
            // A null result leaves the current data as it is. A non-null one replaces the grid
            // data without reapplying any search text.
            if (o != null)
            {
                _allFunctions = (CPList)o;
                _functionData = FilterAvailableFunctions((CPList)o);
                _functionsDsh.Data = _functionData;
                _functionsGrid.UpdateData(true);
            }
        }

        /// <summary>
        /// Each descriptor is cloned before IsEnabled is set, so the loaded descriptors stay
        /// untouched and every refilter starts fresh. Example: with available ["sum"] and functions
        /// SUM and AVG, SUM is enabled and AVG disabled; if only enabled functions are shown, AVG
        /// is dropped.
        /// </summary>
        CPList FilterAvailableFunctions(CPList data)
        {
            if (_availableFunctions == null || _availableFunctions.Count == 0)
            {
                return data;
            }
            else
            {
                CPList copy = new CPList();
                int dataCount = data.Count;
                for (int i = 0; i < dataCount; i++)
                {
                    ExprFunctionDescriptor original = (ExprFunctionDescriptor)((ExprFunctionDescriptor)data[i]).Clone();
                    original.IsEnabled = StringListContainsIgnoringCase(_availableFunctions, original.Name);
                    if (!_showOnlyEnabledFunctions || original.IsEnabled)
                    {
                        copy.Add(original);
                    }
                }

                return copy;

            }
        }

        /// <summary>
        /// The comparison lowercases both sides, so "Sum" matches "SUM". An empty or null list
        /// never matches.
        /// </summary>
        private static bool StringListContainsIgnoringCase(List<string> list, string value)
        {
            if (list == null || list.Count == 0)
            {
                return false;
            }

            string lowerOriginal = value.ToLower();

            int listCount = list.Count;
            for (int i = 0; i < listCount; i++)
            {
                string s = list[i];
                if ((s == null && value == null) || ((lowerOriginal == s.ToLower())))
                {
                    return true;
                }
            }

            return false;
        }

        /// <summary>
        /// Looks up the function's name, then the grid width as a string. A width seen before
        /// returns its cached height; a new width computes and stores one. Text width is this
        /// view's width minus LargeHitSize and Padding20. Example: label heights 20, 30 and 18 plus
        /// 2 × Padding10 of 10 give 88, which is kept if it exceeds NavBarHeight.
        /// </summary>
        double HeightForRow(int row, int section)
        {
            ExprFunctionDescriptor descriptor =
                (ExprFunctionDescriptor)_functionsDsh.ResolveDataObjectForRow(new CPCellPath(row, section, 0));
            CPDictionary retVal;
            // The cache is keyed by name, so descriptors that share a name share cached heights.
            if (NativeDictionaryUtility.ContainsKey(_cellHeights, descriptor.Name))
            {
                retVal = (CPDictionary)_cellHeights[descriptor.Name];
            }
            else
            {
                retVal = new CPDictionary();
            }


            string key = NativeStringUtility.ConvertNumberToString(_functionsGrid.CurrentWidth);
            if (NativeDictionaryUtility.ContainsKey(retVal, key))
            {
                return (double)retVal[key];
            }
            else
            {
                double cellPad = CurrentTheme.LargeHitSize;
                double textWidth = CurrentWidth - cellPad - CurrentTheme.Padding20;
                double subTextMin = 0;
                _nameMeasureLabel.SetText(descriptor.Name);
                double heightOne = subTextMin + _nameMeasureLabel.CalculateSize(textWidth);
                _descriptionMeasureLabel.SetText(descriptor.FunctionDescription);
                double heightTwo = heightOne + _descriptionMeasureLabel.CalculateSize(textWidth);
                _formulaMeasureLabel.SetText(GenerateFunctionExpression(descriptor));
                double retHeight = Math.Max(heightTwo + _formulaMeasureLabel.CalculateSize(textWidth) + CurrentTheme.Padding10 * 2, CurrentTheme.NavBarHeight);

                retVal[key] = retHeight;
                // The inner dictionary, new or existing, is stored back under the name so later
                // widths add to the same entry.
                _cellHeights[descriptor.Name] = retVal;

                return retHeight;
            }
        }

        private CPGridViewItemCell CreateSectionHeaderCell(CPGridView grid, int section)
        {
            // Header cells are reused by identifier. Styling and disabling happen only when a new
            // cell is built; the text is set on every call.
            CPGridViewItemCell itemCell = (CPGridViewItemCell)grid.DequeueReusableCellWithIdentifier("fucntionSectionHeader");
            if (itemCell == null)
            {
                itemCell = new CPGridViewItemCell(ContextId, ItemSizingGuide, "fucntionSectionHeader");
                itemCell.RestOpacity = CurrentTheme.DisabledOpacity;
                itemCell.Font = CurrentTheme.BoldFont;
                itemCell.OverrideFontSize = CurrentTheme.FontSizeSecondary;
                itemCell.SetCornerRadius(0);
                itemCell.Disable();
                itemCell.IgnoreDisabledOpacity = true;
            }
            // The section title is that section's category key in upper case.
            itemCell.TextLabel.SetText(_functionsDsh.ResolveSectionKey(section).ToUpper());
            // The text changed, so the reused cell needs a fresh layout.
            itemCell.LayoutCell();
            return itemCell;
        }

        public void FilterFunctions(string filter)
        {
            // A null or empty filter restores the availability-filtered list, not the raw loaded
            // list.
            if (filter == null || filter.Equals(""))
            {
                _functionsDsh.Data = _functionData;
            }
            else
            {
                CPList newList = new CPList();
                for (int i = 0; i < _functionData.Count; i++)
                {
                    ExprFunctionDescriptor d = (ExprFunctionDescriptor)_functionData[i];
                    // A function matches if its description or its name contains the filter.
                    if (NativeStringUtility.Contains(d.FunctionDescription, filter) || NativeStringUtility.Contains(d.Name, filter))
                    {
                        newList.Add(d);
                    }
                }
                _functionsDsh.Data = newList;
            }
            _functionsGrid.UpdateData(true);
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            
            _functionsSearchBar.SearchTextbox.SetHintText(
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Search) + " " +
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Functions));

            double searchBarHeight = CurrentTheme.SmallHitSize;
            MeasureView(_functionsSearchBar, 0, 0, w, searchBarHeight);

            double paddingDiff = CurrentTheme.Padding5;

            double gridHeight = h - searchBarHeight - paddingDiff;

            // The grid sits below the search bar with a Padding5 gap and takes the remaining
            // height.
            MeasureView(_functionsGrid, 0, searchBarHeight + paddingDiff, w, gridHeight);
        }

        private CPGridViewCellBase CreateFunctionCell(string id)
        {
            // Every function cell is built with this view's sizing guide. The identifier passed in
            // isn't used.
            var cell = new RPCalcFieldFunctionCell(ContextId, ItemSizingGuide);
            return cell;
        }

        public void CellClicked(CPGridViewCellBase cell)
        {
            if (_functionSelectedBlock != null)
            {
                ExprFunctionDescriptor des = (ExprFunctionDescriptor)cell.Data;
                // Nothing happens without a callback. The full call template is sent, such as
                // "SUM({number1})".
                _functionSelectedBlock(GenerateFunctionExpression(des));
            }
        }

        public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
        {
            return null;
        }

        public void CellDataSet(CPGridViewCellBase cell)
        {
            
        }
        
        /// <summary>
        /// Example: name "IF" with parameters condition, a and b gives "IF({condition}, {a}, {b})".
        /// A function with no parameters gives "IF()".
        /// </summary>
        public static string GenerateFunctionExpression(ExprFunctionDescriptor function)
        {
            string ret = function.Name + "(";
            int paramCount = function.LocalizedParameterNames.Count;
            for (int i = 0; i < paramCount; i++)
            {
                //eg: locParamName = "number1" -> "{number1}".  The wrapping curly brackets allow for use of reserved tokens in the name (such as the INDEX function's 'table' parameter)
                string param = "{" + function.LocalizedParameterNames[i] + "}";
                // A comma and space go only between parameters, never after the last one.
                if (i < paramCount - 1)
                {
                    ret = ret + param + ", ";
                }
                else
                {
                    ret = ret + param;
                }
            }
            return ret + ")";
        }
    }
}
