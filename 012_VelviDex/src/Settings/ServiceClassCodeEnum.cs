/*
 * ACH service class codes whose numeric values equal the codes, so a cast gives the code directly;
 * for example (int)ServiceClassCodeEnum.a220 is 220.
 */
using VelviDex.Converters;
using System.ComponentModel;

namespace VelviDex.Settings
{
    [TypeConverter(typeof(ServiceClassCodeEnumConverter))]
    public enum ServiceClassCodeEnum
    {
        [Description("200-ACH Entries mixed Debits & Credits (default)")]
        a200 = 200,
        [Description("220-ACH Credits Only")]
        a220 = 220,
        [Description("225-ACH Debits only")]
        a225 = 225,
        [Description("280-ACH Automated Accounting Advices")]
        a280 = 280,
    }
}
