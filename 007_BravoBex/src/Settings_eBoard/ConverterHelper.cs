/*
 * Maps an enum value to the text of its first Description attribute, falling back to the member
 * name from ToString when the member carries none.
 */
using System;
using System.ComponentModel;

namespace BravoBex.Settings_eBoard
{
    public class ConverterHelper
    {
        public static string GetEnumDescription(Enum enumValue)
        {
            var str = enumValue.ToString();
            var attributes = (DescriptionAttribute[])enumValue.GetType().GetField(str).GetCustomAttributes(typeof(DescriptionAttribute), false);
            if (attributes.Length > 0)
                return attributes[0].Description;

            return str;
        }
    }
}
