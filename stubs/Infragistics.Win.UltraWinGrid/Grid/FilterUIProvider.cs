// Stands in for Infragistics.Win.SupportDialogs.FilterUIProvider.UltraGridFilterUIProvider: the grid's column filter, a drop-down of the column's values to check.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Infragistics.Win.UltraWinGrid;

namespace Infragistics.Win.SupportDialogs.FilterUIProvider
{
    public class UltraGridFilterUIProvider : Component
    {
        public UltraGridFilterUIProvider() { }
        public UltraGridFilterUIProvider(IContainer container) { container?.Add(this); }
    }
}

namespace Infragistics.Win.UltraWinGrid
{
    /// <summary>Shows the filter drop-down of a column: its distinct values with check boxes; the checked ones pass.</summary>
    internal static class UltraGridFilterUIProviderHost
    {
        internal static void ShowFilter(UltraGrid grid, UltraGridColumn column, Point screenLocation)
        {
            var band = column.Band;
            var filter = band.ColumnFilters[column.Key];
            var current = filter.FilterConditions.Where(c => c.ComparisionOperator == FilterComparisionOperator.Equals).Select(c => column.GetText(c.CompareValue)).ToList();
            var all = grid.DataRowsUnfiltered(column).GroupBy(v => column.GetText(v)).OrderBy(g => g.Key).Select(g => g.First()).ToList();

            var list = new CheckedListBox { CheckOnClick = true, Width = 220, Height = Math.Min(300, 20 + all.Count * 18), IntegralHeight = false };
            foreach (var v in all) list.Items.Add(new FilterValue(v, column.GetText(v)), current.Count == 0 || current.Contains(column.GetText(v)));
            var ok = new Button { Text = "OK", Width = 70 };
            var clear = new Button { Text = "(All)", Width = 70 };
            var panel = new FlowLayoutPanel { FlowDirection = FlowDirection.LeftToRight, Width = 220, Height = 32 };
            panel.Controls.Add(ok); panel.Controls.Add(clear);
            var host = new Panel { Width = 224, Height = list.Height + 36 };
            list.Dock = DockStyle.Top; panel.Dock = DockStyle.Bottom;
            host.Controls.Add(list); host.Controls.Add(panel);
            var drop = new ToolStripDropDown { Padding = Padding.Empty };
            drop.Items.Add(new ToolStripControlHost(host) { AutoSize = false, Size = host.Size, Margin = Padding.Empty, Padding = Padding.Empty });
            ok.Click += (s, e) =>
            {
                drop.Close();
                filter.FilterConditions.ClearSilently();
                if (list.CheckedItems.Count < list.Items.Count)
                {
                    filter.LogicalOperator = FilterLogicalOperator.Or;
                    foreach (FilterValue fv in list.CheckedItems) filter.FilterConditions.AddSilently(new FilterCondition(FilterComparisionOperator.Equals, fv.Value));
                    if (list.CheckedItems.Count == 0) filter.FilterConditions.AddSilently(new FilterCondition(FilterComparisionOperator.Equals, new object()));
                }
                grid.ApplyFilter(column, filter);
            };
            clear.Click += (s, e) => { drop.Close(); filter.FilterConditions.ClearSilently(); grid.ApplyFilter(column, filter); };
            drop.Show(screenLocation);
        }

        private sealed class FilterValue
        {
            internal FilterValue(object value, string text) { Value = value; Text = text; }
            internal object Value { get; }
            private string Text { get; }
            public override string ToString() { return Text.Length == 0 ? "(Blanks)" : Text; }
        }
    }
}
