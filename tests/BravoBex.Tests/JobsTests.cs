using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using BMScommon;
using BravoBex.LogicExtender;
using Xunit;

namespace BravoBex.Tests
{
    /// <summary>The program's folders and config database, set up once per process as the programs do.</summary>
    public class ConfigDbFixture
    {
        public ConfigDbFixture()
        {
            TorsatraSharedData.InitializeFoldersAndConfigDb("BravoBexTests", Path.Combine(Path.GetTempPath(), "BravoBexTests_" + Guid.NewGuid().ToString("N")));
        }
    }

    /// <summary>The logic extender's queries of a grid, kept in the config database (008's FLogicExtenderForGridsCommon saves and deletes them).</summary>
    public class JobsTests : IClassFixture<ConfigDbFixture>
    {
        [Fact]
        public void ExtendedQueriesForGrid_AreSavedPerGridInColumnOrderUpdatedAndDeleted()
        {
            var grid = "DGV_" + Guid.NewGuid().ToString("N");
            var queries = new ExtendedQueriesForGrid();
            queries.LoadFromSqlite(grid);
            Assert.Empty(queries.Queries);
            queries.Queries.Add(new ExtendedQueryForGrid { GridName = grid, StartingColumnPosition = 120, Query = "SELECT 2", BackGroundColor = System.Drawing.Color.Gold });
            queries.Queries.Add(new ExtendedQueryForGrid { GridName = grid, Query = "SELECT 1", IsActive = false });
            queries.Queries.Add(new ExtendedQueryForGrid { GridName = grid + "_OTHER", Query = "SELECT 3" });
            queries.SaveToSqlite();

            var loaded = new ExtendedQueriesForGrid();
            loaded.LoadFromSqlite(grid);
            Assert.Equal(new[] { ("SELECT 1", 100, false), ("SELECT 2", 120, true) }, loaded.Queries.Select(q => (q.Query, q.StartingColumnPosition, q.IsActive)));
            Assert.Equal(System.Drawing.Color.Gold.ToArgb(), loaded.Queries[1].BackGroundColor.ToArgb());

            loaded.Queries[0].Query = "SELECT 10";
            loaded.SaveToSqlite();
            loaded.DeleteFromSqlite(new List<int> { loaded.Queries[1].Id });
            loaded.LoadFromSqlite(grid);
            Assert.Equal(new[] { "SELECT 10" }, loaded.Queries.Select(q => q.Query));
        }
    }
}
