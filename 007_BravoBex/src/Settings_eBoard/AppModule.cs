using System.ComponentModel;

namespace BravoBex.Settings_eBoard
{
    /// <summary>
    /// Screens of the financial board app whose grids the extended queries add columns to; the
    /// gross profit details grid asks for value 0.
    /// </summary>
    public enum AppModule
    {
        [Description("Gross Profit")]
        GrossProfit,
        [Description("Audits (Financial)")]
        Audits_Financial,
        [Description("Receivables")]
        Receivables,
        [Description("General Ledger")]
        LEDGER,
        [Description("Audit Queries")]
        BMS_Audit_Queries_012
    }

    /// <summary>
    /// Display format of the columns an extended query adds.
    /// </summary>
    public enum FieldFormat
    {
        [Description("General")]
        General,
        [Description("Currency (2 decimals)")]
        CurrencyValue_TwoDecimals,
        [Description("Numeric (0 decimals)")]
        NumericValue_zeroDecimal,
        [Description("Numeric (1 decimal)")]
        NumericValue_OneDecimal,
        [Description("Numeric (2 decimals)")]
        NumericValue_TwoDecimals,
        [Description("Numeric (3 decimals)")]
        NumericValue_ThreeDecimals,
        [Description("Integer")]
        Integer,
        [Description("Percent")]
        percent
    }
}
