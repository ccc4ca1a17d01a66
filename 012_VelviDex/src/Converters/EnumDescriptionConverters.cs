using System;
using System.ComponentModel;
using System.Globalization;
using System.Linq;
using BravoBex.Settings_eBoard;

namespace VelviDex.Converters
{
    /// <summary>
    /// Shows an enum member by its Description (the property grid lists and edits it by that text);
    /// members without one show their name. The type descriptor passes the enum type in.
    /// </summary>
    public class EnumDescriptionConverter : EnumConverter
    {
        public EnumDescriptionConverter(Type type) : base(type)
        {
        }

        public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
        {
            if (destinationType == typeof(string) && value is Enum enumValue && Enum.IsDefined(EnumType, enumValue))
                return ConverterHelper.GetEnumDescription(enumValue);
            return base.ConvertTo(context, culture, value, destinationType);
        }

        public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
        {
            var match = Enum.GetValues(EnumType).Cast<Enum>().FirstOrDefault(e => ConverterHelper.GetEnumDescription(e) == value as string);
            return match ?? base.ConvertFrom(context, culture, value);
        }
    }

    public class AppModuleConverter : EnumDescriptionConverter { public AppModuleConverter(Type type) : base(type) { } }
    public class FolderStructureOptionsConverter : EnumDescriptionConverter { public FolderStructureOptionsConverter(Type type) : base(type) { } }
    public class PaymentMethodUsedForAchEnumConverter : EnumDescriptionConverter { public PaymentMethodUsedForAchEnumConverter(Type type) : base(type) { } }
    public class ServiceClassCodeEnumConverter : EnumDescriptionConverter { public ServiceClassCodeEnumConverter(Type type) : base(type) { } }
    public class TransactionCodeEnumConverter : EnumDescriptionConverter { public TransactionCodeEnumConverter(Type type) : base(type) { } }
    public class TransactionTypeCodeEmunConverter : EnumDescriptionConverter { public TransactionTypeCodeEmunConverter(Type type) : base(type) { } }
    public class CreditDebitIdentifierEnumConverter : EnumDescriptionConverter { public CreditDebitIdentifierEnumConverter(Type type) : base(type) { } }
    public class EmailSourceForCustomersEnumConverter : EnumDescriptionConverter { public EmailSourceForCustomersEnumConverter(Type type) : base(type) { } }
    public class EmailSourceForVendorsEnumConverter : EnumDescriptionConverter { public EmailSourceForVendorsEnumConverter(Type type) : base(type) { } }
    public class LogicForCustomerStatementsEnumConverter : EnumDescriptionConverter { public LogicForCustomerStatementsEnumConverter(Type type) : base(type) { } }
    public class ReceiverIdentificationNumberSourceEnumConverter : EnumDescriptionConverter { public ReceiverIdentificationNumberSourceEnumConverter(Type type) : base(type) { } }
    public class StandardEntryClassCodeEnumConverter : EnumDescriptionConverter { public StandardEntryClassCodeEnumConverter(Type type) : base(type) { } }
}
