using System;
using System.ComponentModel;
using System.Globalization;
using BMScommon;

namespace CydaLin.PresentationLayer.Converters
{
    /// <summary>
    /// Shows an enum member by its Description text where it has one, otherwise by its name
    /// (NodeType.SubAssembly shows as "Leg", NodeType.Operation as "Operation").
    /// </summary>
    public class EnumDescriptionTypeConverter : EnumConverter
    {
        public EnumDescriptionTypeConverter(Type type) : base(type)
        {
        }

        public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
        {
            return destinationType == typeof(string) && value is Enum enumValue && Enum.IsDefined(EnumType, value)
                ? EnumHelper.GetEnumDescription(enumValue)
                : base.ConvertTo(context, culture, value, destinationType);
        }
    }
}
