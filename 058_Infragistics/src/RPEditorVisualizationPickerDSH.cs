/*
 * Groups visualization picker items into grid sections by their group name, with sections ordered
 * by where each group first appears. It also supplies a plain, disabled header cell for each
 * section unless a header generator has been set.
 */
namespace Infragistics
{
    public class RPEditorVisualizationPickerDSH : CPGridViewSingleFieldDynamicColumnDataSourceHelper
    {

        public RPEditorVisualizationPickerDSH(string contextId, CPGridViewColumnDefinition columnDefinition, double targetColumnWidth, double rowHeightAspect, int maxNumberOfColumns) : base(columnDefinition, targetColumnWidth, rowHeightAspect, maxNumberOfColumns)
        {
        }

        protected override void ProcessSections()
        {
            // Both collections are rebuilt on every pass, so sections from earlier data do not
            // linger.
            SectionData.Clear();
            SectionKeys.Clear();

            if (this.Data != null)
            {
                int count = this.Data.Count;
                for (int i = 0; i < count; i++)
                {
                    var item = this.Data[i] as RPVisualizationPickerItem;
                    string category = item.GroupName;

                    // Example: items in groups A, B, A give the keys [A, B]; A holds the first and
                    // third items in their original order.
                    if (!SectionData.ContainsKey(category))
                    {
                        SectionData[category] = new CPList();
                        SectionKeys.Add(category);
                    }

                    (SectionData[category] as CPList).Add(item);
                }
            }
        }

        public override CPGridViewCellBase GetSectionHeaderCell(CPGridView gridView, int section)
        {
            if (SectionHeaderCellGenerator != null)
            {
                return base.GetSectionHeaderCell(gridView, section);
            }
            else
            {
                // Header cells are reused through the "section" identifier. Styling runs only for
                // new cells, but the title is set on every call.
                var cell = gridView.DequeueReusableCellWithIdentifier("section") as CPGridViewItemCell;
                if (cell == null)
                {
                    cell = new CPGridViewItemCell(this.ContextId, CPTheme.ItemGuideStyleMedium, "section");
                    cell.SupportsInteractionOpacity = false;
                    cell.IgnoreDisabledOpacity = true;
                    cell.OverrideFontSize = (float)this.CurrentTheme.FontSizeBody;
                    cell.Font = this.CurrentTheme.MediumFont;
                    cell.SetCornerRadius(0);
                    cell.Disable();
                }

                // The section index maps directly onto SectionKeys, so header titles follow
                // first-appearance order.
                cell.TextLabel.SetText((string)this.SectionKeys[section]);

                //the cells will be keyed off of this and recycle
                cell.Data = null;

                return cell;
            }
        }
    }
}
