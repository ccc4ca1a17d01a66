using System;
using System.IO;
using System.Linq;
using BMScommon;
using BMScommon.JsonHelper;
using CydaLin.LogicOnly.LogicExtender;
using Xunit;

namespace CydaLin.Tests
{
    /// <summary>
    /// The Admin tab's logic extender queries, saved and loaded as UcGoXamWo3 does it (the WPF
    /// screen itself, the node styles and the diagram builders use WPF types, which Mono lacks).
    /// </summary>
    public class LogicExtenderQueriesTests
    {
        private readonly string folder = Path.Combine(Path.GetTempPath(), "CydaLinTests_" + Guid.NewGuid().ToString("N"), "BmsDiagram");

        [Fact]
        public void SavedQueries_LoadBackFromThePlainAndTheEncryptedFile()
        {
            var queries = new LogicExtenderQueriesList
            {
                new LogicExtenderQuery { SqlScript = "SELECT QTY_ON_HAND FROM PART WHERE ID = @PART_ID" },
                new LogicExtenderQuery { SqlScript = "SELECT STATUS FROM WORK_ORDER WHERE BASE_ID = @WORKORDER_BASE_ID" }
            };
            var plainFile = Path.Combine(folder, "DiagExtQueries.leq");
            var encryptedFile = Path.Combine(folder, "DiagExtQueries_e.leq");

            SharedXmlSerializerUtility.SaveToXml(plainFile, queries);
            SharedXmlSerializerUtility.SaveToEncryptedFile(encryptedFile, queries);

            var scripts = queries.Select(q => q.SqlScript).ToList();
            Assert.Equal(scripts, SharedXmlSerializerUtility.LoadFromXml<LogicExtenderQueriesList>(plainFile).Select(q => q.SqlScript));
            Assert.Equal(scripts, SharedXmlSerializerUtility.LoadFromEncryptedXml<LogicExtenderQueriesList>(encryptedFile).Select(q => q.SqlScript));
            Assert.DoesNotContain("WORK_ORDER", File.ReadAllText(encryptedFile));
        }

        [Fact]
        public void QueriesFromAJsonFile_AreLoaded()
        {
            var jsonFile = Path.Combine(folder, "DiagExtQueries.json");
            Directory.CreateDirectory(folder);
            File.WriteAllText(jsonFile, "[{\"SqlScript\":\"SELECT DESCRIPTION FROM PART WHERE ID = @PART_ID\"}]");

            var queries = SharedJsonSerializerUtility.LoadFromJson<LogicExtenderQueriesList>(jsonFile);

            Assert.Equal("SELECT DESCRIPTION FROM PART WHERE ID = @PART_ID", Assert.Single(queries).SqlScript);
        }
    }
}
