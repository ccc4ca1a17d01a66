/*
 * Marks a cube attribute as a measure; it adds no members of its own.
 */
using System;

namespace Infragistics.Reveal.Core.Mdm
{
    public class Measure : Attribute
    {
        public Measure()
        {
        }
    }
}
