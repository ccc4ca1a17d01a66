using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.IO;
using BMScommon;
using BMScommon.SingleSignOn;
using Dapper;
using Xunit;

namespace JallaTro.Tests
{
    /// <summary>The program's folders and config database, set up once per process as the programs do.</summary>
    public class AppFolderFixture
    {
        public AppFolderFixture()
        {
            var folder = Path.Combine(Path.GetTempPath(), "JallaTroTests_" + Guid.NewGuid().ToString("N"));
            TorsatraSharedData.InitializeFoldersAndConfigDb("JallaTroTests", folder);
        }
    }

    public class SharedDataTests : IClassFixture<AppFolderFixture>
    {
        [Fact]
        public void InitializeFoldersAndConfigDb_CreatesFoldersAndAConfigDbThatBothNamesShare()
        {
            Assert.True(TorsatraSharedData.IsBmsSharedDataAlreadyInitialized);
            Assert.True(Directory.Exists(TorsatraSharedData.StandardModulesFolder));
            Assert.True(Directory.Exists(TorsatraSharedData.GridLayoutsFolder));
            Assert.True(Directory.Exists(TorsatraSharedData.RevealDashboardsTorsatraTemplatesFolder));
            Assert.Same(TorsatraSharedData.BmsConfigDbConnection, TorsatraSharedData.TorsatraConfigDbConnection);

            var db = TorsatraSharedData.TorsatraConfigDbConnection;
            db.Open();
            try
            {
                db.Execute("CREATE TABLE IF NOT EXISTS EmailsSettings (Id INTEGER PRIMARY KEY, Smtp TEXT)");
                db.Execute("INSERT INTO EmailsSettings (Smtp) VALUES (@smtp)", new { smtp = "mail.test" });
                Assert.Equal("mail.test", db.ExecuteScalar<string>("SELECT Smtp FROM EmailsSettings"));
            }
            finally
            {
                db.Close();
            }
            Assert.True(File.Exists(Path.Combine(TorsatraSharedData.ConfigFilesFolder, "BmsConfigDb.db")));
        }

        [Fact]
        public void SingleSignOnMappings_AreSavedEncryptedWithABackupAndReadBack()
        {
            var sso = new SSO();
            sso.SSOMappings.Add(new SSOMapping { NetworkLogin = "DOMAIN\\ann", VisualUserId = "ANN" });
            sso.SSOMappings.Add(new SSOMapping { NetworkLogin = "DOMAIN\\bob", VisualUserId = "BOB" });
            Assert.False(sso.HasDuplicatedNetworkLogins());

            Assert.True(sso.Save());

            Assert.DoesNotContain("ANN", File.ReadAllText(TorsatraSharedData.SingleSignOnFilePath));
            Assert.NotEmpty(Directory.GetFiles(TorsatraSharedData.SSOFilesBackupFolder));
            var loaded = new SSO().Load();
            Assert.Equal(new[] { "ANN", "BOB" }, loaded.SSOMappings.ConvertAll(m => m.VisualUserId));

            loaded.SSOMappings.Add(new SSOMapping { NetworkLogin = "DOMAIN\\ann", VisualUserId = "ANN2" });
            Assert.True(loaded.HasDuplicatedNetworkLogins());
        }

        [Fact]
        public void GenericTableFillerSql_RejectsADataChangingStatementAndLeavesTheTable()
        {
            var dt = new DataTable();
            dt.Columns.Add("A");
            dt.Rows.Add("kept");
            var cmd = new SqlCommand("SELECT * FROM PART; DROP TABLE PART");

            var ex = Assert.Throws<ApplicationException>(() => SqlScriptsExecutor.GenericTableFillerSql(ref dt, cmd, "Data Source=127.0.0.1,1"));

            Assert.Contains("DROP", ex.Message);
            Assert.Single(dt.Rows);
            foreach (var sql in new[] { "truncate table PART", "ALTER TABLE PART ADD X int", "exec sp_rename 'PART', 'OLD_PART'", "Create Table X (A int)" })
                Assert.EndsWith(" is not allowed check your query again", Assert.Throws<ApplicationException>(() => SqlScriptsExecutor.GenericTableFillerSql(ref dt, new SqlCommand(sql), "Data Source=127.0.0.1,1")).Message);
            Assert.StartsWith("TRUNCATE", Assert.Throws<ApplicationException>(() => SqlScriptsExecutor.GenericTableFillerSqlWithDataReader2024(ref dt, new SqlCommand("truncate table PART"), "Data Source=127.0.0.1,1", true)).Message);
        }
    }
}
