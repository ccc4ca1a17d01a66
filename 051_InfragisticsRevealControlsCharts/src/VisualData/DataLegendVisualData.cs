/*
 * Turns a data legend's size, viewport and rows into object-literal text, and provides the
 * per-value formatter that the row and column classes also call. The instance Serialize writes
 * width, height and viewport, then asks each DataLegendVisualDataRow to serialize itself. Each row
 * in turn serializes its DataLegendVisualDataColumn entries, so the text nests legend, then rows,
 * then columns.
 */
using Infragistics.Reveal;
using System.Collections.Generic;
using System.Runtime.CompilerServices;
using System;
using System.Text;

namespace Infragistics.Reveal.Controls.Charts.VisualData
{
	[DontObfuscate]
	public class DataLegendVisualData : IVisualData
    {
        /// <summary>
        /// Formats one value according to its runtime type, and the first branch that matches wins.
        /// RectData and ColorData print as inline objects, and any other IVisualData prints its own
        /// serialized text inside double quotes. A double, int or bool prints bare, and anything
        /// else prints quoted, with null becoming the quoted text null. Example: 3 gives 3, while
        /// the string Bold gives "Bold".
        /// </summary>
        internal static string Serialize(object value)
        {
            var asRect = value as RectData;
            if (asRect != null)
            {
                return "{ left: " + asRect.Left + ", top: " + asRect.Top + ", width: " + asRect.Width + ", height: " + asRect.Height + " }";
            }

            var asColor = value as ColorData;
            if (asColor != null)
            {
                return "{ a: " + asColor.A + ", r: " + asColor.R + ", g: " + asColor.G + ", b: " + asColor.B + " }";
            }

            var asVisualData = value as IVisualData;
            if (asVisualData != null)
                return "\"" + asVisualData.Serialize() + "\"";

            if (value is double || value is int || value is bool)
                return (value.ToString() ?? "");

            return "\"" + (value != null ? value.ToString() : "null") + "\"";
        }

		public DataLegendVisualData()
		{
			this.Rows = new List<DataLegendVisualDataRow>();
		}

		public List<DataLegendVisualDataRow> Rows { get; set; }
	    public RectData Viewport { get; set; }
	    public double Width { get; set; }
	    public double Height { get; set; }

        [DontObfuscate]
        public string Serialize()
        {
            var commaNode = ", ";
            var str = new StringBuilder();
            str.AppendLine("{");
            str.AppendLine(Prop("width") + Width + commaNode);
            str.AppendLine(Prop("height") + Height + commaNode);
            str.AppendLine(Prop("viewport") + Serialize(Viewport) + commaNode);
            var rowNodes = new List<string>();
            foreach (var row in Rows)
                rowNodes.Add(row.Serialize());
            // Each row's text already ends with a line break from AppendLine, so joining with a
            // comma and line break puts the separator on its own line between rows. An empty Rows
            // list leaves the brackets empty.
            str.AppendLine(Prop("rows") + "[");
            str.AppendLine(String.Join(", \n", rowNodes.ToArray()));
            str.AppendLine("]");
            str.AppendLine("}");
            return str.ToString();
	    }

        internal string Prop(string name)
        {
            return name + ": ";
        }
    }
}
