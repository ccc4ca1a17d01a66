/*
 * Payment method letters F, C and B, valued 0 to 2, shown as File, Check and BACS.
 */
using VelviDex.Converters;
using System.ComponentModel;

namespace VelviDex.Settings
{
    [TypeConverter(typeof(PaymentMethodUsedForAchEnumConverter))]
    public enum PaymentMethodUsedForAchEnum
    {
        [Description("File")]
        F,
        [Description("Check")]
        C,
        [Description("BACS")]
        B,        
    }
}
