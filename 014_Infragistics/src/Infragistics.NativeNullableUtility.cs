/*
 * Gives named helpers for testing, wrapping and unwrapping nullable values: IsNull methods test
 * for a missing value, Unwrap methods extract it, and Wrap methods lift a plain value into its
 * nullable form. The Object overloads return their argument unchanged. Unwrap overloads without a
 * default read Nullable<T>.Value, which throws InvalidOperationException when there is no value.
 * Overloads with a default return that default instead.
 */
using System;

namespace Infragistics
{
    public class NativeNullableUtility
    {
        public static bool IsNull(Object o)
        {
            return o == null;
        }

        public static bool IsNullDateTime(DateTime? o)
        {
            return !o.HasValue;
        }

        public static bool IsNullDouble(double? value)
        {
            return !value.HasValue;
        }

        public static bool IsNullInt(int? value)
        {
            return !value.HasValue;
        }
        public static bool IsNullLong(long? value)
        {
            return !value.HasValue;
        }

        public static bool IsNullBool(bool? value)
        {
            return !value.HasValue;
        }

        public static Object UnwrapNull(Object value)
        {
            return value;
        }

        public static DateTime UnwrapDateTime(DateTime? o)
        {
            // Throws InvalidOperationException if o is null.
            return o.Value;
        }

        public static double UnwrapDouble(double? d)
        {
            return d.Value;
        }

        /// <summary>
        /// Example: null with default 1.5 returns 1.5; 2.0 with default 1.5 returns 2.0.
        /// </summary>
        public static double UnwrapDouble(double? d, double defaultValue)
        {
            if (d == null) return defaultValue;
            return d.Value;
        }

        public static int UnwrapInt(int? i)
        {
            return i.Value;
        }

        public static long UnwrapLong(long? l)
        {
            return l.Value;
        }

        public static long UnwrapLong(long? l, long defaultValue)
        {
            if (l == null) return defaultValue;
            return l.Value;
        }

        public static bool UnwrapBool(bool? b)
        {
            return b.Value;
        }

        /// <summary>
        /// Same rule as the other default overloads: null returns defaultValue, otherwise the
        /// stored int.
        /// </summary>
        public static int UnwrapInt(int? i, int defaultValue)
        {
            if (i != null)
            {
                return i.Value;
            }
            else
            {
                return defaultValue;
            }
        }

        public static Object WrapNull(Object value)
        {
            return value;
        }

        /// <summary>
        /// The implicit conversion means the result always has a value; these never produce null.
        /// </summary>
        public static int? WrapInt(int i)
        {
            return i;
        }

        public static long? WrapLong(long i)
        {
            return i;
        }

        public static double? WrapDouble(double d)
        {
            return d;
        }

        public static Object WrapEnum(Object e)
        {
            return e;
        }

        public static bool? WrapBool(bool b)
        {
            return b;
        }
    }
}
