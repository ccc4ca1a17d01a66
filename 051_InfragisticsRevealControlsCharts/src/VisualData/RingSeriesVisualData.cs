/*
 * Holds one doughnut ring series, with its name, label and leader line settings and its rings.
 * Serialize writes it as object-literal text, which DoughnutChartVisualData embeds in its series
 * array. Each ring is delegated to RingVisualData.Serialize, and string members go through
 * EscapeString.
 */
using System.Runtime.CompilerServices;
using System.Globalization;
using System;
using System.Text;

namespace Infragistics.Reveal.Controls.Charts.VisualData
{
    [DontObfuscate]
	public class RingSeriesVisualData
	{
        public string Name { get; set; }
		public double LabelExtent { get; set; }
        public string LabelsPosition { get; set; }
        public string LeaderLineType { get; set; }
        public bool LeaderLineVisibility { get; set; }
        public double LeaderLineMargin { get; set; }
        public RingVisualDataList Rings { get; set; }

        /// <summary>
        /// String members are wrapped in single quotes, with backslashes and quotes escaped.
        /// </summary>
        public String Serialize()
        {
            StringBuilder str = new StringBuilder();
            // first controls the comma before each optional member; string members are skipped
            // when null and numbers when NaN.
            bool first = true;

            str.AppendLine("{");

            if (this.Name != null)
            {
                if (first)
                    first = false;
                else
                    str.Append(", ");

                str.Append("name: ");
                str.AppendLine("'" + EscapeString(this.Name) + "'");
            }

            if (!Double.IsNaN(this.LabelExtent))
            {
                if (first)
                    first = false;
                else
                    str.Append(", ");

                str.Append("labelExtent: ");
                str.AppendLine(this.LabelExtent.ToString(CultureInfo.InvariantCulture));
            }   

            if (this.LabelsPosition != null)
            {
                if (first)
                    first = false;
                else
                    str.Append(", ");

                str.Append("labelsPosition: ");
                str.AppendLine("'" + EscapeString(this.LabelsPosition) + "'");
            }

            if (this.LeaderLineType != null)
            {
                if (first)
                    first = false;
                else
                    str.Append(", ");

                str.Append("leaderLineType: ");
                str.AppendLine("'" + EscapeString(this.LeaderLineType) + "'");
            }

            // leaderLineVisibility is always written.
            if (first)
                first = false;
            else
                str.Append(", ");

            // Because this member is unconditional, first is false from here on, which the literal
            // comma before rings relies on.
            str.Append("leaderLineVisibility: ");
            str.AppendLine(this.LeaderLineVisibility ? "true" : "false");

            if (!Double.IsNaN(this.LeaderLineMargin))
            {
                if (first)
                    first = false;
                else
                    str.Append(", ");

                str.Append("leaderLineMargin: ");
                str.AppendLine(this.LeaderLineMargin.ToString(CultureInfo.InvariantCulture));
            }

            // Rings is read without a null check, so every series needs a ring list, even an empty
            // one.
            str.AppendLine(", rings: [");
            for (int i = 0; i < Rings.Count; i++)
            {
                if (i != 0)
                    str.Append(", ");

                str.Append(this.Rings[i].Serialize());
            }
            str.AppendLine("]}");

            return str.ToString();
        }

        /// <summary>
        /// Backslashes are doubled before quotes are escaped, because in the other order the
        /// backslash added before a quote would itself be doubled. Example: the text a'b\c becomes
        /// a\'b\\c. Callers check for null first, since Replace on a null string would throw.
        /// </summary>
        private static string EscapeString(string value)
        {
            return value.Replace("\\", "\\\\").Replace("'", "\\'");
        }
    }
}
