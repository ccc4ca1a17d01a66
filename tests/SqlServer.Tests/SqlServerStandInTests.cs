using System;
using System.Data;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using Xunit;

namespace SqlServer.Tests
{
    // Mono's System.Data.SqlClient against the SQL Server stand-in: each test has a database of its own.
    [Collection("server")]
    public class SqlServerStandInTests
    {
        readonly ServerFixture server;
        public SqlServerStandInTests(ServerFixture f) { server = f; }

        SqlConnection Open(string db)
        {
            var c = new SqlConnection(server.ConnectionString(db));
            c.Open();
            return c;
        }

        static int Exec(SqlConnection c, string sql, SqlTransaction tx = null) => new SqlCommand(sql, c, tx).ExecuteNonQuery();

        [Fact]
        public void TypedTableAdapterOf001FillsItsTableWithTheActiveEmployees()
        {
            using (var c = Open("ADAPTER"))
                Exec(c, "INSERT INTO EMPLOYEE (ID, FIRST_NAME, LAST_NAME, ACTIVE) VALUES ('E2', 'Bo', 'Lund', 'Y'), ('E1', 'Ann', NULL, 'Y'), ('E3', 'Cy', 'Old', 'N')");
            var adapter = new WelvoVex.DsLaborTicketsTableAdapters.EMPLOYEETableAdapter { Connection = new SqlConnection(server.ConnectionString("ADAPTER")) };
            var table = new WelvoVex.DsLaborTickets.EMPLOYEEDataTable();

            Assert.Equal(2, adapter.Fill(table));

            Assert.Equal(new[] { "E1 - Ann ", "E2 - Bo Lund" }, table.Rows.Cast<DataRow>().Select(r => (string)r["EMPL_NAME"]));
        }

        [Fact]
        public void BatchReturnsRowCountsAndSeveralResultSets()
        {
            using (var c = Open("BATCH"))
            {
                Assert.Equal(2, Exec(c, "INSERT INTO PART (ID, DESCRIPTION, UNIT_MATERIAL_COST) VALUES ('P1', 'Bolt', 1.25), ('P2', NULL, 4)"));
                var cmd = new SqlCommand("SELECT TOP (1) [ID], ISNULL(DESCRIPTION, '') + '-' + ID AS Label, UNIT_MATERIAL_COST FROM dbo.PART ORDER BY ID DESC; SELECT COUNT(*) FROM PART", c);
                using (var r = cmd.ExecuteReader())
                {
                    Assert.True(r.Read());
                    Assert.Equal("P2", r.GetString(0));
                    Assert.Equal("-P2", r.GetString(1));
                    Assert.Equal(4m, r.GetDecimal(2));
                    Assert.False(r.Read());
                    Assert.True(r.NextResult());
                    Assert.True(r.Read());
                    Assert.Equal(2, r.GetInt32(0));
                }
            }
        }

        [Fact]
        public void ParametersReachTheQueryThroughSpExecuteSql()
        {
            using (var c = Open("PARAMS"))
            {
                Exec(c, "INSERT INTO INVENTORY_TRANS (TRANSACTION_ID, PART_ID, TYPE, QTY, TRANSACTION_DATE) VALUES (1, 'A-1', 'I', 3, '2020-01-31'), (2, 'A-2', 'I', 5, '2020-02-01 08:00'), (3, 'B-1', 'I', 7, '2020-01-15')");
                var cmd = new SqlCommand("SELECT SUM(QTY) FROM INVENTORY_TRANS WHERE PART_ID LIKE @oPART_ID AND TRANSACTION_DATE <= @oMAX_DATE", c);
                cmd.Parameters.Add("@oPART_ID", SqlDbType.VarChar, 30).Value = "a%";
                cmd.Parameters.Add("@oMAX_DATE", SqlDbType.DateTime).Value = new DateTime(2020, 1, 31);
                Assert.Equal(3m, cmd.ExecuteScalar());
            }
        }

