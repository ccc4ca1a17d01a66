/*
 * Source of the receiver identification number: the payment control or check number, the payee
 * reference code, or the third member, Blank.
 */
using VelviDex.Converters;
using System.ComponentModel;

namespace VelviDex.Settings
{
    [TypeConverter(typeof(ReceiverIdentificationNumberSourceEnumConverter))]
    public enum ReceiverIdentificationNumberSourceEnum
    {
        [Description("Payment Control# / Check# from Visual")]
        ControlNumber,
        [Description("Payee Reference Code from Visual")]
        PayeeRefCode,
        [Description("Bank")]
        Blank
    }
}
