/*
 * Four customer statement options, lettered A to D in their Description texts in the same order as
 * their implicit values 0 to 3: no back-dating, back-dating, only discounts and payments
 * subtracted, or receivable amount without taxes.
 */
using VelviDex.Converters;
using System.ComponentModel;

namespace VelviDex.Settings
{
    [TypeConverter(typeof(LogicForCustomerStatementsEnumConverter))]
    public enum LogicForCustomerStatementsEnum
    {
        [Description("A - Do Not allow back-dating")]
        DonotAllowBackDating,
        [Description("B - Allow back-dating")]
        AllowBackDating,
        [Description("C - Subtract only discounts and payments")]
        SubstractOnlyDiscountsAndPayments,
        [Description("D - Receivable amount excluding taxes")]
        HasReceivableAmountExcludingTaxes
    }
}
