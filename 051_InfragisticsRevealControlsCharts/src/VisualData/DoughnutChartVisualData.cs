/*
 * Holds a laid-out doughnut chart: its size, hole radius, viewport, scaling ratio and a list of
 * ring series, each nesting rings, arcs and slices. ScaleByViewport walks that whole tree and has
 * every slice rewrite its origins relative to the viewport. Serialize writes the chart's own
 * members as object-literal text, then embeds each series' own serialized text.
 */
using System.Runtime.CompilerServices;
using System.Globalization;
using System;
using System.Text;

namespace Infragistics.Reveal.Controls.Charts.VisualData
{
	[DontObfuscate]
	public class DoughnutChartVisualData
	{
        public RingSeriesVisualDataList Series { get; set; }
		public double Height { get; set; }
        public double Width { get; set; }
        public double HoleRadius { get; set; }
        public Infragistics.Reveal.RectData Viewport { get; set; }
        public double DipScalingRatio { get; set; }

        public DoughnutChartVisualData()
        {
            // DipScalingRatio starts at 1, so an unset ratio still writes a neutral value. The
            // other doubles start at 0, and Serialize writes those, since it skips only NaN.
            this.DipScalingRatio = 1d;
        }

        /// <summary>
        /// Every level from Series down to each arc's Slices must be non-null once Series is set.
        /// Viewport must also be set whenever any slice exists, since slices read it without
        /// checks. Each call transforms the slices' current origins, so a second call applies the
        /// transform again.
        /// </summary>
        public virtual void ScaleByViewport()
        {
            if (this.Series != null)
            {
                foreach (RingSeriesVisualData serie in this.Series)
                {
                    foreach (RingVisualData ring in serie.Rings)
                    {
                        foreach (ArcVisualData arc in ring.Arcs)
                        {
                            foreach (SliceVisualData slice in arc.Slices)
                            {
                                slice.ScaleByViewport(this.Viewport);
                            }
                        }
                    }


                }
            }
        }

        public String Serialize()
        {
            StringBuilder str = new StringBuilder();

            // first records whether any member has been written yet, so the separating comma goes
            // before every member except the one that opens the object. Example: with Width NaN
            // and Height 300, height: 300 becomes the first member, with no comma before it.
            bool first = true;

            str.AppendLine("{");

            if (!Double.IsNaN(this.Width))
            {
                if (first)
                    first = false;
                else
                    str.Append(", ");

                str.Append("width: ");
                str.AppendLine(this.Width.ToString(CultureInfo.InvariantCulture));
            }

            if (!Double.IsNaN(this.Height))
            {
                if (first)
                    first = false;
                else
                    str.Append(", ");

                str.Append("height: ");
                str.AppendLine(this.Height.ToString(CultureInfo.InvariantCulture));
            }

            if (!Double.IsNaN(this.HoleRadius))
            {
                if (first)
                    first = false;
                else
                    str.Append(", ");

                str.Append("holeRadius: ");
                str.AppendLine(this.HoleRadius.ToString(CultureInfo.InvariantCulture));
            }

            // The viewport members print with invariant-culture number formatting.
            if (this.Viewport != null)
            {
                if (first)
                    first = false;
                else
                    str.Append(", ");

                str.AppendLine("viewport: {");
                str.Append("left: " + this.Viewport.Left.ToString(CultureInfo.InvariantCulture) + ", top: " + this.Viewport.Top.ToString(CultureInfo.InvariantCulture) + ", width: " + this.Viewport.Width.ToString(CultureInfo.InvariantCulture) + ", height: " + this.Viewport.Height.ToString(CultureInfo.InvariantCulture));
                str.AppendLine("}");
            }

            if (this.Series != null)
            {
                if (first)
                    first = false;
                else
                    str.Append(", ");

                str.AppendLine("series: [");
                for (int i = 0; i < this.Series.Count; i++)
                {
                    if (i != 0)
                        str.Append(", ");

                    str.Append(this.Series[i].Serialize());
                }
                str.AppendLine("]");
            }

            // dipScalingRatio is always written last, preceded by a comma only if some earlier
            // member was written.
            if (!first)
                str.Append(", ");

            str.Append("dipScalingRatio: " + this.DipScalingRatio.ToString(CultureInfo.InvariantCulture));

            str.AppendLine("}");
            return str.ToString();
        }
	}
}