        [Fact]
        public void DataAdapterFillsADataTableWithTheColumnTypes()
        {
            using (var c = Open("FILL"))
            {
                Exec(c, "INSERT INTO WORK_ORDER (TYPE, BASE_ID, LOT_ID, SPLIT_ID, SUB_ID, PART_ID, DESIRED_QTY, CREATE_DATE) VALUES ('W', '1001', '1', '0', '0', 'A', 12.5, '2021-03-04')");
                var t = new DataTable();
                new SqlDataAdapter("SELECT BASE_ID, DESIRED_QTY, CREATE_DATE, DATEADD(dd, 30, CREATE_DATE) AS DUE, LEN(BASE_ID) AS L FROM WORK_ORDER", c).Fill(t);
                var row = Assert.Single(t.Rows.Cast<DataRow>());
                Assert.Equal(typeof(decimal), t.Columns["DESIRED_QTY"].DataType);
                Assert.Equal(12.5m, row["DESIRED_QTY"]);
                Assert.Equal(new DateTime(2021, 4, 3), row["DUE"]);
                Assert.Equal(4, row["L"]);
            }
        }

        // As 001's TableAdapters do: fill a table, change it, and write it back with the commands the builder makes
        // from the key information of the query (browse mode), in a transaction.
        [Fact]
        public void AdapterUpdateWritesChangedRowsBackInATransaction()
        {
            using (var c = Open("ADAPTER"))
            {
                Exec(c, "INSERT INTO TRACE_INV_TRANS (PART_ID, TRACE_ID, TRANSACTION_ID, QTY, CREATE_DATE) VALUES ('A', 'L1', 10, 2, GETDATE()), ('A', 'L2', 11, 3, GETDATE())");
                var tx = c.BeginTransaction();
                var select = new SqlCommand("SELECT ROWID, PART_ID, TRACE_ID, TRANSACTION_ID, QTY, CREATE_DATE FROM TRACE_INV_TRANS WHERE (PART_ID LIKE @oPART_ID) ORDER BY ROWID", c, tx);
                select.Parameters.AddWithValue("@oPART_ID", "A");
                var adapter = new SqlDataAdapter(select);
                var builder = new SqlCommandBuilder(adapter);
                var t = new DataTable();
                adapter.Fill(t);
                t.Rows[0]["QTY"] = 2.5m;
                t.Rows[1].Delete();
                t.Rows.Add(null, "A", "L3", 12, 4m, DateTime.Today);
                Assert.Equal(3, adapter.Update(t));
                tx.Commit();
                var after = new DataTable();
                new SqlDataAdapter("SELECT TRACE_ID, QTY FROM TRACE_INV_TRANS ORDER BY TRACE_ID", c).Fill(after);
                Assert.Equal(new[] { "L1:2.5", "L3:4" }, after.Rows.Cast<DataRow>().Select(r => r[0] + ":" + ((decimal)r[1]).ToString("0.##")));
            }
        }

        [Fact]
        public void RolledBackTransactionLeavesNoRows()
        {
            using (var c = Open("ROLLBACK"))
            {
                var tx = c.BeginTransaction();
                Exec(c, "INSERT INTO ACCOUNT (ID, DESCRIPTION) VALUES ('1000', 'Cash')", tx);
                tx.Rollback();
                Assert.Equal(0, new SqlCommand("SELECT COUNT(*) FROM ACCOUNT", c).ExecuteScalar());
            }
        }

        [Fact]
        public void BadStatementRaisesSqlExceptionWithTheMessage()
        {
            using (var c = Open("ERRORS"))
            {
                var missing = Assert.Throws<SqlException>(() => Exec(c, "SELECT * FROM NO_SUCH_TABLE"));
                Assert.Equal(208, missing.Number);
                Assert.Contains("Invalid object name 'NO_SUCH_TABLE'", missing.Message);
                var unsupported = Assert.Throws<SqlException>(() => Exec(c, "SELECT P.ID FROM PART P CROSS APPLY (SELECT TOP 1 QTY FROM INVENTORY_TRANS) X"));
                Assert.Contains("stand-in can't run", unsupported.Message);
                Assert.Equal(1, new SqlCommand("SELECT 1", c).ExecuteScalar());
            }
        }

