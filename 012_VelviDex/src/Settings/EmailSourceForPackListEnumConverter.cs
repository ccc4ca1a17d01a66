/*
 * Picks where pack list email addresses come from: the customer maintenance contact email, or the
 * email-document setup with PackLists checked.
 */
using VelviDex.Converters;
using System.ComponentModel;

namespace VelviDex.Settings
{
    [TypeConverter(typeof(EnumDescriptionConverter))]
    public enum EmailSourceForPackListEnumConverter
    {
        [Description(@"Customer Maintenance: Contact email")]
        CustomerMaintenance,
        [Description(@"Customer Maintenance\Email Document: PackLists checked")]
        EmailDocumentUnderCustomerMaintenance
    }
}
