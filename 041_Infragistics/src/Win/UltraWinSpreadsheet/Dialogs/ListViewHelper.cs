/*
 * Fills a details-view ListView with one row per SpreadsheetDialogFormat, showing its preview text
 * in its HTML color and keeping the format object in the item's Tag. The other two methods depend
 * on that Tag, so AddFormatInfoItemsFromList must run first.
 */
using Infragistics.Controls.Grids.Core.Dialogs;
using System.Windows.Forms;
using System.Drawing;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinSpreadsheet.Dialogs
{
    static class ListViewHelper
    {
        #region internal static methods

        internal static void AddFormatInfoItemsFromList(ListView listView, List<SpreadsheetDialogFormat> formatList)
        {
            listView.Items.Clear();
            listView.Columns.Clear();

            // Hide the list view's header
            var column = new ColumnHeader();
            column.Text = "";
            // A single blank column nearly as wide as the control holds the rows, and with
            // HeaderStyle set to None no header shows.
            column.Width = listView.Width - 4;
            listView.Columns.Add(column);
            listView.HeaderStyle = ColumnHeaderStyle.None;
            listView.View = View.Details;

            foreach (var format in formatList)
            {
                var listViewItem = new ListViewItem();
                listViewItem.Text = format.PreviewText;
                listViewItem.ForeColor = ColorTranslator.FromHtml(format.Color);
                listViewItem.Tag = format;
                listView.Items.Add(listViewItem);
            }            
        }

        internal static void UpdateFormatInfoListItems(ListView listView, List<SpreadsheetDialogFormat> formatList)
        {
            // Refreshes each item in place from its tagged format, so item order and selection are
            // kept.
            foreach (ListViewItem item in listView.Items)
            {
                var format = item.Tag as SpreadsheetDialogFormat;
                item.Text = format.PreviewText;
                item.ForeColor = ColorTranslator.FromHtml(format.Color);
            }
        }

        internal static void SelectFormatInfoInListView(ListView listView, SpreadsheetDialogFormat format)
        {
            foreach (ListViewItem item in listView.Items)
            {
                // Compares by reference, so only the same format instance that was added matches;
                // the first match is selected and scrolled into view, and with no match nothing
                // changes.
                if (item.Tag == format)
                {
                    item.Selected = true;
                    item.EnsureVisible();
                    return;
                }
            }
        }

        #endregion // internal static methods
    }
}
