using System;
using System.Data;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using SqlServer.Tests;
using VelviDex.CommonRoutines;
using VelviDex.Settings;
using Xunit;

namespace VelviDex.Tests
{
    /// <summary>The settings save and the ERP look-ups that 003 calls, on the SQL Server stand-in with rows of their own.</summary>
    public class JobsTests : IClassFixture<ServerFixture>
    {
        private readonly ServerFixture server;

        public JobsTests(ServerFixture server)
        {
            this.server = server;
        }

        private string Erp(string database, string rows)
        {
            var cs = server.ConnectionString(database);
            using (var c = new SqlConnection(cs))
            {
                c.Open();
                new SqlCommand(rows, c).ExecuteNonQuery();
            }
            return cs;
        }

        [Fact]
        public void SaveToEncryptedFile_StoresTheSettingsWithTheCompanyVersionAndActiveSitesReadFromTheErp()
        {
            Erp("JOBS012", "INSERT INTO APPLICATION_GLOBAL (ACTIVATION_KEY, DBVERSION, COMPANY_NAME) VALUES ('PIR12345XY', '9.0.0', 'Paper Co'); INSERT INTO SITE (ID, STATUS) VALUES ('WEST', 'A'), ('EAST', 'A'), ('OLD', 'I')");
            var file = Path.Combine(Path.GetTempPath(), "VelviDexJobs_" + Guid.NewGuid().ToString("N"), "config2.xml");
            Directory.CreateDirectory(Path.GetDirectoryName(file));
            var settings = new AppSettingsCollections(@"C:\App");
            settings.MainAppSettings.ConfigEncryptedFilePath = file;
            settings.MainAppSettings.SqlServerName = "127.0.0.1," + server.Port;
            settings.MainAppSettings.SqlDatabaseName = "JOBS012";
            settings.MainAppSettingsNotInGrid.SysadmPassword = "SYSADM";

            settings.SaveToEncryptedFile(false);

            Assert.DoesNotContain("Paper Co", File.ReadAllText(file));
            var loaded = new AppSettingsCollections(@"C:\App");
            loaded.MainAppSettings.ConfigEncryptedFilePath = file;
            loaded.LoadFromEncryptedXml();
            Assert.Equal(("Paper Co", 900, "PIR12345"), (loaded.MainAppSettingsNotInGrid.CompanyName, loaded.MainAppSettingsNotInGrid.DbVersion, loaded.MainAppSettingsNotInGrid.PIR));
            Assert.Equal(new[] { "EAST", "WEST" }, loaded.MainAppSettingsNotInGrid.Sites);
            Assert.Contains("Initial Catalog=JOBS012", loaded.ConnectionStringSysadmSql);
        }

        [Fact]
        public void GetEmailsForCustomersBySiteAfter900_JoinsTheDocumentContactsOfEachCustomerAndSite()
        {
            var cs = Erp("JOBS012MAIL", @"INSERT INTO CUSTOMER (ID, CONTACT_EMAIL) VALUES ('J12-C1', 'ap@one.test'), ('J12-C2', 'ap@two.test');
INSERT INTO CUSTOMER_CONTACT (CUSTOMER_ID, CONTACT_NO, CONTACT_EMAIL) VALUES ('J12-C1', 2, 'cfo@one.test'), ('J12-C1', 3, 'ops@one.test');
INSERT INTO CUST_CONT_EML_DOC (CUSTOMER_ID, CONTACT_NO, DOCUMENT_TYPE, SITE_ID) VALUES
 ('J12-C1', 0, 'INV', 'S1'), ('J12-C1', 2, 'INV', NULL), ('J12-C1', 3, 'INV', 'S2'), ('J12-C1', 3, 'CST', 'S1'), ('J12-C2', 0, 'INV', 'S1')");
            var dt = new DataTable();
            dt.Columns.Add("CUSTOMER_ID");
            dt.Columns.Add("SITE_ID");
            dt.Columns.Add("emailAddress");
            dt.Rows.Add("J12-C1", "S1");
            dt.Rows.Add("J12-C2", "S2");

            VisualInfo_PaperlessApp.GetEmailsForCustomersBySiteAfter900(ref dt, "INV", cs);

            Assert.Equal("ap@one.test; cfo@one.test", dt.Rows[0]["emailAddress"]);
            Assert.Equal("", dt.Rows[1]["emailAddress"]);
        }

        [Fact]
        public void UpdateRdlSubFolder_GivesEachCustomerOrderItsCustomersSubfolder()
        {
            var cs = Erp("JOBS012RDL", @"INSERT INTO USER_DEF_FIELDS (PROGRAM_ID, ID, LABEL, DOCUMENT_ID, STRING_VAL) VALUES
 ('VMCUSMNT', 'UDF-J12', 'RDL Subfolder', NULL, NULL), ('VMCUSMNT', 'UDF-J12', NULL, 'J12-C1', 'Canada'), ('VMCUSMNT', 'UDF-J99', NULL, 'J12-C2', 'Other')");
            var dt = new DataTable();
            dt.Columns.Add("CUSTOMER_ID");
            dt.Columns.Add("RdlSubfolder");
            dt.Rows.Add("J12-C1");
            dt.Rows.Add("J12-C2");

            VisualInfo_PaperlessApp.UpdateRdlSubFolder(ref dt, AppModule.COAck, cs);

            Assert.Equal("Canada", dt.Rows[0]["RdlSubfolder"]);
            Assert.True(dt.Rows[1].IsNull("RdlSubfolder"));
        }

        [Fact]
        public void DocuSignEnvelopeReference_IsWrittenAndReadBackForThePurchaseOrder()
        {
            var cs = Erp("JOBS012UDF", "INSERT INTO USER_DEF_FIELDS (PROGRAM_ID, ID, DOCUMENT_ID, STRING_VAL) VALUES ('VMORDENT', 'UDF-DS', 'J12-PO1', 'wrong program')");
            var fields = new UserCustomizableFields();

            Assert.Equal(1, fields.AddDocuSignEnvelopeReference(AppModule.POAck, "UDF-DS", "J12-PO1", "ENV-42", cs));

            Assert.Equal("ENV-42", fields.GetDocuSignEnvelopeReference(AppModule.POAck, "UDF-DS", "J12-PO1", cs));
            Assert.Null(fields.GetDocuSignEnvelopeReference(AppModule.POAck, "UDF-DS", "J12-PO2", cs));
        }
    }
}
