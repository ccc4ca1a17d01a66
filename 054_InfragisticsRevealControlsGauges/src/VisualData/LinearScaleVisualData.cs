/*
 * Defines the element types used inside linear graph data: label, tickmark and range entries with
 * their list types, the tooltip description, and the abstract tooltip item that needles and ranges
 * derive from. Labels convert their pixel position and size into viewport fractions, and each type
 * writes itself as a small object literal that the owning graph embeds.
 */
namespace Infragistics.Reveal.Controls.Gauges.VisualData
{
	[System.Runtime.CompilerServices.DontObfuscateAttribute]
	public class LinearScaleVisualData
	{
    }

	[System.Runtime.CompilerServices.DontObfuscateAttribute]
	public class LinearGraphScaleLabelVisualDataList : System.Collections.Generic.List<LinearGraphScaleLabelVisualData>
	{
    }

	[System.Runtime.CompilerServices.DontObfuscateAttribute]
	public class LinearGraphScaleLabelVisualData
	{
        /// <summary>
        /// LabelValue can be any object and is written through ToString inside single quotes, so it
        /// must not be null.
        /// </summary>
        public object LabelValue { get; set; }
		public SizeData LabelSize { get; set; }
		public PointData LabelPosition { get; set; }
		public LabelAppearanceData Appearance { get; set; }
		/// <summary>
		/// Position becomes the offset from the viewport's top-left corner divided by the viewport
		/// size, and size is divided by the viewport size; for example x 300 with left 100 and
		/// width 400 gives 0.5.
		/// </summary>
		public void ScaleByViewport(RectData viewport)
		{
            LabelPosition = new PointData((LabelPosition.X - viewport.Left) / viewport.Width, (LabelPosition.Y - viewport.Top) / viewport.Height);
            LabelSize = new SizeData(LabelSize.Width / viewport.Width, LabelSize.Height / viewport.Height);
        }
		public string Serialize()
		{
            string labelValueContent = this.LabelValue.ToString();
            string retVal = "{ labelValue: '" + labelValueContent + "', labelSize: { width: " + LabelSize.Width + ", height: " + LabelSize.Height + "}";
            retVal += ", labelPosition: { x: " + this.LabelPosition.X + ", y: " + LabelPosition.Y + "}";
            retVal += ", appearance: " + this.Appearance.Serialize() + "}";
            return retVal;
		}
    }

	[System.Runtime.CompilerServices.DontObfuscateAttribute]
	public class LinearGraphScaleTickmarkVisualDataList : System.Collections.Generic.List<LinearGraphScaleTickmarkVisualData>
	{
    }

	[System.Runtime.CompilerServices.DontObfuscateAttribute]
	public class LinearGraphScaleTickmarkVisualData
	{
        public PrimitiveVisualData TickPath { get; set; }
		public string Serialize()
		{
            return "{ tickPath: " + this.TickPath.Serialize() + "}";
        }
    }

	[System.Runtime.CompilerServices.DontObfuscateAttribute]
	public class LinearGraphRangeVisualDataList : System.Collections.Generic.List<LinearGraphRangeVisualData>
	{
    }

	[System.Runtime.CompilerServices.DontObfuscateAttribute]
	public class LinearGraphRangeVisualData : ToolTipItemVisualData
	{
        public PrimitiveVisualData RangePath { get; set; }
        public override string Serialize()
        {
            return "{ rangePath: " + this.RangePath.Serialize() + ", type: '" + this.Type + "'}";
        }
        /// <summary>
        /// The 'range' tag identifies this entry when it is embedded as a tooltip item, matching
        /// the 'needle' tag of linear needles.
        /// </summary>
        public override string Type
        {
            get { return "range"; }
        }
    }

	[System.Runtime.CompilerServices.DontObfuscateAttribute]
	public class LinearGraphToolTipVisualData
	{
        public ToolTipItemVisualData Item { get; set; }
        public ColorData Outline { get; set; }
        public ColorData ItemBrush { get; set; }
        public double Thickness { get; set; }
		/// <summary>
		/// Outline and ItemBrush are dereferenced unconditionally and must be set; Item is written
		/// only when present.
		/// </summary>
		public string Serialize()
		{
            System.Text.StringBuilder sb = new System.Text.StringBuilder();

            sb.Append("{ ");
            sb.Append("item: ");
            if (this.Item != null)
                sb.Append(this.Item.Serialize());
            sb.Append(", ");


            sb.Append("outline: ");            
            sb.Append(this.Outline.Serialize());
            sb.Append(", ");
            sb.Append("itemBrush: ");
            sb.Append(this.ItemBrush.Serialize());
            sb.Append(", ");

            sb.Append("thickness: ");
            sb.Append(this.Thickness.ToString());
            
            sb.Append("}");            

            return sb.ToString();
        }
    }

	[System.Runtime.CompilerServices.DontObfuscateAttribute]
	public abstract class ToolTipItemVisualData
	{
        /// <summary>
        /// Type names the kind of item, such as 'needle' or 'range', and each subclass writes it
        /// into its serialized text.
        /// </summary>
        abstract public string Type { get; }

        // instances can be serialized recursively
        abstract public System.String Serialize();
    }
}
