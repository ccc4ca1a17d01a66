using System;
using System.Data;
using System.Linq;
using Infragistics.Win.UltraWinGrid;
using QuaveTra.Utilities;
using Reveal.Sdk;
using Reveal.Sdk.Data;
using Xunit;

namespace QuaveTra.Tests
{
    /// <summary>The grid-to-dashboard data feed that 010 registers as the dashboard engine's data provider.</summary>
    public class JobsTests
    {
        [Fact]
        public void UltraGridDataProvider_FeedsTheGridsFilteredRowsWithTypedColumnsAndFilledNulls()
        {
            var table = new DataTable();
            table.Columns.Add("TASK", typeof(string));
            table.Columns.Add("HOURS", typeof(decimal));
            table.Columns.Add("DUE", typeof(DateTime));
            table.Rows.Add("Close GL", 2.5m, new DateTime(2024, 5, 31));
            table.Rows.Add("Accrue", DBNull.Value, DBNull.Value);
            table.Rows.Add("Skip me", 1m, new DateTime(2024, 5, 1));
            using (var grid = new UltraGrid { DataSource = table })
            {
                grid.DisplayLayout.Bands[0].Columns["HOURS"].Header.Caption = "Hours";
                grid.DisplayLayout.Bands[0].ColumnFilters["TASK"].FilterConditions.Add(FilterComparisionOperator.NotEquals, "Skip me");

                var data = (RVInMemoryData)new UltraGridDataProvider { MyUltraGrid = grid }.GetData(null).Result;

                Assert.Equal(new[] { ("TASK", RVSchemaColumnType.Text), ("HOURS", RVSchemaColumnType.Number), ("DUE", RVSchemaColumnType.Date) }, data.GetSchema().Select(c => (c.Name, c.Type)));
                Assert.Equal("Hours", data.GetSchema().ElementAt(1).Label);
                var rows = data.GetData().Select(r => r.ToArray()).ToList();
                Assert.Equal(new object[] { "Close GL", 2.5m, new DateTime(2024, 5, 31) }, rows[0]);
                Assert.Equal(new object[] { "Accrue", 0, "1/1/1900" }, rows[1]);
                Assert.Equal(2, rows.Count);
            }
        }
    }
}
