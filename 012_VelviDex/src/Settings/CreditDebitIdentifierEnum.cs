/*
 * Credit (direct deposit) or debit (pre-authorized payment) choice, shown through its Description
 * texts and CreditDebitIdentifierEnumConverter.
 */
using VelviDex.Converters;
using System.ComponentModel;

namespace VelviDex.Settings
{
    [TypeConverter(typeof(CreditDebitIdentifierEnumConverter))]
    public enum CreditDebitIdentifierEnum
    {
        [Description("C - Credit Disbursements (Direct Deposit)")]
        C,
        [Description("D - Debit Collections (Pre-Authorized Payment)")]
        D
    }
}
