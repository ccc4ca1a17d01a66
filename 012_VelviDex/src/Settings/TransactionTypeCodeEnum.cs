/*
 * Transaction type codes BUS, DEP, SAL and MIS, numbered 0 to 3, shown through
 * TransactionTypeCodeEmunConverter.
 */
using VelviDex.Converters;
using System.ComponentModel;

namespace VelviDex.Settings
{
    [TypeConverter(typeof(TransactionTypeCodeEmunConverter))]
    public enum TransactionTypeCodeEnum
    {
        [Description("BUS – Business/Commercial")]
        BUS,
        [Description("DEP – Deposit")]
        DEP,
        [Description("SAL – Salary/Payroll")]
        SAL,
        [Description("MIS – Miscellaneous")]
        MIS,
    }

}
