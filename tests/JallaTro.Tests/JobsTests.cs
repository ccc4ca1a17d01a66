using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.IO;
using System.IO.Compression;
using System.Linq;
using BMScommon;
using BMScommon.JsonHelper;
using BMScommon.Models.AppsControl;
using BMScommon.SingleSignOn;
using SqlServer.Tests;
using TORSATRAFinHelperCommon;
using Xunit;

// The classes share one static TorsatraSharedData; its set-once initialization must not run in two classes at once.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace JallaTro.Tests
{
    /// <summary>The services the programs call in BMScommon, on the SQL Server stand-in with rows of their own.</summary>
    public class JobsTests : IClassFixture<ServerFixture>, IClassFixture<AppFolderFixture>
    {
        private readonly ServerFixture server;

        public JobsTests(ServerFixture server)
        {
            this.server = server;
        }

        private string Erp(string database, string rows)
        {
            var cs = server.ConnectionString(database);
            SqlScriptsExecutor.GenericExecuteNonQuerySql(new SqlCommand(rows), cs);
            return cs;
        }

        [Fact]
        public void GenericTableFillerSql_FillsTheTableWithTheRowsOfAParameterisedQuery()
        {
            var cs = Erp("JOBS006", "INSERT INTO PART (ID, DESCRIPTION) VALUES ('J6-BOLT', 'Bolt'), ('J6-NUT', 'Nut'), ('J6-CAP', 'Cap')");
            var dt = new DataTable { TableName = "PART" };
            dt.Columns.Add("ID");
            dt.Rows.Add("old row");
            var cmd = new SqlCommand("SELECT ID, DESCRIPTION FROM PART WHERE ID LIKE @ID ORDER BY ID");
            cmd.Parameters.AddWithValue("@ID", "J6-%");

            SqlScriptsExecutor.GenericTableFillerSql(ref dt, cmd, cs);

            Assert.Equal(new[] { "J6-BOLT", "J6-CAP", "J6-NUT" }, dt.Rows.Cast<DataRow>().Select(r => (string)r["ID"]));
            Assert.Equal("Cap", dt.Rows[1]["DESCRIPTION"]);
        }

        [Fact]
        public void GenericExecuteNonQueryAndScalarSql_WriteARowAndReadItBack()
        {
            var cs = server.ConnectionString("JOBS006");
            var insert = new SqlCommand("INSERT INTO sec_user (username) VALUES (@u)");
            insert.Parameters.AddWithValue("@u", "J6-WRITER");

            Assert.Equal(1, SqlScriptsExecutor.GenericExecuteNonQuerySql(insert, cs));
            var count = new SqlCommand("SELECT COUNT(*) FROM sec_user WHERE username = @u");
            count.Parameters.AddWithValue("@u", "J6-WRITER");
            Assert.Equal(1, Convert.ToInt32(SqlScriptsExecutor.GenericExecuteScalarSql(count, cs)));
            Assert.Throws<ApplicationException>(() => SqlScriptsExecutor.GenericExecuteScalarSql(new SqlCommand("SELECT * FROM NO_SUCH_TABLE"), cs));
        }

        [Fact]
        public void RefreshVisualInfo_ReadsCompanyVersionCurrencyAndSitesOfARecentDatabase()
        {
            var info = new VisualInfoAllApps
            {
                ConnectionStringSysadmSql = Erp("JOBS006NEW", "INSERT INTO company (DbVersion, Name) VALUES ('801', 'Jobs Co'); INSERT INTO CompanyParams (currency_, db_version) VALUES ('CAD', '801'); INSERT INTO Site (site_) VALUES ('NORTH'), ('SOUTH')")
            };

            info.RefreshVisualInfo();

            Assert.Equal((801, "Jobs Co", "CAD", ""), (info.DbVersion, info.CompanyName, info.SystemCurrency, info.ManufacturingEntityId));
            Assert.Equal(new[] { "NORTH", "SOUTH" }, info.Sites);
            Assert.Equal(2, info.NumberOfSites);
            Assert.StartsWith("Microsoft SQL Server", info.SqlServerVersion);
        }

        [Fact]
        public void RefreshVisualInfo_ReadsCurrencyAndEntityOfAnOldDatabaseAndNoSites()
        {
            var info = new VisualInfoAllApps
            {
                ConnectionStringSysadmSql = Erp("JOBS006OLD", "INSERT INTO company (DbVersion, Name) VALUES ('app.700', 'Old Co'); INSERT INTO company_params (currency_1, site_1) VALUES ('EUR', 'ENT1'); INSERT INTO Site (site_) VALUES ('ANY')")
            };

            info.RefreshVisualInfo();

            Assert.Equal((700, "EUR", "ENT1"), (info.DbVersion, info.SystemCurrency, info.ManufacturingEntityId));
            Assert.Empty(info.Sites);
        }

        [Fact]
        public void GetAllUsers_ListsTheErpUsersByName()
        {
            var cs = Erp("JOBS006USERS", "INSERT INTO sec_user (username) VALUES ('ZOE'), ('ANN'), ('MAX')");

            Assert.Equal(new[] { "ANN", "MAX", "ZOE" }, new VisualInfoAllApps().GetAllUsers(cs));
        }

        [Fact]
        public void FinHelperCommon_ReadsTheSitesPeriodsAndTheAccountBalanceAtTheEndOfAPeriod()
        {
            var cs = Erp("JOBS006GL", @"INSERT INTO ACCOUNT_PERIOD (ACCT_YEAR, ACCT_PERIOD, STATUS, BEGIN_DATE, END_DATE, SITE_ID) VALUES
 (2024, 1, 'C', '2024-01-01', '2024-01-31', 'S1'), (2024, 2, 'O', '2024-02-01', '2024-02-29', 'S1'), (2024, 3, 'O', '2024-03-01', '2024-03-31', 'S1'), (2024, 1, 'O', '2024-01-01', '2024-01-31', 'S2');
INSERT INTO ACCOUNT_BALANCE (ACCOUNT_ID, ACCT_YEAR, ACCT_PERIOD, CURRENCY_ID, SITE_ID, DEBIT_AMOUNT, CREDIT_AMOUNT) VALUES
 ('1200', 2024, 1, 'USD', 'S1', 100, 20), ('1200', 2024, 2, 'USD', 'S1', 50, 0), ('1200', 2024, 3, 'USD', 'S1', 1000, 0),
 ('1200', 2024, 1, 'CAD', 'S1', 9, 0), ('1300', 2024, 1, 'USD', 'S1', 9, 0), ('1200', 2024, 1, 'USD', 'S2', 7, 0)");
            var fin = new FinHelperCommon { oVisualInfoAllApps = new VisualInfoAllApps { DbVersion = 801, ConnectionStringSysadmSql = cs } };

            var periods = fin.GetAccountingPeriods("S1");

            Assert.Equal(new[] { 3, 2, 1 }, periods.Rows.Cast<DataRow>().Select(r => Convert.ToInt32(r["ACCT_PERIOD"])));
            Assert.Equal("C", periods.Rows[2]["oSTATUS"]);
            Assert.Equal(130m, fin.GetAccountBalanceValue("1200", new DateTime(2024, 2, 15), "S1", "USD", ""));
            Assert.Equal(0m, fin.GetAccountBalanceValue("9999", new DateTime(2024, 2, 15), "S1", "USD", ""));
        }

        [Fact]
        public void XmlFiles_AreSavedPlainAndLoadedBack()
        {
            var file = Path.Combine(Path.GetTempPath(), "JallaTroJobs_" + Guid.NewGuid().ToString("N"), "mappings.xml");
            var mappings = new List<SSOMapping> { new SSOMapping { NetworkLogin = "DOMAIN\\zoe", VisualUserId = "ZOE" } };

            SharedXmlSerializerUtility.SaveToXml(file, mappings);

            Assert.Contains("ZOE", File.ReadAllText(file));
            Assert.Equal("DOMAIN\\zoe", SharedXmlSerializerUtility.LoadFromXml<List<SSOMapping>>(file).Single().NetworkLogin);
            Assert.Throws<Exception>(() => SharedXmlSerializerUtility.LoadFromXml<List<SSOMapping>>(file + ".missing"));
        }

        [Fact]
        public void JsonFiles_AreLoadedIntoObjects()
        {
            var file = Path.Combine(Path.GetTempPath(), "JallaTroJobs_" + Guid.NewGuid().ToString("N") + ".json");
            File.WriteAllText(file, "[{\"Id\":3,\"AppName\":\"Inv\",\"Version\":\"2.1\",\"ChangesSummary\":\"Faster\"}]");

            var notes = SharedJsonSerializerUtility.LoadFromJson<List<AppReleaseNote>>(file);

            Assert.Equal(("Inv", "2.1", "Faster"), (notes.Single().AppName, notes.Single().Version, notes.Single().ChangesSummary));
            Assert.Throws<Exception>(() => SharedJsonSerializerUtility.LoadFromJson<List<AppReleaseNote>>(file + ".missing"));
        }

        [Fact]
        public void RemoveSpecialCharacters_LeavesANameFitForAFolder()
        {
#pragma warning disable CS0612
            Assert.Equal("ACMEToolsInc.US", StringOperations.RemoveSpecialCharacters("ACME Tools/Inc. (US)"));
#pragma warning restore CS0612
        }

        [Fact]
        public void UserPreferencesFolder_IsPerUserOrSharedWhenNoOneIsLoggedIn()
        {
            var user = TorsatraSharedData.CurrentUser;
            try
            {
                TorsatraSharedData.CurrentUser = "test user";
                Assert.Equal(TorsatraSharedData.UserPreferencesFolder + @"\BmsUserPreferences_Test User", TorsatraSharedData.GetCurrentUserPreferencesFolder());
                TorsatraSharedData.CurrentUser = " ";
                Assert.Equal(TorsatraSharedData.UserPreferencesFolder + @"\BmsOthersNotLoggedInUserPreferences", TorsatraSharedData.GetCurrentUserPreferencesFolder());
            }
            finally
            {
                TorsatraSharedData.CurrentUser = user;
            }
        }

        [Fact]
        public void LogToFile_AppendsTheMessageToTheErrorLog()
        {
            TorsatraSharedData.LOG_TO_FILE("J6 first");
            TorsatraSharedData.LOG_TO_FILE("J6 second");

            var log = File.ReadAllText(Path.Combine(TorsatraSharedData.ObfuscatedFolder, "BmsErrors.txt"));
            Assert.True(log.IndexOf("J6 first") < log.IndexOf("J6 second"));
        }

        [Fact]
        public async System.Threading.Tasks.Task BackupBmsConfigDb_ZipsTheConfigDbOnceAWeek()
        {
            await TorsatraSharedData.BackupBmsConfigDb();
            await TorsatraSharedData.BackupBmsConfigDb();

            var zip = Directory.GetFiles(TorsatraSharedData.ConfigFilesBackupsFolder, "BmsConfigDb__SNAPSHOT__*.zip").Single();
            using (var archive = ZipFile.OpenRead(zip))
                Assert.Equal("BmsConfigDb.db", archive.Entries.Single().Name);
        }
    }
}