        // ISNULL has the type of its first argument: on a NULL smallint column, '-' is converted to smallint (0).
        [Fact]
        public void IsNullTakesTheTypeOfItsFirstArgument()
        {
            using (var c = Open("ISNULL"))
            {
                Exec(c, "INSERT INTO INVENTORY_TRANS (TRANSACTION_ID, PART_ID, TYPE, QTY, OPERATION_SEQ_NO) VALUES (1, 'A', 'I', 1, NULL)");
                var t = new DataTable();
                new SqlDataAdapter("SELECT ISNULL(OPERATION_SEQ_NO, '-') AS OPERATION_SEQ_NO FROM INVENTORY_TRANS", c).Fill(t);
                Assert.Equal(typeof(short), t.Columns[0].DataType);
                Assert.Equal((short)0, Assert.Single(t.Rows.Cast<DataRow>())[0]);
            }
        }

        // 001's inventory valuation (FInventoryBackdated), its query as the program holds it: an 'I' row adds its
        // QTY and costs, any other subtracts its QTY and the costs INV_TRANS_DIST gives it; rows after the date are left out.
        [Fact]
        public void InventoryValuationQuerySumsQuantitiesAndCosts()
        {
            var sql = CData("001_WelvoVex/src/FInventoryBackdated.ValuationWorker.vb").First(q => q.Contains("'All Whse' AS Whs") && !q.Contains("SiteId"));
            using (var c = Open("VALUATION"))
            {
                Exec(c, @"INSERT INTO PART (ID, DESCRIPTION, STOCK_UM) VALUES ('A', 'Gear', 'EA'), ('B', 'Shaft', 'EA');
                    INSERT INTO TRACE_PROFILE (PART_ID) VALUES ('B');
                    INSERT INTO INVENTORY_TRANS (TRANSACTION_ID, PART_ID, TYPE, QTY, ACT_MATERIAL_COST, ACT_LABOR_COST, ACT_BURDEN_COST, ACT_SERVICE_COST, TRANSACTION_DATE) VALUES
                        (1, 'A', 'I', 10, 50, 5, 1, 0, '2020-01-10'), (2, 'A', 'O', 4, 0, 0, 0, 0, '2020-01-20'), (3, 'A', 'I', 5, 30, 0, 0, 0, '2020-03-01'),
                        (4, 'B', 'I', 2, 7.5, 0, 0, 0, '2020-01-05');
                    INSERT INTO INV_TRANS_DIST (OUT_TRANS_ID, ACT_MATERIAL_COST, ACT_LABOR_COST, ACT_BURDEN_COST, ACT_SERVICE_COST) VALUES (2, 12, 2, 0, 0), (2, 8, 0, 0, 0)");
                var cmd = new SqlCommand(sql, c);
                cmd.Parameters.Add("@oMAX_DATE", SqlDbType.DateTime).Value = new DateTime(2020, 2, 1);
                cmd.Parameters.Add("@oROW_ID_START", SqlDbType.Int).Value = 1;
                cmd.Parameters.Add("@oROW_ID_END", SqlDbType.Int).Value = 100;
                var t = new DataTable();
                new SqlDataAdapter(cmd).Fill(t);
                Assert.Equal(new[] { "A", "B" }, t.Rows.Cast<DataRow>().Select(r => (string)r["Part"]));
                Assert.Equal(6m, t.Rows[0]["TotQty"]);
                Assert.Equal(30m, t.Rows[0]["MaterialCost"]);
                Assert.Equal(3m, t.Rows[0]["LaborCost"]);
                Assert.Equal(false, t.Rows[0]["Traceable"]);
                Assert.Equal(7.5m, t.Rows[1]["MaterialCost"]);
                Assert.Equal(true, t.Rows[1]["Traceable"]);
            }
        }

        // 001's physical count (FPhysicalCount2): the program installs its stored procedures with its own scripts, split on GO,
        // then calls SP_TORSATRA_PHYSICAL_COUNT_TAGS for each count; a new part/location gets the next tag number.
        [Fact]
        public void PhysicalCountProcedureCreatesTheNextTag()
        {
            var scripts = CData("001_WelvoVex/src/PhysicalCountQueries.vb").Where(q => q.Contains("CREATE proc") && q.Contains("@oTRACE_ID")).ToList();
            using (var c = Open("PHYSCOUNT"))
            {
                foreach (var batch in scripts.SelectMany(s => Regex.Split(s, @"^(\s|\t)*go(\s\t)?.*", RegexOptions.IgnoreCase | RegexOptions.Multiline)).Where(b => b.Trim().Length > 0))
                    Exec(c, batch.Trim());
                Exec(c, @"INSERT INTO PHYSICAL_COUNT (ID, STATUS) VALUES ('PC1', 'A');
                    INSERT INTO PART (ID, STATUS) VALUES ('A', NULL);
                    INSERT INTO LOCATION (ID, WAREHOUSE_ID) VALUES ('L1', 'W1');
                    INSERT INTO PART_LOCATION (PART_ID, WAREHOUSE_ID, LOCATION_ID) VALUES ('A', 'W1', 'L1');
                    INSERT INTO PHYS_COUNT_TAG (PHYS_COUNT_ID, TAG_NO, GROUP_NO, PART_ID, WAREHOUSE_ID, LOCATION_ID) VALUES ('PC1', 7, 2, 'Z', 'W1', 'L1')");
                var cmd = new SqlCommand("SP_TORSATRA_PHYSICAL_COUNT_TAGS", c) { CommandType = CommandType.StoredProcedure };
                cmd.Parameters.AddWithValue("@oPHYS_COUNT_ID", "PC1");
                cmd.Parameters.AddWithValue("@oWAREHOUSE_ID", "W1");
                cmd.Parameters.AddWithValue("@oLOCATION_ID", "L1");
                cmd.Parameters.AddWithValue("@oPART_ID", "A");
                cmd.Parameters.AddWithValue("@oTRACE_ID", "");
                cmd.Parameters.Add("@oCOUNT_QTY", SqlDbType.Decimal).Value = 12.5m;
                cmd.Parameters.Add("@oCOUNT_DATE", SqlDbType.DateTime).Value = new DateTime(2021, 5, 1);
                cmd.Parameters.AddWithValue("@oCOUNT_USER_ID", "SYSADM");
                cmd.Parameters.AddWithValue("@oCOUNT_OR_RECOUNT", "C");
                var result = cmd.Parameters.Add("@oRESULT", SqlDbType.VarChar, 250);
                result.Direction = ParameterDirection.Output;
                var tag = cmd.Parameters.Add("@RETURN_VALUE", SqlDbType.Int);
                tag.Direction = ParameterDirection.ReturnValue;
                cmd.ExecuteNonQuery();
                Assert.Equal(8, tag.Value);
                Assert.Equal("A new Tag (8) was successfully created.", result.Value);
                var count = new SqlCommand("SELECT COUNT_QTY FROM PHYS_COUNT_TAG WHERE PART_ID = 'A' AND TAG_NO = 8 AND GROUP_NO = 2 AND STATUS = 'A'", c).ExecuteScalar();
                Assert.Equal(12.5m, count);
            }
        }

        // The SQL texts that a file of the program holds in <![CDATA[ … ]]> literals.
        static string[] CData(string file)
        {
            var dir = new DirectoryInfo(Path.GetDirectoryName(typeof(ServerFixture).Assembly.Location));
            while (!File.Exists(Path.Combine(dir.FullName, file))) dir = dir.Parent ?? throw new FileNotFoundException(file);
            return Regex.Matches(File.ReadAllText(Path.Combine(dir.FullName, file)), @"<!\[CDATA\[(.*?)\]\]>", RegexOptions.Singleline).Cast<Match>().Select(m => m.Groups[1].Value).ToArray();
        }
    }
}
