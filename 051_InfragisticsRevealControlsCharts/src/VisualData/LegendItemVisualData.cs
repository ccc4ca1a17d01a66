/*
 * Holds one chart legend item, with its label, appearances and three rectangles. Serialize writes
 * the item as object-literal text for the items array of LegendVisualData.
 */
using Infragistics.Reveal;
using System.Runtime.CompilerServices;
using System;
using System.Text;

namespace Infragistics.Reveal.Controls.Charts.VisualData
{
	[DontObfuscate]
	public class LegendItemVisualData
	{
		public LegendItemVisualData()
		{
			// LabelBounds starts empty and Appearance starts as a new default appearance, while
			// Bounds and BadgeBounds start null.
			this.LabelBounds = RectData.Empty;
			this.Appearance = new PrimitiveAppearanceData();
		}

		public string Label { get; set; }
		public RectData LabelBounds { get; set; }
		public PrimitiveAppearanceData Appearance { get; set; }
		public LabelAppearanceData LabelAppearance { get; set; }
		public RectData Bounds { get; set; }
		public RectData BadgeBounds { get; set; }

        public String Serialize()
        {
            StringBuilder str = new StringBuilder();
            str.AppendLine("{");
            if (this.Label != null)
                str.AppendLine("label: \"" + this.Label + "\", ");
            if (this.Appearance != null)
                str.AppendLine("appearance: " + this.Appearance.Serialize() + ", ");
            if (this.LabelAppearance != null)
                str.AppendLine("labelAppearance: " + this.LabelAppearance.Serialize() + ", ");

            // A local rectangle formatter, used in place of the shared one in
            // DataLegendVisualData: a null rectangle becomes the bare word null here. As a result,
            // all three bounds members are always present in the output.
            Func<RectData, string> serializeRect = (rect) => rect != null ? "{ left: " + rect.Left + ", top: " + rect.Top + ", width: " + rect.Width + ", height: " + rect.Height + "}" : "null";

            str.AppendLine("bounds: " + serializeRect(this.Bounds) + ", ");
            str.AppendLine("badgeBounds: " + serializeRect(this.BadgeBounds) + ", ");
            str.AppendLine("labelBounds: " + serializeRect(this.LabelBounds));

            str.AppendLine("}");
            return str.ToString();
        }
    }
}
