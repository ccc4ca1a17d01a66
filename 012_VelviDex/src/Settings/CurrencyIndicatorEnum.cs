/*
 * Currency choice with two members, CAD as 0 and USD as 1.
 */
namespace VelviDex.Settings
{
    public enum CurrencyIndicatorEnum
    {
        CAD,
        USD
    }
}
