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
    }
}
