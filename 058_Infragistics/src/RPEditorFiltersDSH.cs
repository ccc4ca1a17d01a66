/*
 * Groups filter wrappers into three fixed sections, global, local and field, by each wrapper's
 * FilterType. It supplies expandable header cells titled with the section key.
 */
namespace Infragistics
{
    /// <summary>
    /// Provides filters grid data source helper.
    /// </summary>
    public class RPEditorFiltersDSH : CPGridViewSingleFieldMultiColumnDataSourceHelper
    {
        /// <summary>
        /// Constructor for this DSH.
        /// </summary>
        /// <param name="columnDefinition">Column definition for the binding grid.</param>
        public RPEditorFiltersDSH(CPGridViewColumnDefinition columnDefinition) : base(columnDefinition)
        {
            AlwaysDisplaySectionHeaders = true;
        }

        /// <summary>
        /// The order of the three adds fixes the order of the sections on screen. Each key gets an
        /// empty list first, so a section with no filters still exists.
        /// </summary>
        protected override void ProcessSections()
        {
            SectionKeys.Add(RPEditorFilterWrapper.FilterTypeGlobal);
            SectionKeys.Add(RPEditorFilterWrapper.FilterTypeLocal);
            SectionKeys.Add(RPEditorFilterWrapper.FilterTypeField);

            int len = SectionKeys.Count;

            for (int i = 0; i < len; i++)
            {
                string key = (string)SectionKeys[i];
                SectionData[key] = new CPList();
            }

            // A null Data leaves all three sections empty. Each wrapper's FilterType must be one
            // of the three keys, because the lookup expects a list to exist for it.
            if (Data != null)
            { 
                len = Data.Count;
                for (int i = 0; i < len; i++)
                {
                    RPEditorFilterWrapper f = (RPEditorFilterWrapper)Data[i];

                    string section = f.FilterType;
                    ((CPList)SectionData[section]).Add(f);
                }
            }
        }

        /// <summary>
        /// Reuses a dequeued "section" cell when one is available. The cell's expanded state
        /// mirrors whether the section is collapsed.
        /// </summary>
        public override CPGridViewCellBase GetSectionHeaderCell(CPGridView gridView, int section)
        {
            RPEditorFilterSectionHeaderCell cell = (RPEditorFilterSectionHeaderCell)gridView.DequeueReusableCellWithIdentifier("section");
            if (cell == null)
            {
                cell = new RPEditorFilterSectionHeaderCell(ContextId, "section");
            }

            string key = (string)SectionKeys[section];

            cell.Data = key;
            cell.TextLabel.SetText(key);
            cell.IsExpanded = !IsSectionCollapsed(section);
            return cell;
        }
    }
}
