using System;
using System.Linq;

namespace Infragistics.Olap.FlatData.Adapters
{
    /// <summary>
    /// The DatabaseItemDescriptorBase class represents the metadata shared between columns and tables for an IDb source.
    /// </summary>
    public class DatabaseItemDescriptorBase
    {
        internal DatabaseItemDescriptorBase(string name)
        {
            // A null name throws at Trim, so the null fallback below never takes effect.
            name = name.Trim();
            // A name with spaces is bracketed unless it already starts with "[" or ends with "]".
            // For example, "Order Date" becomes "[Order Date]".
            if (name.Contains(" ") && name[0] != '[' && name[name.Length - 1] != ']')
                name = string.Format("[{0}]", name);

            this.Name = name == null ? string.Empty : name;
        }

        /// <summary>
        /// Gets the name of the item.
        /// </summary>
        /// <remarks>
        /// <para>This property provides the name of the database item. If the name contains embedded spaces, and is not already delimited,
        /// then it will be bracketed when it is specified in the query.</para>
        /// </remarks>
        public string Name { get; private set; }

        /// <summary>
        /// Override of ToString
        /// </summary>
        /// <returns>value of Name property</returns>
        public override string ToString()
        {
            return this.Name;
        }
    }
}
