/*
 * Root of the eBoard settings saved to XML, built like the Bdi settings root but with
 * FinBoardSettings and a LicensedModules list added.
 */
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Xml.Serialization;
using BMScommon.Models.AppsControl;
using BravoBex.AppSettings;
using BravoBex.LogicExtender;
using Infragistics.Controls.Editors;

namespace BravoBex.Settings_eBoard
{
    [System.Serializable]
    public class AppSettingsCollections
    {
        /// <summary>
        /// Leaves every property null; used when the serializer rebuilds the object from the file.
        /// </summary>
        public AppSettingsCollections() { }

        public AppSettingsCollections(string MainAppFolder)
        {
            MainAppSettings = new MainSettings();
            MainAppSettingsNotInGrid = new MainSettingsNotInGrid {MainApplicationFolder = MainAppFolder};
            ExtendedQueries = new BindingList<ExtendedQuery>();
            LicensedModules = new BindingList<LicensedModule>();
            // A new settings set starts with drill-down not restricted by account, and with
            // reports and account groups shared across databases.
            FinBoardSettings = new FinBoardSettings { FinBoardDrillDownRestrictedByAccount = false, FinBoardShareReporstAndAccGroupsAcrossDb = true};
        }

        #region "Only Settings to be saved to the XML Settings file are here"
        //Only Settings to be saved to the XML Settings file are here*******************************
        //Only Settings to be saved to the XML Settings file are here*******************************
        public MainSettings MainAppSettings { get; set; }

        public MainSettingsNotInGrid MainAppSettingsNotInGrid { get; set; }

        public BindingList<ExtendedQuery> ExtendedQueries { get; set; }
        public FinBoardSettings FinBoardSettings { get; set; }

        /// <summary>
        /// Displayed read-only in the property grid but still written to the XML file, as it has no
        /// XmlIgnore.
        /// </summary>
        [ReadOnly(true)]
        [Description("Licensed Modules within this application ")]
        [DisplayName("Licensed Modules ")]
        public BindingList<BMScommon.Models.AppsControl.LicensedModule> LicensedModules { get; set; }
        #endregion
    }

}
