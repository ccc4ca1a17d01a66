/*
 * Extends the linear-graph data with needle and highlight-needle paths and their needle values.
 * ScaleByViewport rescales the base content first and then the two needle paths, and Serialize
 * reopens the base's object literal to append needlePath, needle, highlightNeedlePath and
 * highlightNeedle in that order before closing it again.
 */
namespace Infragistics.Reveal.Controls.Gauges.VisualData
{
	[System.Runtime.CompilerServices.DontObfuscateAttribute]
	public class LinearGaugeVisualData : LinearGraphVisualData
	{
        public PrimitiveVisualData NeedlePath { get; set; }
        public PrimitiveVisualData HighlightNeedlePath { get; set; }
        public LinearNeedleVisualData Needle { get; set; }
        public LinearNeedleVisualData HighlightNeedle { get; set; }
		/// <summary>
		/// The LinearNeedleVisualData values are plain numbers and are not rescaled; only the two
		/// paths are.
		/// </summary>
		public override void ScaleByViewport()
		{
            base.ScaleByViewport();

            if (NeedlePath != null) 
                NeedlePath.ScaleByViewport(Viewport);
            if (HighlightNeedlePath != null)
                HighlightNeedlePath.ScaleByViewport(Viewport);
        }
		public override string Serialize()
		{
            string serializedBase = base.Serialize();

            System.Text.StringBuilder strBuilder = new System.Text.StringBuilder();

            // The base output is never empty, so each appended entry is preceded by a comma that
            // follows the base's viewport entry.
            bool first = serializedBase.Length == 0;

            if (NeedlePath != null)
            {
                if (first)
                    first = false;
                else
                    strBuilder.Append(", ");
                strBuilder.Append("needlePath: ");
                strBuilder.AppendLine(NeedlePath.Serialize());
            }

            if (Needle != null)
            {
                if (first)
                    first = false;
                else
                    strBuilder.Append(", ");
                strBuilder.Append("needle: ");
                strBuilder.AppendLine(Needle.Serialize());
            }

            if (HighlightNeedlePath != null)
            {
                if (first)
                    first = false;
                else
                    strBuilder.Append(", ");
                strBuilder.Append("highlightNeedlePath: ");
                strBuilder.AppendLine(HighlightNeedlePath.Serialize());
            }            

            if (HighlightNeedle != null)
            {
                if (first)
                    first = false;
                else
                    strBuilder.Append(", ");
                strBuilder.Append("highlightNeedle: ");
                strBuilder.AppendLine(HighlightNeedle.Serialize());
            }

            if (first)
                return serializedBase;

            strBuilder.Append("}");
            // Removing the base's final brace and appending '}' after the new entries keeps one
            // single object; this relies on the base ending in '}' with no trailing newline.
            return serializedBase.Substring(0, serializedBase.Length - 1) + strBuilder.ToString();
		}
    }
}
