/*
 * Holds a cube's mixed list of dimension and measure attributes and finds a dimension among them
 * by identifier.
 */
using System;
using System.Collections.Generic;

namespace Infragistics.Reveal.Core.Mdm
{
    public class Cube
    {
        public Cube()
        {
        }

        public List<Attribute> Attributes { get; set; }

        /// <summary>
        /// Returns the first Dimension whose Id equals id by ordinal string comparison, or null if
        /// none matches; a null Attributes list throws.
        /// </summary>
        public Dimension GetDimension(string id)
        {
            foreach (var attribute in this.Attributes)
            {
                if (attribute is Dimension && attribute.Id == id)
                {
                    return (Dimension)attribute;
                }
            }

            return null;
        }
    }
}
