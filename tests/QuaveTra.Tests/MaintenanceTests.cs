using System;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using System.Reflection;
using BMScommon;
using BravoBex.RevealDashboards;
using QuaveTra.Data;
using SqlServer.Tests;
using Xunit;

namespace QuaveTra.Tests
{
    /// <summary>
    /// The dashboard maintenance list after "Install standard views". BmsSqlHelperForReveal's methods show WPF message
    /// boxes on failure, so under Mono they can't be compiled: the test runs what they run, with the helper's own query.
    /// </summary>
    public class MaintenanceTests : IClassFixture<ServerFixture>
    {
        private readonly ServerFixture server;

        public MaintenanceTests(ServerFixture server) => this.server = server;

        /// <summary>The string constants in a method's body, in the order of its IL (ldstr, opcode 0x72, then a string token 0x70…).</summary>
        private static string[] StringsOf(MethodInfo method)
        {
            var il = method.GetMethodBody().GetILAsByteArray();
            return Enumerable.Range(0, il.Length - 4).Where(i => il[i] == 0x72 && il[i + 4] == 0x70)
                .Select(i => method.Module.ResolveString(BitConverter.ToInt32(il, i + 1))).ToArray();
        }

        [Fact]
        public void StandardViews_OnceInstalled_AreListedForMaintenance()
        {
            var cstring = server.ConnectionString("ERP" + Guid.NewGuid().ToString("N"));
            // As CreateOrUpdateStandardSqlViewsInServer does with no template file.
            foreach (TorsatraSqlView view in new TorsatraStandardViewsCollection(true))
                SqlScriptsExecutor.RunSqlScripts(view.Query, cstring);

            // As GetAllBmsSqlViewsAndStoredProcFromServer does.
            var dt = new DataTable();
            var query = StringsOf(typeof(BmsSqlHelperForReveal).GetMethod(nameof(BmsSqlHelperForReveal.GetAllBmsSqlViewsAndStoredProcFromServer))).Single(s => s.Contains("sys.views"));
            SqlScriptsExecutor.GenericTableFillerSql(ref dt, new SqlCommand { CommandText = query }, cstring, true);

            Assert.Equal(new[] { "Stored Proc|TorsatraStd_ProcShipmentByDate", "View|TorsatraStd_DeliveryDatesOverLastXMonths", "View|TorsatraStd_OpenPoByVendor", "View|TorsatraStd_RemainingHoursByShopResource" },
                dt.Rows.Cast<DataRow>().Select(r => r["type"] + "|" + r["name"]));
            Assert.All(dt.Rows.Cast<DataRow>(), r => Assert.Contains(r["name"].ToString(), r["definition"].ToString()));
        }
    }
}
