/*
 * Grid column definition that tags each cell it hands out with an accessibility name whenever a
 * prefix is set; with no prefix, cells pass through unchanged.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.IO;
using Infragistics.ReportPlus.Model;


namespace Infragistics
{
    /// <summary>
    /// A object that defines a column in the grid, containing all specific parameters for that column.
    /// </summary>
    public class RPGridViewColumnDefinition : CPGridViewColumnDefinition
    {
        public RPGridViewColumnDefinition(string contextId) : base(contextId, null, null)
        {

        }

        public RPGridViewColumnDefinition(string contextId, CPGridViewCellSetupDelegate setupCellDelegate, CreateNewCellBlock createNewCellBlock) : base(contextId, setupCellDelegate, createNewCellBlock)
        {

        }

        public string AccesibilityNamePrefix { get; set; }

        /// <summary>
        /// Returns the default grid view cell type
        /// </summary>
        public override CPGridViewCellBase GetCell(CPGridView gridView, CPCellPath path, CPGridViewDatasourceHelper dsh)
        {
            // The base definition supplies the cell; this override only names it.
            CPGridViewCellBase cell = base.GetCell(gridView, path, dsh);
            if(AccesibilityNamePrefix != null)
            {
                if(cell is RPEditorFieldCell)
                {
                    // Editor field cells are named after their field, so the cast requires the
                    // cell's Data to be that wrapper.
                    RPEditorTabularFieldWrapper wrapper = (RPEditorTabularFieldWrapper)cell.Data;
                    cell.SetAccessibilityName(AccesibilityNamePrefix, wrapper.Name);
                }
                else
                {
                    // Other cells get the prefix plus "_RSC_", followed by row, section and column
                    // joined by underscores; for row 3, section 0 and column 2 the suffix is
                    // "3_0_2".
                    cell.SetAccessibilityName(AccesibilityNamePrefix + "_RSC_", path.RowIndex.ToString()  + "_" + path.SectionIndex +"_" + path.ColumnIndex);
                }
            }

            return cell;
        }

    }
}
