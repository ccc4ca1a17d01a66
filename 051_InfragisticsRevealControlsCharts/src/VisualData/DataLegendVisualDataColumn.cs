/*
 * Holds the text, bounds, colour, margins and font settings of one cell in a data legend row, and
 * writes them as a nested object literal. DataLegendVisualDataRow calls Serialize for each of its
 * columns. Most values go through the formatter in DataLegendVisualData, so nulls and numbers
 * follow its rules.
 */
using Infragistics.Reveal;
using System.Runtime.CompilerServices;
using System;
using System.Text;

namespace Infragistics.Reveal.Controls.Charts.VisualData
{
	[DontObfuscate]
	public class DataLegendVisualDataColumn
	{
	    public DataLegendVisualDataColumn()
	    {
            // Bounds starts as RectData.Empty, so a column whose layout never sets it still prints
            // a rectangle object instead of the quoted text null.
            this.Bounds = RectData.Empty;
	    }
        public string Text { get; set; }
        public RectData Bounds { get; set; }
        public ColorData TextColor { get; set; }
        public string FontFamily { get; set; }
        public double FontSize { get; set; }
        public String FontWeight { get; set; }
        public String FontStyle { get; set; }
        public String FontStretch { get; set; }
        public double MarginLeft { get; set; }
        public double MarginRight { get; set; }
        public double MarginTop { get; set; }
        public double MarginBottom { get; set; }

        public string Serialize()
        {
            var commaNode = ", ";
            // Six spaces indent these members so they sit inside the row's columns array, which
            // itself uses a three-space prefix.
            var prefix = "      ";

            var str = new StringBuilder();
            str.AppendLine("{");
            str.AppendLine(prefix + Prop("bounds") + DataLegendVisualData.Serialize(Bounds) + commaNode);
            str.AppendLine(prefix + Prop("text") + DataLegendVisualData.Serialize(Text) + commaNode);
            str.AppendLine(prefix + Prop("textColor") + DataLegendVisualData.Serialize(TextColor) + commaNode);
            str.AppendLine(prefix + Prop("marginTop") + DataLegendVisualData.Serialize(MarginTop) + commaNode);
            str.AppendLine(prefix + Prop("marginLeft") + DataLegendVisualData.Serialize(MarginLeft) + commaNode);
            str.AppendLine(prefix + Prop("marginRight") + DataLegendVisualData.Serialize(MarginRight) + commaNode);
            str.AppendLine(prefix + Prop("marginBottom") + DataLegendVisualData.Serialize(MarginBottom) + commaNode);
            // Double quotes inside the family list become single quotes, so the value cannot close
            // its own surrounding quotes. For example, "My Font", serif is written as 'My Font',
            // serif inside double quotes. A null family gives the quoted text null, matching the
            // shared formatter.
            var fontFamilyValue = "\"" + (FontFamily != null ? FontFamily.Replace("\"", "'") : "null") + "\"";
            str.AppendLine(prefix + Prop("fontFamily") + fontFamilyValue + commaNode);
            str.AppendLine(prefix + Prop("fontSize") + DataLegendVisualData.Serialize(FontSize) + commaNode);
            str.AppendLine(prefix + Prop("fontWeight") + DataLegendVisualData.Serialize(FontWeight) + commaNode);
            str.AppendLine(prefix + Prop("fontStyle") + DataLegendVisualData.Serialize(FontStyle) + commaNode);
            // fontStretch is the last member, so it carries no trailing comma before the closing
            // brace.
            str.AppendLine(prefix + Prop("fontStretch") + DataLegendVisualData.Serialize(FontStretch));
            str.AppendLine(prefix + "}");
            return str.ToString();
        }

        internal string Prop(string name)
        {
            return name + ": ";
        }
    }
}
