/*
 * Picks where customer email addresses come from: the customer order header contact, or the
 * customer maintenance email-document setup with CO acknowledgement checked.
 */
using VelviDex.Converters;
using System.ComponentModel;

namespace VelviDex.Settings
{
    [TypeConverter(typeof(EmailSourceForCustomersEnumConverter))]
    public enum EmailSourceForCustomersEnum
    {
        [Description("Customer Order Header: Contact email")]
        CustomerOrderHeader,
        [Description(@"Customer Maintenance\Email Document: CO Acknowledgement checked")]
        EmailDocumentUnderCustomerMaintenance
    }
}
