/*
 * Feeds a grid's field list, split into sections whose keys are localized titles. The constructor
 * appends a "Values" key and then a "Fixed lines" key to SectionKeys, each only when its flag is
 * set. GetNumberOfSectionsInGrid derives the section count from the widget's tabular data spec
 * plus the two optional sections. ResolveRowCount reads each section's row list from SectionData
 * by its key, and DisplayHeaderForSection uses it to hide the headers of empty sections. SetWidget
 * replaces the widget that the section count is based on.
 */
using System;
using System.Linq;

namespace Infragistics
{
    public class RPEditorFieldListDSH : CPGridViewSingleFieldMultiColumnDataSourceHelper
    {
        private Infragistics.ReportPlus.DashboardModel.Widget _widget;
        private bool _includeValuesSection = false;
        private bool _includeFixedLinesSection = false;

        public RPEditorFieldListDSH(string contextId, 
            Infragistics.ReportPlus.DashboardModel.Widget widget, 
            CPGridViewColumnDefinition column,
            bool includeValuesSection,
            bool includeFixedLinesSection) : base(contextId, column, 1)
        {
            _widget = widget;
            _includeValuesSection = includeValuesSection;
            _includeFixedLinesSection = includeFixedLinesSection;

            // The Values key is added before the Fixed lines key, so when both flags are set,
            // Values comes first in the key order.
            if (_includeValuesSection)
            {
                SectionKeys.Add(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Values));
            }

            if (_includeFixedLinesSection)
            {
                SectionKeys.Add(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FixedLinesLines));
                
            }
        }

        public bool IncludeValuesSection
        {
            get { return _includeValuesSection; }
        }

        public bool IncludesFixedLinesSection
        {
            get { return _includeFixedLinesSection; }
        }

        public void SetWidget(Infragistics.ReportPlus.DashboardModel.Widget widget)
        {
            _widget = widget;
        }

        /// <summary>
        /// Section 0 never shows a header while the fixed-lines section is off. Any other section,
        /// or section 0 when fixed lines are on, shows a header only if it has at least one row.
        /// </summary>
        public override bool DisplayHeaderForSection(CPGridView gridView, int section)
        {
            if (section == 0)
            {
                if (IncludesFixedLinesSection == false)
                {
                    return false;
                }
            }

            return ResolveRowCount(section) > 0;
        }

        /// <summary>
        /// With a tabular spec, the base count is replaced, not added to. Example: 2 additional
        /// tables, null ServiceAdditionalTables and the values flag on gives 2 + 1 + 1 = 4
        /// sections.
        /// </summary>
        public override int GetNumberOfSectionsInGrid()
        {
            int sectionCount = base.GetNumberOfSectionsInGrid();

            // Use widget's data spec for additional tables for section bindings
            if (this._widget != null && _widget.DataSpec.IsTabular)
            {
                var tabDataSpec = (Infragistics.ReportPlus.DashboardModel.TabularDataSpec)_widget.DataSpec;
                sectionCount = tabDataSpec.AdditionalTables.Count + 1;
                if (tabDataSpec.ServiceAdditionalTables != null)
                {
                    sectionCount += tabDataSpec.ServiceAdditionalTables.Count;
                }
            }

            if (_includeValuesSection)
            {
                sectionCount++;
            }

            if (_includeFixedLinesSection)
            {
                sectionCount++;
            }

            return sectionCount;
        }

        protected override int ResolveRowCount(int section)
        {
            int rowsCount;

            // With no section keys, the whole DisplayData list is treated as one flat list, so
            // every section index reports the same count.
            if (SectionKeys == null || SectionKeys.Count == 0)
            {
                // no sections, just double check that DisplayData is not null -> no data = 0 rows
                if (DisplayData == null)
                {
                    rowsCount = 0;
                }
                else
                {
                    rowsCount = DisplayData.Count;
                }
            }
            else
            {
                // Section indexes past the known keys, such as extra sections counted from the
                // data spec, report zero rows instead of failing the key lookup.
                if (section >= SectionKeys.Count)
                {
                    return 0;
                }

                //Based on data source structure -list of sections with their part of rows on each
                //section can be: table, values, fixed lines
                rowsCount = ((CPList)SectionData[(string)SectionKeys[section]]).Count;
            }

            return rowsCount;
        }
    }
}
