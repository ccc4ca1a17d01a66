using System.ComponentModel;

namespace BravoBex.AppSettings
{
    /// <summary>
    /// Options of the financial board (FinBoard) screens.
    /// </summary>
    public class FinBoardSettings
    {
        [Description("If enabled, the drill-down details are restricted by account.")]
        [DisplayName("Drill-down restricted by account: ")]
        public bool FinBoardDrillDownRestrictedByAccount { get; set; }

        [Description("If enabled, reports and account groups are shared by all the databases.")]
        [DisplayName("Share reports and account groups across databases: ")]
        public bool FinBoardShareReporstAndAccGroupsAcrossDb { get; set; }

        [Description("If enabled, inactive accounts are not highlighted.")]
        [DisplayName("Do not highlight inactive accounts: ")]
        public bool DoNotHighlightInactiveAccounts { get; set; }
    }
}
