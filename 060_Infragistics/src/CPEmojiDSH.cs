/*
 * Feeds an emoji grid: sections come from the emoji manager's section list, rows are the emojis
 * under each section's key, and the grid shows them six across. Section headers are reused
 * expandable cells whose expanded state follows whether the section is collapsed. Cell height
 * comes from the theme's medium hit size, which is passed to the base helper.
 */
using Core.NetStandard;

namespace Infragistics
{
    public class CPEmojiDSH : CPGridViewSingleFieldDynamicColumnDataSourceHelper
    {
        public CPEmojiDSH(CPGridViewColumnDefinition columnDefinition) : base(columnDefinition, ThemeManager.Theme(columnDefinition.ContextId).MediumHitSize, 1)
        {
            
        }

        public override int GetNumberOfColumnsInGrid()
        {
            return 6;
        }

        protected override int ResolveRowCount(int section)
        {
            // The section index maps to a section key, then to that key's emoji array; the row
            // count is the array's length.
            return CPEmojiManager.GetEmojisForKey((string)CPEmojiManager.GetSections()[section]).Length;
        }

        public override int GetNumberOfSectionsInGrid()
        {
            return CPEmojiManager.GetSections().Count;
        }

        protected override object LookupObjectforPath(CPRowPath path)
        {
            // Same lookup as the row count, then indexed by the row.
            return CPEmojiManager.GetEmojisForKey((string)CPEmojiManager.GetSections()[path.SectionIndex])[path.RowIndex];
        }

        public override CPGridViewCellBase GetSectionHeaderCell(CPGridView gridView, int section)
        {
            CPGridViewItemExpandableCell cell = (CPGridViewItemExpandableCell)gridView.DequeueReusableCellWithIdentifier("sectionHeader");

            if (cell == null)
            {
                // Header cells are built and styled only when none can be reused; reuse refreshes
                // only the expansion and the text.
                cell = new CPGridViewItemExpandableCell(this.ContextId, CPTheme.ItemGuideStyleLarge, "sectionHeader");

                cell.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
                cell.Font = CurrentTheme.MediumFont;
                cell.ShouldSteaFocusFromTextEditors = false;
                cell.TextLabel.ShouldSteaFocusFromTextEditors = false;

                cell.SetCornerRadius(0);

                cell.AutoExpandCollapseSection = true;
            }

            // Expanded state is set on every call because a reused cell may come from another
            // section.
            cell.IsExpanded = !IsSectionCollapsed(section);

            cell.TextLabel.SetText(CPEmojiManager.GetSectionHeader((string)CPEmojiManager.GetSections()[section]));

            cell.Data = null;

            return cell;
        }
    }
}
