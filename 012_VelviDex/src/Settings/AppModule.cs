/*
 * Lists the application's modules plus its menu and operation areas, each with a Description text,
 * with AppModuleConverter attached as its type converter. The USER_DEF_FIELDS routines branch on
 * these values. COAck and POAck choose the DocuSign program IDs, and CustomerStatement and
 * DunningLetters choose the labels of the last-sent timestamps.
 */
using VelviDex.Converters;
using System.ComponentModel;

namespace VelviDex.Settings
{
    [TypeConverter(typeof(AppModuleConverter))]
    public enum AppModule
    {
        /// <summary>
        /// No values are assigned, so members are numbered from 0 in declaration order (Invoices 0,
        /// COAck 2, VendorInvoices 31). Inserting or reordering a member shifts the numbers of
        /// every member after it.
        /// </summary>
        [Description("Invoices")]
        Invoices,
        [Description("Customer Statement")]
        CustomerStatement,
        /// <summary>
        /// Mapped to program ID VMORDENT by the DocuSign routines.
        /// </summary>
        [Description("Customer Order Acknowledgement")]
        COAck,
        /// <summary>
        /// Mapped to program ID VMPURENT by the DocuSign routines.
        /// </summary>
        [Description("Purchase Order Acknowledgement")]
        POAck,
        [Description("Vendor Summary")]
        VendorSummary,
        [Description("Payment Notifications")]
        PaymentNotications,
        [Description("ACH - Automated Clearing House")]
        ACH,
        [Description("ACH 2 - Automated Clearing House")]
        ACH2,
        [Description("IAT - International ACH Transactions")]
        IAT,
        [Description("EFT 1 - Electronic file Transfer (80 Byte File Layout)")]
        EFT1,
        [Description("EFT 2 - Electronic file Transfer (80 Byte File Layout)")]
        EFT2,
        [Description("EFT CPA005 (1) - Electronic file Transfer (1464 Byte File Layout)")]
        EFT_CPA005_1,
        [Description("WT 1 - Wire Transfer")]
        WIRE1,
        [Description("WT 2 - Wire Transfer")]
        WIRE2,
        [Description("Customer Quotes")]
        Quotes,
        [Description("Packlist")]
        PackLists,
        [Description("Travellers")]
        Travellers,
        [Description("Dashboard")]
        Dashboard,
        [Description("Customer Summary")]
        CustomerSummary,
        [Description("Dunning Letters")]
        DunningLetters,
        [Description("PickLists")]
        PickLists,
        [Description("Return Material Authorization")]
        RMA,
        [Description("Administrator (act as SYSADM)")]
        Administrator,
        [Description("Month-End")]
        MonthEnd,
        [Description("All modules")]
        Gral,
        [Description("Settings menu")]
        MenuSettings,
        [Description("Operations - Add")]
        OperationsAdd,
        [Description("Operations - Edit")]
        OperationsEdit,
        [Description("Operations - Delete")]
        OperationsDelete,
        [Description("Operations - View")]
        OperationsView,
        [Description("Wire Transfers")]
        WireTransfers,
        [Description("Vendor Invoices")]
        VendorInvoices
    }
}
