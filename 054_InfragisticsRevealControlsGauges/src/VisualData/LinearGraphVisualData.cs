/*
 * Forms the shared part of linear graph and gauge data: scale, backing, underlay and overlay
 * paths, label, tickmark and range lists, an optional tooltip, a name and the Viewport the
 * geometry was produced in. Both methods are virtual; subclasses call the base first and then
 * handle their own members. ScaleByViewport turns the geometry into fractions of the viewport, and
 * Serialize writes an object literal ending in a bare closing brace, which derived Serialize
 * overrides cut off to append further entries. Viewport must be set before either method runs.
 */
namespace Infragistics.Reveal.Controls.Gauges.VisualData
{
	[System.Runtime.CompilerServices.DontObfuscateAttribute]
	public abstract class LinearGraphVisualData
	{
		public PrimitiveVisualData ScalePath { get; set; }
		public PrimitiveVisualData BackingPath { get; set; }
		public PrimitiveVisualData UnderlayPath { get; set; }
		public PrimitiveVisualData OverlayPath { get; set; }
		/// <summary>
		/// LinearScaleVisualData declares no members, and Scale is neither rescaled nor serialized.
		/// </summary>
		public LinearScaleVisualData Scale { get; set; }
		public LinearGraphScaleLabelVisualDataList ScaleLabels { get; set; }
		public LinearGraphScaleTickmarkVisualDataList ScaleTickmarks { get; set; }
		public LinearGraphRangeVisualDataList Ranges { get; set; }
		/// <summary>
		/// ToolTip is serialized but not rescaled; its item's Type string tells needle and range
		/// items apart.
		/// </summary>
		public LinearGraphToolTipVisualData ToolTip { get; set; }
		public string Name { get; set; }
		/// <summary>
		/// Rescales only the members present; overriding classes call this first so the shared
		/// geometry and their own paths are normalized in the same pass. Label changes are
		/// cumulative, so a second call rescales already relative values again.
		/// </summary>
		public virtual void ScaleByViewport()
		{
            if (ScalePath != null)
                ScalePath.ScaleByViewport(Viewport);
            if (BackingPath != null)
                BackingPath.ScaleByViewport(Viewport);
            if (UnderlayPath != null)
                UnderlayPath.ScaleByViewport(Viewport);
            if (OverlayPath != null)
                OverlayPath.ScaleByViewport(Viewport);

            // Each label divides its offset from the viewport corner by the viewport size; with
            // left 0, top 0, width 400 and height 50, a label at (100, 25) sized 40 by 10 becomes
            // (0.25, 0.5) sized 0.1 by 0.2.
            if (ScaleLabels != null)
            {
                foreach (LinearGraphScaleLabelVisualData label in ScaleLabels)
                {
                    label.ScaleByViewport(Viewport);
                }
            }
            // Tickmarks and ranges are rescaled through their path; entries without one are
            // skipped.
            if (ScaleTickmarks != null)
            {
                foreach (LinearGraphScaleTickmarkVisualData tickmark in ScaleTickmarks)
                {
                    if (tickmark.TickPath != null)
                        tickmark.TickPath.ScaleByViewport(Viewport);
                }
            }
            if (Ranges != null)
            {
                foreach (LinearGraphRangeVisualData range in Ranges)
                {
                    if (range.RangePath != null)
                        range.RangePath.ScaleByViewport(Viewport);
                }
            }
        }
		/// <summary>
		/// Writes entries in block order with a comma before every entry but the first; viewport is
		/// always written last, so the result is never empty.
		/// </summary>
		public virtual string Serialize()
		{
            System.Text.StringBuilder strBuilder = new System.Text.StringBuilder();

            bool first = true;

            strBuilder.AppendLine("{");

            if (this.ScalePath != null)
            {
                if (first)
                    first = false;
                else
                    strBuilder.Append(", ");
                strBuilder.Append("scalePath: ");
                strBuilder.AppendLine(this.ScalePath.Serialize());
            }

            if (this.BackingPath != null)
            {
                if (first)
                    first = false;
                else
                    strBuilder.Append(", ");
                strBuilder.Append("backingPath: ");
                strBuilder.AppendLine(this.BackingPath.Serialize());
            }

            if (this.UnderlayPath != null)
            {
                if (first)
                    first = false;
                else
                    strBuilder.Append(", ");
                strBuilder.Append("underlayPath: ");
                strBuilder.AppendLine(this.UnderlayPath.Serialize());
            }

            if (this.OverlayPath != null)
            {
                if (first)
                    first = false;
                else
                    strBuilder.Append(", ");
                strBuilder.Append("overlayPath: ");
                strBuilder.AppendLine(this.OverlayPath.Serialize());
            }

            if (this.ScaleLabels != null)
            {
                if (first)
                    first = false;
                else
                    strBuilder.Append(", ");

                bool firstLabel = true;

                // Lists become bracketed arrays with one element per line; an empty list still
                // writes its key with '[]'.
                strBuilder.Append("scaleLabels: [");
                foreach (LinearGraphScaleLabelVisualData labelData in ScaleLabels)
                {
                    if (firstLabel)
                        firstLabel = false;
                    else
                        strBuilder.Append(", ");
                    strBuilder.AppendLine(labelData.Serialize());
                }
                strBuilder.AppendLine("]");
            }

            if (this.ScaleTickmarks != null)
            {
                if (first)
                    first = false;
                else
                    strBuilder.Append(", ");

                bool firstTickmark = true;

                strBuilder.Append("scaleTickmarks: [");
                foreach (LinearGraphScaleTickmarkVisualData tickmarkData in ScaleTickmarks)
                {
                    if (firstTickmark)
                        firstTickmark = false;
                    else
                        strBuilder.Append(", ");
                    strBuilder.AppendLine(tickmarkData.Serialize());
                }
                strBuilder.AppendLine("]");
            }

            if (Ranges != null)
            {
                if (first)
                    first = false;
                else
                    strBuilder.Append(", ");

                bool firstRange = true;

                strBuilder.Append("ranges: [");
                foreach (LinearGraphRangeVisualData pregion in Ranges)
                {
                    if (firstRange)
                        firstRange = false;
                    else
                        strBuilder.Append(", ");
                    strBuilder.AppendLine(pregion.Serialize());
                }
                strBuilder.AppendLine("]");
            }

            if (Name != null)
            {
                if (first)
                    first = false;
                else
                    strBuilder.Append(", ");

                strBuilder.Append("name: '");
                strBuilder.Append(Name);
                strBuilder.AppendLine("'");
            }

            // The tooltip text is appended without a newline, so the viewport entry that follows
            // continues on the same line.
            if (ToolTip != null)
            {
                if (first)
                    first = false;
                else
                    strBuilder.Append(", ");

                strBuilder.Append("toolTip: ");
                strBuilder.Append(ToolTip.Serialize());
            }

            // Viewport should always be present
            if (first)
                first = false;
            else
                strBuilder.Append(", ");
            strBuilder.Append("viewport: {");
            // The invariant culture fixes the decimal separator of the viewport numbers to a
            // period.
            strBuilder.Append(string.Format(System.Globalization.CultureInfo.InvariantCulture, "left: {0}, top: {1}, width: {2}, height: {3}", Viewport.Left, Viewport.Top, Viewport.Width, Viewport.Height));
            strBuilder.AppendLine("}");

            // Append rather than AppendLine leaves '}' as the very last character, which
            // LinearGaugeVisualData and BulletGraphVisualData strip with Substring before splicing
            // in their own entries; a trailing newline here would make them cut the newline
            // instead and leave the original brace in the middle of their output.
            strBuilder.Append("}");

            return strBuilder.ToString();
		}
        /// <summary>
        /// Layout rectangle the raw geometry is expressed in; its Width and Height are divisors in
        /// label rescaling, and its four values are always serialized.
        /// </summary>
        public RectData Viewport { get; set; }
	}
}
