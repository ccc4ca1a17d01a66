/*
 * Defines the element types inside radial gauge data: label, tickmark, needle and range entries
 * plus their list types. Labels rescale to viewport fractions like the linear ones, while
 * tickmarks and ranges rely on their path primitive; each type serializes itself as a small object
 * literal for GaugeVisualData.Serialize.
 */
namespace Infragistics.Reveal.Controls.Gauges.VisualData
{
	[System.Runtime.CompilerServices.DontObfuscateAttribute]
	public class CommonData
	{
        public string BorderBrush { get; set; }
        public string BorderThickness { get; set; }
    }

	[System.Runtime.CompilerServices.DontObfuscateAttribute]
	public class ScaleVisualData
	{
    }

	[System.Runtime.CompilerServices.DontObfuscateAttribute]
	public class ScaleLabelVisualDataList : System.Collections.Generic.List<ScaleLabelVisualData>
	{
    }

	[System.Runtime.CompilerServices.DontObfuscateAttribute]
	public class ScaleLabelVisualData
	{
        /// <summary>
        /// Unlike the linear label, LabelValue is a string and is concatenated directly, so a null
        /// value prints as empty quotes.
        /// </summary>
        public string LabelValue { get; set; }
		public SizeData LabelSize { get; set; }
		public PointData LabelPosition { get; set; }
		public LabelAppearanceData Appearance { get; set; }
		/// <summary>
		/// Same mapping as the linear label: with left 0, top 0, width 200 and height 200, a label
		/// at (50, 100) sized 20 by 10 becomes (0.25, 0.5) sized 0.1 by 0.05.
		/// </summary>
		public void ScaleByViewport(RectData viewport)
		{
            LabelPosition = new PointData((LabelPosition.X - viewport.Left)/viewport.Width, (LabelPosition.Y - viewport.Top)/viewport.Height);
            LabelSize = new SizeData(LabelSize.Width / viewport.Width, LabelSize.Height / viewport.Height);
        }
        public string Serialize()
        {
            return "{ labelValue: '" + this.LabelValue + "', labelSize: { width: " + this.LabelSize.Width + ", height: " + this.LabelSize.Height + "}, labelPosition: { x: " + this.LabelPosition.X + ", y: " + LabelPosition.Y + "}, appearance: " + this.Appearance.Serialize() + "}";
        }
    }

	[System.Runtime.CompilerServices.DontObfuscateAttribute]
	public class ScaleTickmarkVisualDataList : System.Collections.Generic.List<ScaleTickmarkVisualData>
	{
    }

	[System.Runtime.CompilerServices.DontObfuscateAttribute]
	public class ScaleTickmarkVisualData
	{
		public PrimitiveVisualData TickPath { get; set; }
		public string Serialize()
		{
            return "{ tickPath: " + this.TickPath.Serialize() + "}";
        }
    }

	[System.Runtime.CompilerServices.DontObfuscateAttribute]
	public class NeedleVisualData
	{
        public double Angle { get; set; }
        /// <summary>
        /// The angle is formatted through ToString in the current culture, and NeedleVisualData
        /// carries no type tag.
        /// </summary>
        public string Serialize()
        {
            return "{ angle: " + this.Angle.ToString() + "}";
        }
    }

	[System.Runtime.CompilerServices.DontObfuscateAttribute]
	public class RangeVisualDataList : System.Collections.Generic.List<RangeVisualData>
	{
    }

	[System.Runtime.CompilerServices.DontObfuscateAttribute]
	public class RangeVisualData
	{
        public PrimitiveVisualData RangePath { get; set; }

        public string Serialize()
        {
            return "{ rangePath: " + this.RangePath.Serialize() + "}";
        }
    }
}
