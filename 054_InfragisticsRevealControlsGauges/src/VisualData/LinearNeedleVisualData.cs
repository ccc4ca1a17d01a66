/*
 * Carries the value of a linear-gauge needle as a tooltip item, serialized with type 'needle' so a
 * tooltip consumer can tell it apart from a range item.
 */
namespace Infragistics.Reveal.Controls.Gauges.VisualData
{
	[System.Runtime.CompilerServices.DontObfuscateAttribute]
	public class LinearNeedleVisualDataList : System.Collections.Generic.List<LinearNeedleVisualData>
	{
    }

	[System.Runtime.CompilerServices.DontObfuscateAttribute]
	public class LinearNeedleVisualData : ToolTipItemVisualData
	{
        public double Value { get; set; }
        public override string Serialize()
        {
            return "{ value: " + this.Value.ToString() + ", type: '" + this.Type + "'}";
        }
        public override string Type
        {
            get { return "needle"; }
        }
	}
}
