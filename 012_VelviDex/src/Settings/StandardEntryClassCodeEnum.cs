/*
 * ACH standard entry class choices CCD, PPD, Hybrid, IAT and NONE, numbered 0 to 4 by position,
 * each spelled out in its Description text.
 */
using VelviDex.Converters;
using System.ComponentModel;

namespace VelviDex.Settings
{
    [TypeConverter(typeof(StandardEntryClassCodeEnumConverter))]
    public enum StandardEntryClassCodeEnum
    {
        [Description("CCD-Cash Concentration and Disbursement entries for Corporate transactions")]
        CCD,
        [Description("PPD-Prearranged Payments and Deposit entries for consumer items")]
        PPD,
        [Description("Hybrid-Hybrid mode for verification only")]
        Hybrid,
        [Description("IAT-International ACH Transactions")]
        IAT,
        [Description("None")]
        NONE
    }
}
