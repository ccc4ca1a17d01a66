/*
 * Edits a table inside a PowerPoint graphic frame through the Open XML SDK, using existing cells
 * and columns as templates. A typical build clears the grid and rows, adds cloned grid columns
 * with new widths, then for each row calls StartRow, AddRowCell once per cell, and EndRow.
 * StartRow and EndRow share the current row and cell template, so AddRowCell works only between
 * them.
 */
using System.Linq;
using DocumentFormat.OpenXml;
using DocumentFormat.OpenXml.Drawing;
using DocumentFormat.OpenXml.Presentation;

namespace Infragistics.ReportPlus.DataLayer.PowerPoint
{
    public class PptxTable
    {
        private GraphicFrame _graphicFrame;

        public PptxTable(GraphicFrame graphicFrame)
        {
            _graphicFrame = graphicFrame;
        }

        private TableRow _currentRow;
        private TableCell _currentCellTemplate;


        /// <summary>
        /// Looked up again on every access instead of being cached.
        /// </summary>
        public Table Table => _graphicFrame.Graphic.GraphicData.GetFirstChild<Table>();

        public long GetWidth()
        {
            long totalWidth = 0;

            foreach ( var gridColumn in Table.TableGrid.Descendants<GridColumn>())
            {
                // Column widths are in EMUs, so the total is also in EMUs.
                totalWidth += (long)gridColumn.Width;
            }

            return totalWidth;
        }

        public void RemoveAllColumns()
        {
            // Removes every child of the grid, not only GridColumn elements.
            Table.TableGrid.RemoveAllChildren();
        }
        public void RemoveAllRows()
        {
            this.Table.RemoveAllChildren<TableRow>();
        }

        public GridColumn GetFirstColumn()
        {
            return Table.TableGrid.GetFirstChild<GridColumn>();
        }

        public TableRow GetRowAtIndex(int index)
        {
            var rows = Table.Descendants<TableRow>();
            // ElementAt throws when the index is past the last row.
            return rows.ElementAt(index);
        }

        /// <summary>
        /// Adds a cloned column to the table.
        /// </summary>
        /// <param name="width">Width of the new column</param>
        /// <param name="template">Template column to clone</param>
        public void AddColumn(long width, GridColumn template)
        {
            var clone = (GridColumn)template.Clone();
            clone.Width = width;
            Table.TableGrid.AppendChild(clone);
        }

        public void StartRow(TableRow template)
        {
            // Only the height is copied from the template. The cells are clones of its first cell,
            // so every cell in the row takes that cell's formatting.
            _currentRow = new TableRow();
            _currentRow.Height = template.Height;
            _currentCellTemplate =  template.GetFirstChild<TableCell>();

        }

        public void AddRowCell(string data, TextAlignmentTypeValues alignment)
        {
            var cell = (TableCell)_currentCellTemplate.Clone();
            // Only the first Text element gets the data; the template cell must contain a Text and
            // a Paragraph, or First throws.
            cell.Descendants<Text>().First().Text = data;

            var paragraph = cell.Descendants<Paragraph>().First();

            if(paragraph.ParagraphProperties == null)
            {
                paragraph.ParagraphProperties = new ParagraphProperties();
            }

            paragraph.ParagraphProperties.Alignment = alignment;

            _currentRow.Append(cell);
        }

        public void EndRow()
        {
            // The row is appended after any existing rows. Clearing the fields means AddRowCell
            // fails until the next StartRow.
            Table.Append(_currentRow);
            _currentRow = null;
            _currentCellTemplate = null;
        }
    }
}
