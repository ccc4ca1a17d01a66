/*
 * Helpers for reading and classifying item values when building levels and measures.
 * GetPropertyValue reads a named value either from an ItemProxy or by reflection. GetDateInfo,
 * ToDateTime and CanConvertToDateTime back the date levels, and the last two share one lazily
 * created DateTimeConverter. GetDefaultNumericFormat and ToUnderlyingType map a type to a display
 * format or strip Nullable.
 */
using System;
using System.ComponentModel;
using System.Globalization;
using System.Reflection;
using Infragistics.Olap.Core.FlatDataProvider;

namespace Infragistics.Olap.FlatData.Internal
{
    /// <summary>
    /// Utilities class.
    /// </summary>
    internal static class Utils
    {
        /// <summary>
        /// Returns the value's string form, or an empty string for null, and hands the raw value
        /// back through `value`. An ItemProxy is read through its indexer; any other item is read
        /// by reflection on `dataType`.
        /// </summary>
        internal static string GetPropertyValue(Type dataType, object item, string property, out object value)
        {
            value = null;

            //If it's an item proxy, we can't (and don't want to) use reflection
            var proxy = item as Adapters.ItemProxy;
            if (proxy != null)
            {
                value = proxy[property];
                return value == null ? string.Empty : value.ToString();
            }

            // Reflection lookup by name on the declared type. GetProperty returns null when no
            // such public property exists.
            var pInfo = dataType.GetProperty(property);
            value = pInfo.GetValue(item, null);
            return value == null ? string.Empty : value.ToString();
        }

        internal static void GetDateInfo(DateTime date, out int year, out int semester, out int quarter, out string monthName, IFormatProvider formatProvider = null)
        {
            year = date.Year;
            var month = date.Month;
            // Months 1–3 map to quarter 1, 4–6 to quarter 2, 7–9 to quarter 3 and 10–12 to quarter
            // 4. The first two quarters are semester 1 and the rest are semester 2. For example,
            // month 8 fails the `< 4` and `< 7` tests and passes `< 10`, giving quarter 3 and
            // semester 2.
            if (month < 4)
            {
                quarter = 1;
                semester = 1;
            }
            else if (month < 7)
            {
                quarter = 2;
                semester = 1;
            }
            else if (month < 10)
            {
                quarter = 3;
                semester = 2;
            }
            else
            {
                quarter = 4;
                semester = 2;
            }
            if (formatProvider == null)
                formatProvider = CultureInfo.CurrentCulture;
            var info = formatProvider.GetFormat(typeof(DateTimeFormatInfo)) as DateTimeFormatInfo;
            // MonthNames is zero-based, so month 8 reads index 7 of the culture's month name list.
            monthName = info.MonthNames[month - 1];
        }

        static DateTimeConverter dateTimeConverter;
        /// <summary>
        /// A DateTime is returned unchanged. Otherwise the shared converter parses the value, and
        /// null is returned when the converter cannot convert from the value's runtime type.
        /// </summary>
        internal static DateTime? ToDateTime(object value)
        {
            if (value is DateTime)
                return (DateTime)value;
            if (dateTimeConverter == null)
                dateTimeConverter = new System.ComponentModel.DateTimeConverter();
            if (!CanConvertToDateTime(value.GetType()))
                return null;
            return (DateTime)dateTimeConverter.ConvertFrom(value);
        }

        /// <summary>
        /// Used as the gate for adding date levels. It accepts DateTime itself and any type the
        /// standard DateTimeConverter can convert from, such as string.
        /// </summary>
        internal static bool CanConvertToDateTime(Type type)
        {
            if (type == typeof(DateTime))
                return true;
            if (dateTimeConverter == null)
                dateTimeConverter = new System.ComponentModel.DateTimeConverter();
            return dateTimeConverter.CanConvertFrom(type);
        }

        internal static bool IsNumericType(Type type)
        {
            return Core.FlatDataProvider.Utils.IsNumericType(type);
        }

        internal static bool IsNumericType(Type type, out NumericType numericType)
        {
            return Core.FlatDataProvider.Utils.IsNumericType(type, out numericType);
        }

        /// <summary>
        /// Integral types get "d", decimal gets "c", and double or float gets "f". A Nullable type
        /// reaches the Object branch only if IsNumericType accepted it; it is then formatted as its
        /// underlying type, so int? gives "d". Null or non-numeric types give an empty string.
        /// </summary>
        internal static string GetDefaultNumericFormat(Type type)
        {
            if (type == null || !IsNumericType(type))
                return String.Empty;
            var code = Type.GetTypeCode(type);
            switch (code)
            {
                case TypeCode.Byte:
                case TypeCode.SByte:
                case TypeCode.UInt16:
                case TypeCode.UInt32:
                case TypeCode.UInt64:
                case TypeCode.Int16:
                case TypeCode.Int32:
                case TypeCode.Int64:
                    return "d";
                case TypeCode.Decimal:
                    return "c";
                case TypeCode.Double:
                case TypeCode.Single:
                    return "f";
                case TypeCode.Object:
                    if (type.IsGenericType)
                    {
                        var genType = type.GetGenericTypeDefinition();
                        if (genType == typeof(Nullable<>))
                        {
                            var underlying = Nullable.GetUnderlyingType(type);
                            return Utils.GetDefaultNumericFormat(underlying);
                        }
                    }
                    return String.Empty;
                default:
                    return String.Empty;
            }
        }

        static void VerifyFormatProvider(IFormatProvider formatProvider)
        {
            if (formatProvider == null)
                formatProvider = CultureInfo.CurrentCulture;
        }

        /// <summary>
        /// Strips one level of Nullable, so int? becomes int. Other types, including non-generic
        /// ones, come back unchanged, and null stays null.
        /// </summary>
        public static Type ToUnderlyingType(Type type)
        {
            if (type == null)
                return null;
            if (type.IsGenericType && type.GetGenericTypeDefinition() == typeof(Nullable<>))
                return type.GetGenericArguments()[0];
            else
                return type;
        }
    }
}
