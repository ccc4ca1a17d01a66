using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System;
namespace Reveal.Sdk
{
    /// <summary>
    /// Used in generating In-Memory Data Source table rows and data-types.
    /// </summary>
    public static class InMemoryDataUtility
    {
        /// <summary>
        /// Generates columns of values.
        /// </summary>
        /// <typeparam name="T">Class object type.</typeparam>
        /// <param name="data">Strongly-typed collection of data with which you are working.</param>
        /// <returns>Properties of the object type from the strongly-typed collection.</returns>
        public static IEnumerable<IEnumerable<object>> GetData<T>(IEnumerable<T> data)
        {
            // Properties are fetched once and sorted by name, so each row's values line up with
            // the columns GetSchema returns for the same type.
            IEnumerable<PropertyInfo> properties = GetProperties(typeof(T)).Where(HasSchemaType);
            foreach (T record in data)
            {
                // The row is a lazy projection; property getters run only when the caller
                // enumerates it, and again on each re-enumeration.
                yield return properties.Select(i => i.GetValue(record));             
            }
        }

        /// <summary>
        /// Returns all columns that are supported in the schema.
        /// </summary>
        /// <typeparam name="T">Class object type.</typeparam>
        /// <returns>All columns with property names for the class type, or else column mapping of properties using the <see cref="RVSchemaColumnAttribute"/>.</returns>
        public static IEnumerable<RVSchemaColumn> GetSchema<T>()
        {
            List<RVSchemaColumn> ret = new List<RVSchemaColumn>();
            foreach (var prop in GetProperties(typeof(T)))
            {
                RVSchemaColumnType? type = null;
                Type instanceType = prop.PropertyType;
                // Only these exact types map to Number; other numeric types such as short or byte
                // are skipped unless an attribute supplies a type.
                if (instanceType == typeof(double) || instanceType == typeof(double?) ||
                    instanceType == typeof(float) || instanceType == typeof(float?) ||
                    instanceType == typeof(decimal) || instanceType == typeof(decimal?) ||
                    instanceType == typeof(int) || instanceType == typeof(int?) ||
                    instanceType == typeof(long) || instanceType == typeof(long?) ||
                    instanceType == typeof(double) || instanceType == typeof(double?))
                {
                    type = RVSchemaColumnType.Number;
                }
                else if (instanceType == typeof(DateTime) || instanceType == typeof(DateTime?))
                {
                    type = RVSchemaColumnType.DateTime;
                }
                else if (instanceType == typeof(TimeSpan) || instanceType == typeof(TimeSpan?))
                {
                    type = RVSchemaColumnType.Time;
                }
                else if (instanceType == typeof(string))
                {
                    type = RVSchemaColumnType.Text;
                }

                // The attribute type wins over the inferred type, so it can both retype a
                // supported property and admit an unsupported one.
                RVSchemaColumnAttribute attr = prop.GetCustomAttribute<RVSchemaColumnAttribute>();
                // A property with no inferred type and no attribute type is left out of the schema
                // entirely, and GetData leaves out its value too.
                if (type == null && (attr == null || attr.Type == null))
                {
                    continue;
                }

                // An attribute with a null name falls back to the property name.
                string name = attr?.Name ?? prop.Name;
                RVSchemaColumnType t = attr?.Type ?? type.Value;

                // Display name is null when the property has no DisplayNameAttribute.
                string displayName = prop.GetCustomAttribute<System.ComponentModel.DisplayNameAttribute>()?.DisplayName;

                var column = new RVSchemaColumn(name, displayName, t);

                ret.Add(column);
            }

            return ret;
        }

        private static bool HasSchemaType(PropertyInfo prop)
        {
            // Mirrors the type inference in GetSchema, so rows carry only schema columns.
            Type t = Nullable.GetUnderlyingType(prop.PropertyType) ?? prop.PropertyType;
            RVSchemaColumnAttribute attr = prop.GetCustomAttribute<RVSchemaColumnAttribute>();
            return (attr != null && attr.Type != null) ||
                t == typeof(double) || t == typeof(float) || t == typeof(decimal) ||
                t == typeof(int) || t == typeof(long) || t == typeof(DateTime) ||
                t == typeof(TimeSpan) || t == typeof(string);
        }

        private static IEnumerable<PropertyInfo> GetProperties(Type type)
        {
            // Ordering by name keeps column order stable regardless of reflection order.
            return type.GetProperties().OrderBy(p => p.Name);
        }
    }
}
