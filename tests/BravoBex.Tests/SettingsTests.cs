using System;
using System.IO;
using System.Linq;
using BMScommon;
using BravoBex.FinBoard;
using BravoBex.RevealDashboards;
using Bdi = BravoBex.Settings_Bdi;
using EBoard = BravoBex.Settings_eBoard;
using Xunit;

namespace BravoBex.Tests
{
    public class SettingsTests
    {
        private static string NewTempFolder()
        {
            var folder = Path.Combine(Path.GetTempPath(), "BravoBexTests_" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(folder);
            return folder;
        }

        [Fact]
        public void NewSettingsCollections_StartWithTheAppFolderEmptyListsAndFinBoardDefaults()
        {
            var bdi = new Bdi.AppSettingsCollections(@"C:\Apps\Inv");
            Assert.Equal(@"C:\Apps\Inv", bdi.MainAppSettingsNotInGrid.MainApplicationFolder);
            Assert.NotNull(bdi.MainAppSettings);
            Assert.Empty(bdi.ExtendedQueries);

            var board = new EBoard.AppSettingsCollections(@"C:\Apps\Board");
            Assert.Equal(@"C:\Apps\Board", board.MainAppSettingsNotInGrid.MainApplicationFolder);
            Assert.Empty(board.ExtendedQueries);
            Assert.Empty(board.LicensedModules);
            Assert.False(board.FinBoardSettings.FinBoardDrillDownRestrictedByAccount);
            Assert.True(board.FinBoardSettings.FinBoardShareReporstAndAccGroupsAcrossDb);
        }

        [Fact]
        public void SettingsCollections_RoundTripThroughTheEncryptedFile()
        {
            var file = Path.Combine(NewTempFolder(), "config.xml");
            var bdi = new Bdi.AppSettingsCollections("F");
            bdi.MainAppSettingsNotInGrid.SysadmPassword = "secret-pw";
            bdi.ExtendedQueries.Add(new Bdi.ExtendedQuery { Module = Bdi.AppModule.WIP, LookUpColumnName = "PART_ID" });

            Assert.True(SharedXmlSerializerUtility.SaveToEncryptedFile(file, bdi));
            Assert.DoesNotContain("secret-pw", File.ReadAllText(file));
            var bdiBack = SharedXmlSerializerUtility.LoadFromEncryptedXml<Bdi.AppSettingsCollections>(file);
            Assert.Equal("secret-pw", bdiBack.MainAppSettingsNotInGrid.SysadmPassword);
            Assert.Equal(Bdi.AppModule.WIP, bdiBack.ExtendedQueries.Single().Module);
            Assert.Equal(System.Drawing.Color.LimeGreen.ToArgb(), bdiBack.ExtendedQueries.Single().BackGroundColor.ToArgb());

            var board = new EBoard.AppSettingsCollections("F");
            board.MainAppSettings.DatawarehouseServerName = "DW01";
            board.FinBoardSettings.DoNotHighlightInactiveAccounts = true;
            board.ExtendedQueries.Add(new LogicExtender.ExtendedQuery { Module = EBoard.AppModule.LEDGER, FieldFormat = EBoard.FieldFormat.percent, Caption = "Share" });
            SharedXmlSerializerUtility.SaveToEncryptedFile(file, board);
            var boardBack = SharedXmlSerializerUtility.LoadFromEncryptedXml<EBoard.AppSettingsCollections>(file);
            Assert.Equal("DW01", boardBack.MainAppSettings.DatawarehouseServerName);
            Assert.True(boardBack.FinBoardSettings.DoNotHighlightInactiveAccounts);
            var query = boardBack.ExtendedQueries.Single();
            Assert.Equal(EBoard.AppModule.LEDGER, query.Module);
            Assert.Equal(EBoard.FieldFormat.percent, query.FieldFormat);
            Assert.Equal("Share", query.Caption);
        }

        [Fact]
        public void FinancialReports_AreAddedSavedLoadedAndDeleted()
        {
            var file = Path.Combine(NewTempFolder(), "reports.xml");
            var reports = new TorsatraFinancialReportsCollection();
            reports.LoadReports(file);
            Assert.True(File.Exists(file));
            Assert.Equal("RPT_001", reports.NextReportId());

            var report = new TorsatraFinancialReport { ReportId = "RPT_007", Title = "Margins" };
            report.Lines.Add(new TorsatraFinancialReportLine { NodeKey = "N1", NodeText = "Sales", LineExtraInfo = new ReportLineExtraInfo { FontSize = 9 } });
            Assert.Equal("Ok", reports.AddOrUpdateReportToList(report));
            Assert.Equal("Ok", reports.AddOrUpdateReportToList(new TorsatraFinancialReport { ReportId = "BS", Title = "Balance" }));
            Assert.Equal("Ok", reports.AddOrUpdateReportToList(new TorsatraFinancialReport { ReportId = "RPT_007", Title = "Margins 2" }));
            Assert.Equal(2, reports.ReportDefinitions.Count);
            Assert.Equal("RPT_008", reports.NextReportId());
            reports.ReportDefinitions.Single(r => r.ReportId == "RPT_007").Lines.Add(report.Lines[0]);
            reports.SaveReports(file);

            var loaded = new TorsatraFinancialReportsCollection();
            loaded.LoadReports(file);
            Assert.True(loaded.ReportDefinitions.Single(r => r.ReportId == "BS").IsStandardReport);
            var back = loaded.ReportDefinitions.Single(r => r.ReportId == "RPT_007");
            Assert.Equal("Margins 2", back.Title);
            Assert.Equal(9, back.Lines.Single().LineExtraInfo.FontSize);

            loaded.DeleteReport("RPT_007");
            Assert.Equal("BS", loaded.ReportDefinitions.Single().ReportId);
        }

        [Fact]
        public void StandardViewsCollection_HoldsTheFourScriptsOnlyWhenAskedFor()
        {
            Assert.Empty(new TorsatraStandardViewsCollection());
            var views = new TorsatraStandardViewsCollection(true);
            Assert.Equal(new[] { "Delivery Dates Over Last X Months", "Remaining Hours by Shop Resource", "Open PO by Vendor", "Shipments by Date" }, views.Select(v => v.Name));
            Assert.All(views.Take(3), v => Assert.Contains("CREATE VIEW", v.Query));
            Assert.Contains("CREATE PROCEDURE [dbo].[TorsatraStd_ProcShipmentByDate]", views[3].Query);
        }
    }
}
