using System;
using System.IO;
using System.Linq;
using BMScommon;
using VelviDex.Settings;
using Xunit;

namespace VelviDex.Tests
{
    public class SettingsTests
    {
        [Fact]
        public void NewSettings_DeriveEveryModuleFolderFromTheAppFolder()
        {
            var settings = new AppSettingsCollections(@"C:\App");

            Assert.Equal(@"C:\App\PDF Files", settings.MainAppSettingsNotInGrid.SuggestedPdfFolderPath);
            Assert.Equal(@"C:\App\PDF Files\Invoices", settings.InvoiceSettings.PdfFileFolderPath);
            Assert.Equal(AppModule.Invoices, settings.InvoiceSettings.ModuleName);
            Assert.Equal(@"C:\App\PDF Files\Dunning Letters", settings.DunningLettersSettings.PdfFileFolderPath);
            Assert.Equal(FolderStructure.FolderStructureOptions.FirstByVendorIdThenByDate, settings.PoAckSettings.PdfFolderStructure);
            Assert.NotNull(settings.PoAckSettings.PODocuSignSettings);
            Assert.Equal(AppModule.WIRE2, settings.WireTransferMT103_2_Settings.ModuleName);
            Assert.Equal(ServiceClassCodeEnum.a200, settings.Ach_2_ConfigSettings.ServiceClassCode);
            Assert.Empty(settings.MainAppSettingsNotInGrid.Sites);
            Assert.Empty(settings.Permissions);
        }

        [Fact]
        public void EncryptedConfigFile_LoadsBackOverTheDefaults()
        {
            var file = Path.Combine(Path.GetTempPath(), "VelviDexTests_" + Guid.NewGuid().ToString("N"), "config2.xml");
            var saved = new AppSettingsCollections(@"C:\App");
            saved.MainAppSettings.ConfigEncryptedFilePath = file;
            saved.MainAppSettings.DatabasePlatfrormType = DatabasePlatform.Oracle;
            saved.MainAppSettingsNotInGrid.SysadmPassword = "secret-pw";
            saved.AchConfigSettings.CompanyName = "ACME";
            saved.InvoiceSettings.SmtpPort = 587;
            saved.Permissions.Add(new Permission { Module = AppModule.Quotes, UserId = "ANN" });
            Assert.True(SharedXmlSerializerUtility.SaveToEncryptedFile(file, saved));
            Assert.DoesNotContain("secret-pw", File.ReadAllText(file));

            var loaded = new AppSettingsCollections(@"D:\Other");
            loaded.MainAppSettings.ConfigEncryptedFilePath = file;
            loaded.LoadFromEncryptedXml();

            Assert.Equal(DatabasePlatform.Oracle, loaded.MainAppSettings.DatabasePlatfrormType);
            Assert.Equal("secret-pw", loaded.MainAppSettingsNotInGrid.SysadmPassword);
            Assert.Equal("ACME", loaded.AchConfigSettings.CompanyName);
            Assert.Equal(587, loaded.InvoiceSettings.SmtpPort);
            Assert.Equal(@"C:\App\PDF Files\Customer Quotes", loaded.QuoteSettinqs.PdfFileFolderPath);
            Assert.Contains(new Permission { Module = AppModule.Quotes, UserId = "ANN" }, loaded.Permissions);
        }
    }
}
