using System;
using System.ComponentModel;

namespace BMScommon
{
    public class EnumHelper
    {
        public static string GetEnumDescription(Enum enumValue)
        {
            string str = enumValue.ToString();
            object[] customAttributes = enumValue.GetType().GetField(str).GetCustomAttributes(typeof(DescriptionAttribute), false);
            if (customAttributes.Length != 0)
            {
                return ((DescriptionAttribute)customAttributes[0]).Description;
            }
            return str;
        }

        public static string GetEnumDescription2<T>(T source)
        {
            var objs = source.GetType().GetField(source.ToString())
                .GetCustomAttributes(typeof(DescriptionAttribute), false) as DescriptionAttribute[];
            if (objs.Length != 0)
                return objs[0].Description;

            return source.ToString();
        }
    }
}
