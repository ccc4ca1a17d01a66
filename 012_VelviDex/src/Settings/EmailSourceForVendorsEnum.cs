/*
 * Picks where vendor email addresses come from: the purchase order header contact, or the vendor
 * maintenance email-document setup with PO acknowledgement checked.
 */
using VelviDex.Converters;
using System.ComponentModel;

namespace VelviDex.Settings
{
    [TypeConverter(typeof(EmailSourceForVendorsEnumConverter))]
    public enum EmailSourceForVendorsEnum
    {
        [Description("Purchase Order Header: Contact email")]
        PurchaseOrderHeaderContactEmail,
        [Description(@"Vendor Maintenance\Email Documents: PO Acknowledgement checked")]
        EmailDocumentVendorMaintenancePoAck
    }
}
