using System;

namespace Reveal.Sdk
{
    /// <summary>
    /// In-memory data utility attribute class.
    /// </summary>
    [AttributeUsage(AttributeTargets.Property)]
    public class RVSchemaColumnAttribute : Attribute
    {
        /// <summary>
        /// Initializes the attribute with a column name.
        /// </summary>
        /// <param name="name">Column identifier.</param>
        public RVSchemaColumnAttribute(string name)
        {
            // Type stays null here, so GetSchema infers the column type from the property type.
            Name = name;
        }

        /// <summary>
        /// Initializes the attribute with a column name and type.
        /// </summary>
        /// <param name="name">Column identifier.</param>
        /// <param name="type">Column type.</param>
        public RVSchemaColumnAttribute(string name, RVSchemaColumnType type)
        {
            Name = name;
            // An explicit type overrides inference and lets properties of unsupported types appear
            // as columns.
            Type = type;
        }

        /// <summary>
        /// Column identifier.
        /// </summary>
        public string Name { get; }

        /// <summary>
        /// Column type.
        /// </summary>
        public RVSchemaColumnType? Type { get; }
    }

}
