/*
 * Holds one ring of a doughnut series as a list of arcs, and writes it as object-literal text with
 * each arc delegated to its own Serialize.
 */
using System.Runtime.CompilerServices;
using System;
using System.Text;

namespace Infragistics.Reveal.Controls.Charts.VisualData
{
    [DontObfuscate]
	public class RingVisualData
	{
		public ArcVisualDataList Arcs { get; set; }

        public String Serialize()
        {
            StringBuilder str = new StringBuilder();
            bool first = true;

            str.AppendLine("{");
            // With no arc list, the object is written empty as braces only; here the first flag
            // has just this one member to guard.
            if (this.Arcs != null)
            {
                if (first)
                    first = false;
                else
                    str.Append(", ");

                str.AppendLine("arcs: [");
                for (int i = 0; i < Arcs.Count; i++)
                {
                    if (i != 0)
                        str.Append(", ");

                    str.Append(this.Arcs[i].Serialize());
                }
                str.AppendLine("]");
            }

            str.AppendLine("}");
            return str.ToString();
        }
    }
}
