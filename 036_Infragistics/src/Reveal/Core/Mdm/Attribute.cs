/*
 * Base type for cube members, carrying an identifier and a display label.
 */
using System;

namespace Infragistics.Reveal.Core.Mdm
{
    public abstract class Attribute
    {
        protected Attribute()
        {
        }

        public string Id { get; set; }
        public string DisplayName { get; set; }
    }
}
