/*
 * Holds one pie slice's geometry, state, label and drawing data, and provides two steps the pie
 * chart applies to it. ScaleByViewport rewrites paths, label bounds and origins as fractions of
 * the viewport, and Serialize writes the slice as object-literal text. SliceVisualData also embeds
 * a slice of this type in its own output.
 */
using Infragistics.Reveal;
using System.Runtime.CompilerServices;
using System;
using System.Text;

namespace Infragistics.Reveal.Controls.Charts.VisualData
{
    [DontObfuscate]
	public class PieSliceVisualData
	{
		public PieSliceVisualData()
		{
			// LabelBounds starts as RectData.Empty. ScaleByViewport skips an empty rectangle while
			// Serialize still prints it, since both read LabelBounds without a null check.
			this.LabelBounds = RectData.Empty;
		}
		public double StartAngle { get; set; }
		public double EndAngle { get; set; }
		public PointData Origin { get; set; }
		public PointData ExplodedOrigin { get; set; }
		public double Radius { get; set; }
		public double ExplodedRadius { get; set; }
		public double InnerExtentStart { get; set; }
		public double InnerExtentEnd { get; set; }
		public Boolean IsSelected { get; set; }
		public Boolean IsExploded { get; set; }
		public Boolean IsOthersSlice { get; set; }
		public int Index { get; set; }
		public string Label { get; set; }
		public double LabelAngle { get; set; }
		public RectData LabelBounds { get; set; }
		public PrimitiveAppearanceData Appearance { get; set; }
		public LabelAppearanceData LabelAppearance { get; set; }
		public PrimitiveAppearanceData LeaderLineAppearance { get; set; }
		public PathVisualData SlicePath { get; set; }
		public PathVisualData LeaderLinePath { get; set; }

        public void ScaleByViewport(Reveal.RectData viewport)
        {
            if (this.SlicePath != null)
                this.SlicePath.ScaleByViewport(viewport);

            if (this.LeaderLinePath != null)
                this.LeaderLinePath.ScaleByViewport(viewport);

            // The rectangle is converted through its edges, each edge becoming (edge minus
            // viewport start) divided by viewport size. Example: viewport left 100, top 50, width
            // 200, height 100 and label left 150, top 75, width 40, height 20 give left 0.25, top
            // 0.25, right 0.45 and bottom 0.45. That yields width 0.2 and height 0.2.
            if (!this.LabelBounds.IsEmpty)
            {
                var left = (this.LabelBounds.Left - viewport.Left) / viewport.Width;
                var top = (this.LabelBounds.Top - viewport.Top) / viewport.Height;
                var right = (this.LabelBounds.Left + this.LabelBounds.Width - viewport.Left) / viewport.Width;
                var bottom = (this.LabelBounds.Top + this.LabelBounds.Height - viewport.Top) / viewport.Height;


                this.LabelBounds = new RectData(left, top, right - left, bottom - top);
            }
            // Origins go through the same mapping as the label edges, and a zero viewport width or
            // height makes the results infinite or NaN.
            if (this.Origin != null)
                this.Origin = new PointData((this.Origin.X - viewport.Left) / viewport.Width, (this.Origin.Y - viewport.Top) / viewport.Height);
            if (this.ExplodedOrigin != null)
                this.ExplodedOrigin = new PointData((this.ExplodedOrigin.X - viewport.Left) / viewport.Width, (this.ExplodedOrigin.Y - viewport.Top) / viewport.Height);
        }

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
            if (this.LeaderLineAppearance != null)
                str.AppendLine("leaderLineAppearance: " + this.LeaderLineAppearance.Serialize() + ", ");
            if (this.SlicePath != null)
                str.AppendLine("slicePath: " + this.SlicePath.Serialize() + ", ");
            // The leader line path is written only when its own Serialize returns text, so a path
            // can be left out by returning null.
            if (this.LeaderLinePath != null)
            {
                var leaderLinePathSerialized = this.LeaderLinePath.Serialize();
                if (leaderLinePathSerialized != null)
                {
                    str.AppendLine("leaderLinePath: " + leaderLinePathSerialized + ", ");
                }
            }
            // labelAngle and labelBounds are always written and close the object, with labelBounds
            // carrying no trailing comma.
            str.AppendLine("labelAngle: " + this.LabelAngle + ", ");
            str.AppendLine("labelBounds: { left: " + this.LabelBounds.Left + ", top: " + this.LabelBounds.Top + ", width: " + this.LabelBounds.Width + ", height: " + this.LabelBounds.Height + "}");

            str.AppendLine("}");
            return str.ToString();
        }
	}
}
