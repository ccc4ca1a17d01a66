/*
 * Describes one series entry of a data legend: its badge (shape, bounds, margins, appearance), the
 * row's own bounds and margins, and the text columns that follow. Serialize writes these as an
 * object literal and embeds each column's serialized text in a columns array. DataLegendVisualData
 * calls Serialize once for every row in its list.
 */
using Infragistics.Reveal;
using System.Collections.Generic;
using System.Runtime.CompilerServices;
using System;
using System.Text;

namespace Infragistics.Reveal.Controls.Charts.VisualData
{
    [DontObfuscate]
	public class DataLegendVisualDataRow
	{
        public DataLegendVisualDataRow()
        {
            // BadgeShape defaults to the text None and Columns to an empty list, so a fresh row
            // serializes without null checks on either.
            this.BadgeShape = "None";
            this.Columns = new List<DataLegendVisualDataColumn>();
        }
        public List<DataLegendVisualDataColumn> Columns { get; set; }
        public int SeriesIndex { get; set; }
	    public RectData BadgeBounds { get; set; }
	    public double BadgeMarginLeft { get; set; }
	    public double BadgeMarginTop { get; set; }
	    public double BadgeMarginRight { get; set; }
	    public double BadgeMarginBottom { get; set; }
        public string BadgeShape { get; set; }
        public PrimitiveAppearanceData BadgeAppearance { get; set; }
        public RectData RowBounds { get; set; }
        public double RowMarginLeft { get; set; }
        public double RowMarginTop { get; set; }
        public double RowMarginRight { get; set; }
        public double RowMarginBottom { get; set; }

        public string Serialize()
        {
            var commaNode = ", ";
            var prefix = "   ";

            var str = new StringBuilder();
            str.AppendLine("{");
            str.AppendLine(prefix + Prop("badgeMarginLeft") + this.BadgeMarginLeft + commaNode);
            str.AppendLine(prefix + Prop("badgeMarginTop") + this.BadgeMarginTop + commaNode);
            str.AppendLine(prefix + Prop("badgeMarginRight") + this.BadgeMarginRight + commaNode);
            str.AppendLine(prefix + Prop("badgeMarginBottom") + this.BadgeMarginBottom + commaNode);
            // A missing badge rectangle becomes an empty object {} here. A missing RowBounds below
            // goes through the shared formatter instead and becomes the quoted text null.
            if (this.BadgeBounds == null)
            {
                str.AppendLine(prefix + Prop("badgeBounds") + "{}" + commaNode);
            }
            else
            {
                str.AppendLine(prefix + Prop("badgeBounds") + DataLegendVisualData.Serialize(this.BadgeBounds) + commaNode);
            }
            str.AppendLine(prefix + Prop("badgeShape") + DataLegendVisualData.Serialize(this.BadgeShape) + commaNode);
            // The badgeAppearance member is left out entirely when no appearance is set, so it is
            // optional in the output.
            if (this.BadgeAppearance != null)
            {
                str.AppendLine(prefix + Prop("badgeAppearance") + this.BadgeAppearance.Serialize() + commaNode);
            }
            str.AppendLine(prefix + Prop("rowBounds") + DataLegendVisualData.Serialize(this.RowBounds) + commaNode);
            str.AppendLine(prefix + Prop("rowMarginLeft") + this.RowMarginLeft + commaNode);
            str.AppendLine(prefix + Prop("rowMarginTop") + this.RowMarginTop + commaNode);
            str.AppendLine(prefix + Prop("rowMarginRight") + this.RowMarginRight + commaNode);
            str.AppendLine(prefix + Prop("rowMarginBottom") + this.RowMarginBottom + commaNode);
            var columnNodes = new List<string>();
            foreach (var c in this.Columns)
            {
                columnNodes.Add(c.Serialize());
            }
            str.AppendLine(prefix + Prop("columns") + "[");
            // The two prefixes give the first column a six-space indent, and every later column
            // gets the same indent after the joining comma and line break. With no columns, the
            // line holds only the indent.
            str.AppendLine(prefix + prefix + String.Join(", \n" + prefix + prefix, columnNodes.ToArray()));
            str.AppendLine(prefix + "]");
            str.AppendLine("}");
            return str.ToString();
        }

        internal string Prop(string name)
        {
            return name + ": ";
        }
    }
}
