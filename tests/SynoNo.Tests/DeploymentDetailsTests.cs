using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using SynoNo;
using Xunit;

namespace SynoNo.Tests
{
    public class DeploymentDetailsTests
    {
        [Fact]
        public void GetDeploymentDetails_ListsTheProgramAndItsFoldersInOrder()
        {
            var rows = new List<TorsatraAppDeploymentDetail>();
            using (var form = new FDeploymentDetails(rows))
                form.GetDeploymentDetails();

            Assert.Equal(new[] { "CompanyName", "ProductName", "ProductVersion", "appVersion", "EntryAssembly", "ExecutingAssembly", "LocalUserAppDataPath" },
                         rows.Take(7).Select(r => r.SettingId));
            Assert.Equal("Not Deployed", rows.Single(r => r.SettingId == "appVersion").SettingValue);
            Assert.StartsWith("SynoNo,", rows.Single(r => r.SettingId == "ExecutingAssembly").SettingValue);

            // An existing folder gets its times and size; the ClickOnce cache, absent here, reports 0 MB.
            var profile = rows.First(r => r.SettingId == "UserProfileFolder");
            Assert.Equal(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), profile.SettingValue);
            Assert.NotNull(profile.CreationTime);
            var cache = rows.Single(r => r.SettingId == "ClickOnceApps20FolderSizeInMb");
            Assert.Equal("-", cache.SettingValue);
            Assert.Equal(0, cache.Size);
        }

        [Fact]
        public void Refresh_ReplacesTheRowsInsteadOfAddingThemAgain()
        {
            var rows = new List<TorsatraAppDeploymentDetail>();
            using (var form = new FDeploymentDetails(rows))
            {
                form.GetDeploymentDetails();
                int count = rows.Count;

                typeof(FDeploymentDetails).GetMethod("BtnRefresh_Click", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(form, new object[] { null, EventArgs.Empty });

                Assert.Equal(count, rows.Count);
                Assert.Single(rows, r => r.SettingId == "CompanyName");
            }
        }
    }
}
