/*
 * ACH transaction codes for savings and checking credits, debits and prenotes. Each member's value
 * is its code, so (int)a27 is 27 and (int)b32 is 32. Values come from the explicit numbers, not
 * from position, so the non-numeric declaration order changes nothing.
 */
using VelviDex.Converters;
using System.ComponentModel;

namespace VelviDex.Settings
{
    [TypeConverter(typeof(TransactionCodeEnumConverter))]
    public enum TransactionCodeEnum
    {
        [Description("32 – Savings Credit")]
        b32 = 32,
        [Description("33 – Savings Credit Prenote")]
        b33 = 33,
        [Description("37 – Savings Debit")]
        b37 = 37,
        [Description("38 – Savings Debit Prenote")]
        b38 = 38,        
        [Description("22 – Checking Credit")]
        b22 = 22,        
        [Description("23 – Checking Credit Prenote")]
        b23 = 23,
        [Description("27 – Checking Debit")]
        a27 = 27,
        [Description("28 – Checking Debit Prenote")]
        b28 = 28,    
    }
}
