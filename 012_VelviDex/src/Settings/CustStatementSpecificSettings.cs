/*
 * Holds a module's customer statement options as three editable properties: the aging period days,
 * their labels, and the back-dating logic. Each setter stores the new value and calls
 * NotifyPropertyChanged with the property's name, but only when the value differs from the stored
 * one. Writing back an unchanged value therefore produces no notification. The Category,
 * Description and DisplayName attributes set how each property is grouped and labelled for
 * display.
 */
using System.ComponentModel;
using BMScommon.Annotations;

namespace VelviDex.Settings
{
    [System.Serializable]
    public class CustStatementSpecificSettings : GenericModuleSettings
    {
        /// <summary>
        /// Kept as raw text. Nothing in this class parses or checks the comma-separated day list,
        /// so a value that breaks the four-number format described below is stored exactly as
        /// given.
        /// </summary>
        private string _custStatementAgingPeriodsDays;
        private string _custStatementAgingPeriodsDescription;

        private LogicForCustomerStatementsEnum _logicForCustomerStatements;

        [Category("General Settings")]
        [Description("Customer Stmts Aging Periods for example 30, 60, 90, 120. Enter 4 values (days) separated by commas, without spaces, starting with 15 or 30 (for current Invoices). The initial period is defined between 0 days and the first number you enter here. Remember to also configure the Descriptions (see below) when you update the Aging Period days.")]
        [DisplayName("Customer Stmts Aging Periods (days): ")]
        [PropertySortOrder(200)]
        public string CustStatementAgingPeriodsDays
        {
            get
            {
                return _custStatementAgingPeriodsDays;
            }
            set
            {
                // String inequality compares contents, so assigning an identical string is
                // ignored. Switching between null and empty text counts as a change and raises a
                // notification.
                if (value != _custStatementAgingPeriodsDays)
                {
                    _custStatementAgingPeriodsDays = value;
                    // The literal name must be kept in step with the property name if the property
                    // is renamed, since it is the only thing identifying which setting changed.
                    NotifyPropertyChanged("CustStatementAgingPeriodsDays");
                }
            }
        }

        [Category("General Settings")]
        [Description("Aging Periods description. Example: Current-30,Over 30,Over 60,Over 90,Over 120. Enter all values separated by commas without spaces. These descriptions must be defined in accordance with the Aging Periods defined above.")]
        [DisplayName("Customer Stmts Aging Periods Description: ")]
        [PropertySortOrder(210)]
        public string CustStatementAgingPeriodsDescription
        {
            get
            {
                return _custStatementAgingPeriodsDescription;
            }
            set
            {
                if (value != _custStatementAgingPeriodsDescription)
                {
                    _custStatementAgingPeriodsDescription = value;
                    NotifyPropertyChanged("CustStatementAgingPeriodsDescription");
                }
            }
        }

        [Category("General Settings")]
        [Description("This setting determines the logic to use during the calculations.\r\nA - Does Not allow back-dating the statement date (default method).\r\nB - Allows back-dating the statement date.\r\nNote: if you select method B, you need to adjust the RDL report template to match the figures shown within the module main grid.")]
        [DisplayName("Back-Dating Logic: ")]
        [PropertySortOrder(220)]
        public LogicForCustomerStatementsEnum LogicForCustomerStatements
        {
            get
            {
                return _logicForCustomerStatements;
            }
            set
            {
                // Enum values compare by their underlying number, so reassigning the current
                // back-dating choice raises no notification.
                if (value != _logicForCustomerStatements)
                {
                    _logicForCustomerStatements = value;
                    NotifyPropertyChanged("LogicForCustomerStatements");
                }
            }
        }
    }
}
