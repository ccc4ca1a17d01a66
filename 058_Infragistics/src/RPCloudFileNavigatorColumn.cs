/*
 * Defines the grid column used to list cloud files and folders, handing the grid one checkbox cell
 * per row. GetCell resolves the row's CloudFile from the data source helper. It reuses a cell from
 * the grid's "folder" pool or builds a new one, registers the cell with the grid, and attaches the
 * column's setup delegate and the file. It then labels the cell for accessibility according to
 * whether the entry is a folder or a file.
 */
using TorraRix;
using Infragistics.Controls;
using Infragistics.Controls.Primitives;
using Infragistics.Controls.Layouts;
using Infragistics.Controls.Layouts.Primitives;
using Infragistics.Controls.Interactions.Primitives;
using Infragistics.Controls.Interactions;
using System.Windows;

namespace Infragistics
{
	public class RPCloudFileNavigatorColumn : CPGridViewColumnDefinition
    {
        private bool _isRepo;
        private bool _isPickerView;
        private string _sizingGuide;

        public bool AlwaysUseSmallDashboardCell { get; set; }

        public RPCloudFileNavigatorColumn(string contextId, CPGridViewCellSetupDelegate setupCellDelegate, bool isRepo, bool isPickerView, string sizingGuide)
            : base(contextId, setupCellDelegate, null)
        {
            _isRepo = isRepo;
            _isPickerView = isPickerView;
            _sizingGuide = sizingGuide;

        }

        /// <summary>
        /// Large only when the theme does not treat gridWidth as a small area and
        /// AlwaysUseSmallDashboardCell is false; setting the flag forces false for every width.
        /// </summary>
        public bool IsLargeView(double gridWidth)
        {
            return !CurrentTheme.IsSmallArea(gridWidth) && !this.AlwaysUseSmallDashboardCell;
        }

        public override CPGridViewCellBase GetCell(CPGridView gridView, CPCellPath path, CPGridViewDatasourceHelper dsh)
        {
            CPGridViewItemCellBase fileCell;

            CloudFile file = (CloudFile)dsh.ResolveDataObjectForRow(path);

            // Files and folders share the one "folder" reuse identifier, so a single pool serves
            // every row; a new cell with the large item guide style is made only when the pool is
            // empty.
            fileCell = (CPGridViewItemCheckBoxCell)gridView.DequeueReusableCellWithIdentifier("folder");
            if (fileCell == null)
            {
                fileCell = new CPGridViewItemCheckBoxCell(this.ContextId, CPTheme.ItemGuideStyleLarge, "folder");
            }

            // Shadow hiding and registration run for reused cells as well as new ones.
            fileCell.HideShadow();
            gridView.RegisterChildElementInContainer(fileCell,false);

            fileCell.GridView = gridView;
            fileCell.SetupCellDelegate = this.SetupCellDelegate;
            fileCell.Data = file;

            // Runs on every call because a reused cell still carries the previous row's
            // accessibility names.
            UpdateCellAccessibilityName(file, fileCell);

            return fileCell;
        }

        /// <summary>
        /// Folders get the folder prefix and, when the cell is an overflow cell, a matching name on
        /// its overflow control as well; files get only the cell name.
        /// </summary>
        public void UpdateCellAccessibilityName(CloudFile file, CPGridViewCellBase cell)
        {
            if (file.IsFolder)
            {
                UIUtility.SetAccessibilityName(cell, "cell_CloudFile_Folder_", file.Name);
                if (cell is CPGridViewItemOverflowCell)
                {
                    ((CPGridViewItemOverflowCell)cell).SetOverflowAccessibilityName("overflow_File_Folder_", file.Name);
                }
            }
            else
            {
                UIUtility.SetAccessibilityName(cell, "cell_CloudFile_File_", file.Name);
            }
        }
    }
}
