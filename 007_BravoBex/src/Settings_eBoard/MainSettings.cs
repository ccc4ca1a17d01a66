/*
 * Declares the eBoard settings edited in a property grid, each tagged with a category, a label, a
 * help text and a numeric PropertySortOrder. They cover the data-warehouse server and database,
 * whether pack-list service charges count toward gross profit, the WebBoard address and a special
 * functions code.
 */
using System.ComponentModel;
using BMScommon.Annotations;
using BravoBex.AppSettings;

namespace BravoBex.Settings_eBoard
{
    public class MainSettings : MainSettingsCommonBase
    {
        /// <summary>
        /// The first three settings share one category heading; sort orders rise by category, from
        /// 100 here to 200 for WebBoard and 1000 for Misc.
        /// </summary>
        [Category("Gross Profit / Data-warehouse")]
        [Description("The complete name (including the instance name (if applicable) of the SQL Server for the Data-warehouse.")]
        [DisplayName("Data-warehouse SQL Server Name: ")]
        [PropertySortOrder(100)]
        public string DatawarehouseServerName { get; set; }

        [Category("Gross Profit / Data-warehouse")]
        [Description("The name of the Data-warehouse SQL database. It can be the same as the Visual database.")]
        [DisplayName("Data-warehouse database Name: ")]
        [PropertySortOrder(110)]
        public string DatawarehouseDatabaseName { get; set; }

        [Category("Gross Profit / Data-warehouse")]
        [Description("if enabled, Service Charges added in pack-list will be added to the Gross Profit (revenue).")]
        [DisplayName("Include Service Charges added in pack-lists to GP: ")]
        [PropertySortOrder(110)]
        public bool IncludeServiceChargesAddedInPackListsToGrossProfit { get; set; }
        
        [Category("WebBoard")]
        [Description("This is the IP address or web server name for the WebBoard.")]
        [DisplayName("WebBoard IP address: ")]
        [PropertySortOrder(200)]
        public string WebBoardIpAddress { get; set; }

        [Category("Misc")]
        [Description("Code for running special functions provided by TORSATRA365.")]
        [DisplayName("Special functions code: ")]
        [PropertySortOrder(1000)]
        public string SpecialFunctionsCode { get; set; }

    }
}
