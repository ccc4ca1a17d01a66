/*
 * Holds a chart legend's size, viewport and items, and writes the size and items as object-literal
 * text. Each item is delegated to LegendItemVisualData.Serialize.
 */
using System.Runtime.CompilerServices;
using System;
using System.Text;

namespace Infragistics.Reveal.Controls.Charts.VisualData
{
    [DontObfuscate]
	public class LegendVisualData
	{
		public LegendVisualData()
		{
			// Items starts as an empty list because Serialize reads its Count without a null
			// check.
			this.Items = new LegendVisualDataList();
		}

		public LegendVisualDataList Items { get; set; }
        public Infragistics.Reveal.RectData Viewport { get; set; }
        public double Width { get; set; }
        public double Height { get; set; }

        [DontObfuscate]
        public String Serialize()
        {
            StringBuilder str = new StringBuilder();
            str.AppendLine("{");
            str.AppendLine("width: " + this.Width + ",");
            str.AppendLine("height: " + this.Height + ",");
            str.AppendLine("items: [");
            for (int i = 0; i < this.Items.Count; i++)
            {
                // Items are separated by a comma and a space, and an empty list gives an empty
                // array.
                if (i != 0)
                    str.Append(", ");
                str.Append(this.Items[i].Serialize());
            }
            str.AppendLine("]," );
            str.AppendLine("}");
            return str.ToString();
        }
    }
}
