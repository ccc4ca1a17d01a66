/*
 * Holds a laid-out pie chart: its slices, an optional others slice, size, viewport and layout
 * factors. ScaleByViewport converts every slice's coordinates into fractions of the viewport only
 * once. Serialize writes the chart and each slice's own text as an object literal.
 */
using System.Runtime.CompilerServices;
using System.Collections.Generic;
using System;
using System.Text;

namespace Infragistics.Reveal.Controls.Charts.VisualData
{
    [DontObfuscate]
	public class PieChartVisualData
	{
		public PieChartVisualData()
		{
			// Slices and Others start as empty lists and DipScalingRatio starts at 1, so a new
			// chart serializes an empty slices array and a neutral ratio.
			this.Slices = new PieSliceVisualDataList();
			this.Others = new List<Object>();
            this.DipScalingRatio = 1;
		}

		public PieSliceVisualDataList Slices { get; set; }
		public PieSliceVisualData OthersSlice { get; set; }
		public String Name { get; set; }

		public Infragistics.Reveal.RectData Viewport { get; set; }
        public double Width { get; set; }
        public double Height { get; set; }
        public List<Object> Others { get; set; }
        public double RadiusFactor { get; set; }
        public double LeaderLineMargin { get; set; }
        public Boolean IsViewportScaled { get; set; }
        public Double DipScalingRatio { get; set; }

		public void ScaleByViewport()
        {
            // IsViewportScaled is set before any slice is touched, so a repeated call returns at
            // once and coordinates already in viewport fractions are not divided again. Viewport
            // must be set for the first call.
            if (this.IsViewportScaled)
                return;
            this.IsViewportScaled = true;

            for (int i = 0; i < this.Slices.Count; i++)
            {
                this.Slices[i].ScaleByViewport(this.Viewport);
            }
            if (this.OthersSlice != null)
                this.OthersSlice.ScaleByViewport(this.Viewport);
        }

        public String Serialize()
        {
            StringBuilder str = new StringBuilder();

            str.AppendLine("{");

            // Name is written as a quoted, escaped string, or as null when not set.
            str.AppendLine("name: " + (this.Name == null ? "null" : "\"" + this.Name.Replace("\\", "\\\\").Replace("\"", "\\\"") + "\"") + ",");
            str.AppendLine("leaderLineMargin: " + this.LeaderLineMargin + ",");
            str.AppendLine("radiusFactor: " + this.RadiusFactor + ",");
            str.AppendLine("width: " + this.Width + ",");
            str.AppendLine("height: " + this.Height + ",");
            str.AppendLine("isViewportScaled: " + (this.IsViewportScaled ? "true" : "false") + ", ");
            str.AppendLine("slices: [");
            for (int i = 0; i < this.Slices.Count; i++)
            {
                if (i != 0)
                    str.Append(", ");
                str.Append(this.Slices[i].Serialize());
            }
            str.AppendLine("]," );
            // Viewport is read here without a null check, so it must be set before Serialize runs.
            str.AppendLine("viewport: { left: " + this.Viewport.Left + ", top: " + this.Viewport.Top + ", width: " + this.Viewport.Width + ", height: " + this.Viewport.Height + "}");
            // The leading comma separates this member from the viewport object written on the line
            // above.
            str.Append(", dipScalingRatio: " + this.DipScalingRatio.ToString());
            str.AppendLine("}");
            return str.ToString();
        }
    }
}
