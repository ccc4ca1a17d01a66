using System;
using System.IO;
using BMScommon;
using QuaveTra.PermissionCtrol;
using QuaveTra.Utilities;
using Xunit;

namespace QuaveTra.Tests
{
    public class DashboardUtilityTests
    {
        [Fact]
        public void PermissionsFile_RoundTripsAndGivesEachUserOnlyTheirDashboards()
        {
            var file = Path.Combine(Path.GetTempPath(), "QuaveTraTests_" + Guid.NewGuid().ToString("N"), "DashboardPermissions.frc");
            DashboardUtility._BmsRevealConfigParameters = new TorsatraRevealConfigParameters { DashboardsPermissionsFolderCompletePath = file };
            Assert.Empty(DashboardUtility.GetListOfDashboardsCurrentUserCanRun("ANN"));

            var permissions = new DsPermissions.DASHBOARD_PERMISSION_CTROLDataTable();
            permissions.Rows.Add("ANN", "Sales");
            permissions.Rows.Add("O'NEIL", "Costs");
            permissions.Rows.Add("ANN", "Costs");
            SharedXmlSerializerUtility.SaveToEncryptedFile(file, permissions);

            Assert.DoesNotContain("Sales", File.ReadAllText(file));
            Assert.Equal(new[] { "Sales", "Costs" }, DashboardUtility.GetListOfDashboardsCurrentUserCanRun("ANN"));
            Assert.Equal(new[] { "Costs" }, DashboardUtility.GetListOfDashboardsCurrentUserCanRun("O'NEIL"));
            Assert.Empty(DashboardUtility.GetListOfDashboardsCurrentUserCanRun("BOB"));
        }
    }
}
