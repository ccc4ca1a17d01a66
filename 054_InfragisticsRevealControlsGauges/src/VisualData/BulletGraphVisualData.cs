/*
 * Holds the drawn geometry of a bullet graph on top of the shared linear-graph data, adding
 * target, value, highlight-value and scale-background paths. ScaleByViewport first lets the base
 * normalize its own paths and labels against Viewport, then does the same for the four extra
 * paths. Serialize splices the extra fields into the base's object literal, so the exact text
 * layout the base produces is a precondition of this class.
 */
namespace Infragistics.Reveal.Controls.Gauges.VisualData
{
	[System.Runtime.CompilerServices.DontObfuscateAttribute]
	public class BulletGraphVisualData : LinearGraphVisualData
	{
        public PrimitiveVisualData TargetValuePath { get; set; }
        public PrimitiveVisualData ValuePath { get; set; }
        public PrimitiveVisualData HighlightValuePath { get; set; }
        public PrimitiveVisualData ScaleBackgroundPath { get; set; }
        public BulletGraphTargetValueVisualData TargetValue { get; set; }
        public ValueVisualData Value { get; set; }
        public ValueVisualData HighlightValue { get; set; }
		/// <summary>
		/// Only the path primitives are rescaled; TargetValue, Value and HighlightValue are left as
		/// they are. Call it once, after Viewport is set, because the base's label rescaling is
		/// applied again on every call.
		/// </summary>
		public override void ScaleByViewport()
		{
            base.ScaleByViewport();

            if (TargetValuePath != null)
                TargetValuePath.ScaleByViewport(Viewport);
            if (ValuePath != null)
                ValuePath.ScaleByViewport(Viewport);
            if (HighlightValuePath != null)
                HighlightValuePath.ScaleByViewport(Viewport);
            if (ScaleBackgroundPath != null)
                ScaleBackgroundPath.ScaleByViewport(Viewport);
        }
		public override string Serialize()
		{
            string serializedBase = base.Serialize();

            System.Text.StringBuilder strBuilder = new System.Text.StringBuilder();

            // The base always emits at least the opening brace and the viewport entry, so first
            // starts false and every field below is prefixed with a comma that follows the
            // viewport.
            bool first = serializedBase.Length == 0;

            // Fields come out in block order, not property order: targetValuePath, targetValue,
            // valuePath, highlightValuePath, value, highlightValue, scaleBackgroundPath.
            if (this.TargetValuePath != null)
            {
                if (first)
                    first = false;
                else
                    strBuilder.Append(", ");
                strBuilder.Append("targetValuePath: ");
                strBuilder.AppendLine(this.TargetValuePath.Serialize());
            }

            if (this.TargetValue != null)
            {
                if (first)
                    first = false;
                else
                    strBuilder.Append(", ");
                strBuilder.Append("targetValue: ");
                strBuilder.AppendLine(this.TargetValue.Serialize());
            }

            if (this.ValuePath != null)
            {
                if (first)
                    first = false;
                else
                    strBuilder.Append(", ");
                strBuilder.Append("valuePath: ");
                strBuilder.AppendLine(this.ValuePath.Serialize());
            }

            if (this.HighlightValuePath != null)
            {
                if (first)
                    first = false;
                else
                    strBuilder.Append(", ");
                strBuilder.Append("highlightValuePath: ");
                strBuilder.AppendLine(this.HighlightValuePath.Serialize());
            }

            if (this.Value != null)
            {
                if (first)
                    first = false;
                else
                    strBuilder.Append(", ");
                strBuilder.Append("value: ");
                strBuilder.AppendLine(this.Value.Serialize());
            }

            if (this.HighlightValue != null)
            {
                if (first)
                    first = false;
                else
                    strBuilder.Append(", ");
                strBuilder.Append("highlightValue: ");
                strBuilder.AppendLine(this.HighlightValue.Serialize());
            }

            if (this.ScaleBackgroundPath != null)
            {
                if (first)
                    first = false;
                else
                    strBuilder.Append(", ");
                strBuilder.Append("scaleBackgroundPath: ");
                strBuilder.AppendLine(this.ScaleBackgroundPath.Serialize());
            }

            if (first)
                return serializedBase;

            strBuilder.Append("}");
            // The base text ends in a bare closing brace, so dropping its last character reopens
            // the object; for example '{ ..., viewport: {...}' plus newline plus '}' loses the
            // final '}' and then gets ', valuePath: ...' and a new '}' appended.
            return serializedBase.Substring(0, serializedBase.Length - 1) + strBuilder.ToString();
		}
    }
}
