/*
 * Holds one doughnut slice: an optional embedded pie slice, label and background visuals, origins,
 * state, radius and angles. DoughnutChartVisualData.ScaleByViewport calls ScaleByViewport here to
 * map the origins into viewport fractions. Serialize writes the slice as object-literal text,
 * skipping null objects and NaN numbers. It relies on some members always being written to place
 * its commas.
 */
using Infragistics.Reveal;
using System.Runtime.CompilerServices;
using System;
using System.Text;
using System.Globalization;

namespace Infragistics.Reveal.Controls.Charts.VisualData
{
    [DontObfuscate]
	public class SliceVisualData
	{
		/// <summary>
		/// PieSlice carries a full pie slice, whose own serialized text is embedded unchanged as
		/// the pieSlice member.
		/// </summary>
		public PieSliceVisualData PieSlice { get; set; }
		public BrushAppearanceData Outline { get; set; }
		public DoughnutChartLabelVisualData LabelVisualData { get; set; }
		public PrimitiveVisualData BackgroundPath { get; set; }

		public PointData Origin { get; set; }
		public PointData ExplodedOrigin { get; set; }
		public bool IsExploded { get; set; }
		public bool IsSelected { get; set; }
		public int Index { get; set; }
		public double Radius { get; set; }
		public double StartAngle { get; set; }
        public double EndAngle { get; set; }

        public bool Visibility { get; set; }

        /// <summary>
        /// Only Origin and ExplodedOrigin are mapped, and the embedded PieSlice is left untouched;
        /// both origins and the viewport must be set. Example: origin (300, 150) in a viewport at
        /// left 100, top 50, sized 400 by 200, becomes (0.5, 0.5).
        /// </summary>
        public void ScaleByViewport(Infragistics.Reveal.RectData viewport)
        {
            this.Origin = new PointData((this.Origin.X - viewport.Left) / viewport.Width, (this.Origin.Y - viewport.Top) / viewport.Height);
            this.ExplodedOrigin = new PointData((this.ExplodedOrigin.X - viewport.Left) / viewport.Width, (this.ExplodedOrigin.Y - viewport.Top) / viewport.Height);
        }

        public String Serialize()
        {
            StringBuilder str = new StringBuilder();
            // first places a comma before every member but the first, and the optional nested
            // objects come first.
            bool first = true;

            str.AppendLine("{");
            if (this.PieSlice != null)
            {
                if (first)
                    first = false;
                else
                    str.Append(", ");

                str.Append("pieSlice: ");
                str.AppendLine(this.PieSlice.Serialize());
            }
            if (this.LabelVisualData != null)
            {
                if (first)
                    first = false;
                else
                    str.Append(", ");

                str.Append("labelVisualData: ");
                str.AppendLine(this.LabelVisualData.Serialize());
            }
            if (this.BackgroundPath != null)
            {
                if (first)
                    first = false;
                else
                    str.Append(", ");

                str.Append("backgroundPath: ");
                str.AppendLine(this.BackgroundPath.Serialize());
            }
            if (first)
                first = false;
            else
                str.Append(", ");
            str.Append("isExploded: ");
            // bool.ToString gives True or False, so the value is lower-cased to the literal true
            // or false. From here on first is false, since both state flags are always written.
            str.AppendLine(this.IsExploded.ToString().ToLowerInvariant());
            if (first)
                first = false;
            else
                str.Append(", ");
            str.Append("isSelected: ");
            str.AppendLine(this.IsSelected.ToString().ToLowerInvariant());

            // An origin is written only when both its coordinates are numbers, and either one
            // being NaN drops the whole point. Both origins must be non-null here.
            if (!Double.IsNaN(this.ExplodedOrigin.X) && !Double.IsNaN(this.ExplodedOrigin.Y))
            {
                if (first)
                    first = false;
                else
                    str.Append(", ");

                str.Append("explodedOrigin: ");
                str.AppendLine("{ x: " + this.ExplodedOrigin.X.ToString(CultureInfo.InvariantCulture) + ", y: " + this.ExplodedOrigin.Y.ToString(CultureInfo.InvariantCulture) + "}");
            }

            if (!Double.IsNaN(this.Origin.X) && !Double.IsNaN(this.Origin.Y))
            {
                if (first)
                    first = false;
                else
                    str.Append(", ");

                str.Append("origin: ");
                str.AppendLine("{ x: " + this.Origin.X.ToString(CultureInfo.InvariantCulture) + ", y: " + this.Origin.Y.ToString(CultureInfo.InvariantCulture) + "}");
            }

            // Index is an int, so its widened value is never NaN and index is always written.
            if (!Double.IsNaN(this.Index))
            {
                if (first)
                    first = false;
                else
                    str.Append(", ");

                str.Append("index: ");
                str.AppendLine(this.Index.ToString(CultureInfo.InvariantCulture));
            }

            if (!Double.IsNaN(this.Radius))
            {
                if (first)
                    first = false;
                else
                    str.Append(", ");

                str.Append("radius: ");
                str.AppendLine(this.Radius.ToString(CultureInfo.InvariantCulture));
            }

            // The leading comma is written unconditionally, which works because isExploded has
            // already cleared first.
            str.Append(", visibility: ");
            str.AppendLine(this.Visibility ? "true" : "false");

            // Numbers use the invariant culture's ToString, so the renderer always receives a
            // period as the decimal separator.
            if (!Double.IsNaN(this.StartAngle))
            {
                if (first)
                    first = false;
                else
                    str.Append(", ");

                str.Append("startAngle: ");
                str.AppendLine(this.StartAngle.ToString(CultureInfo.InvariantCulture));
            }

            // endAngle is the last possible member, so the object ends without a trailing comma
            // whether or not either angle is present.
            if (!Double.IsNaN(this.EndAngle))
            {
                if (first)
                    first = false;
                else
                    str.Append(", ");

                str.Append("endAngle: ");
                str.AppendLine(this.EndAngle.ToString(CultureInfo.InvariantCulture));
            }

            str.AppendLine("}");
            return str.ToString();
        }
    }
}
