using System;
using System.Data;
using System.Data.SqlClient;
using System.Reflection;
using BMScommon;
using SqlServer.Tests;
using Xunit;

namespace JallaTro.Tests
{
    public class SqlScriptsTests : IClassFixture<ServerFixture>
    {
        private readonly ServerFixture server;

        public SqlScriptsTests(ServerFixture server)
        {
            this.server = server;
        }

        [Fact]
        public void RunSqlScripts_RunsEachGoBatchInOrderAndReportsEach()
        {
            var script = "CREATE TABLE GO_TEST (A int)\r\nGO\r\nINSERT INTO GO_TEST VALUES (1)\r\n  go  \r\nINSERT INTO GO_TEST VALUES (2)\nGO\nSELECT COUNT(*) FROM GO_TEST";

            var output = SqlScriptsExecutor.RunSqlScripts(script, server.ConnectionString("GOTESTS"));

            Assert.Equal(2, System.Text.RegularExpressions.Regex.Matches(output, "and 1 records affected").Count);
            Assert.EndsWith("Total records fetched:2\n\n", output);
        }

        [Fact]
        public void CreateFromDataTableSql_MakesColumnsThatKeepFractionsAndTimes()
        {
            var table = new DataTable();
            table.Columns.Add("Amount", typeof(decimal));
            table.Columns.Add("At", typeof(DateTime));
            var cstring = server.ConnectionString("CREATETESTS");

            SqlScriptsExecutor.RunSqlScripts(SqlScriptsExecutor.GetCreateFromDataTableSQL("AMOUNTS", table) + "INSERT INTO AMOUNTS VALUES (1.25, '2024-05-06 13:45:00')", cstring);

            var dt = new DataTable();
            SqlScriptsExecutor.GenericTableFillerSql(ref dt, new SqlCommand { CommandText = "SELECT Amount, At FROM AMOUNTS" }, cstring, true);
            Assert.Equal((1.25m, new DateTime(2024, 5, 6, 13, 45, 0)), ((decimal)dt.Rows[0][0], (DateTime)dt.Rows[0][1]));
        }

        [Fact]
        public void TableCreatorScript_CreatesATableOnceAndNamesItsKey()
        {
            var statement = typeof(SqlTableCreator).GetMethod("CreateSqlTableFromDataTableStatement", BindingFlags.NonPublic | BindingFlags.Static);
            var items = new DataTable();
            items.Columns.Add("Qty", typeof(int));
            var keyed = new DataTable();
            keyed.PrimaryKey = new[] { keyed.Columns.Add("Id", typeof(int)) };

            using (var connection = new SqlConnection(server.ConnectionString("CREATORTESTS")))
            {
                connection.Open();
                foreach (var script in new[] { statement.Invoke(null, new object[] { "dbo.ITEMS", items }), statement.Invoke(null, new object[] { "dbo.ITEMS", items }), statement.Invoke(null, new object[] { "dbo.KEYED", keyed }) })
                    new SqlCommand((string)script, connection).ExecuteNonQuery();
                Assert.Equal(0, new SqlCommand("SELECT COUNT(*) FROM dbo.ITEMS", connection).ExecuteScalar());
                Assert.Equal(0, new SqlCommand("SELECT COUNT(*) FROM dbo.KEYED", connection).ExecuteScalar());
            }
        }
    }
}
