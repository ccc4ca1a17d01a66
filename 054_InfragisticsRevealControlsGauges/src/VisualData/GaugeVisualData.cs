/*
 * Collects the drawn parts of a gauge, such as paths, label lists, tickmarks, needles and ranges,
 * together with the Viewport rectangle they were laid out in. ScaleByViewport converts the path
 * primitives and the label positions and sizes into fractions of that viewport, and Serialize then
 * writes the whole set as a JavaScript-style object literal with unquoted keys. Viewport must be
 * assigned before either method runs. Neither method is virtual, and the serialized text ends with
 * a newline after the closing brace.
 */
namespace Infragistics.Reveal.Controls.Gauges.VisualData
{
	[System.Runtime.CompilerServices.DontObfuscateAttribute]
	public class GaugeVisualData
	{
        /// <summary>
        /// Path primitives for the scale, needles, backing and the layers drawn under and over the
        /// gauge; each is optional and skipped by both methods when null.
        /// </summary>
        public PrimitiveVisualData ScalePath { get; set; }
        public PrimitiveVisualData NeedlePath { get; set; }
        public PrimitiveVisualData HighlightNeedlePath { get; set; }
        public PrimitiveVisualData BackingPath { get; set; }
        public PrimitiveVisualData UnderlayPath { get; set; }
        public PrimitiveVisualData OverlayPath { get; set; }

        /// <summary>
        /// Scale is neither rescaled nor serialized by this class.
        /// </summary>
        public ScaleVisualData Scale { get; set; }
        /// <summary>
        /// Label lists may be null, but every element inside a list is dereferenced by both
        /// methods, so entries must be non-null.
        /// </summary>
        public ScaleLabelVisualDataList ScaleLabels { get; set; }
        public ScaleLabelVisualDataList TitleLabels { get; set; }
        public ScaleLabelVisualDataList SubtitleLabels { get; set; }
        public ScaleLabelVisualDataList HighlightLabels { get; set; }
        /// <summary>
        /// Tickmarks and ranges each wrap a single path, which ScaleByViewport skips when it is
        /// null.
        /// </summary>
        public ScaleTickmarkVisualDataList ScaleTickmarks { get; set; }
        /// <summary>
        /// Needle data holds only an angle, so it is serialized but never rescaled.
        /// </summary>
        public NeedleVisualData Needle { get; set; }
        public NeedleVisualData HighlightNeedle { get; set; }
        public RangeVisualDataList Ranges { get; set; }

        /// <summary>
        /// Name is written between single quotes when set and omitted entirely when null.
        /// </summary>
        public string Name { get; set; }
		/// <summary>
		/// Normalizes every present path and label against Viewport. Label rescaling is cumulative:
		/// a label at (150, 80) sized 40 by 20 in a viewport with left 100, top 50, width 200 and
		/// height 100 becomes (0.25, 0.3) sized 0.2 by 0.2, and a second call would shift and
		/// shrink it again, so run this once per layout.
		/// </summary>
		public void ScaleByViewport()
        {
            if (ScalePath != null)
                ScalePath.ScaleByViewport(Viewport);
            if (NeedlePath != null)
                NeedlePath.ScaleByViewport(Viewport);
            if (HighlightNeedlePath != null)
                HighlightNeedlePath.ScaleByViewport(Viewport);
            if (BackingPath != null)
                BackingPath.ScaleByViewport(Viewport);
            if (UnderlayPath != null)
                UnderlayPath.ScaleByViewport(Viewport);
            if (OverlayPath != null)
                OverlayPath.ScaleByViewport(Viewport);

            // The four label lists are handled alike; each label replaces its own position and
            // size with viewport-relative values.
            if (ScaleLabels != null)
            {
                foreach(ScaleLabelVisualData label in ScaleLabels)
                {
                    label.ScaleByViewport(Viewport);                    
                }
            }
            if (TitleLabels != null)
            {
                foreach (ScaleLabelVisualData label in TitleLabels)
                {
                    label.ScaleByViewport(Viewport);
                }
            }
            if (SubtitleLabels != null)
            {
                foreach (ScaleLabelVisualData label in SubtitleLabels)
                {
                    label.ScaleByViewport(Viewport);
                }
            }
            if (HighlightLabels != null)
            {
                foreach (ScaleLabelVisualData label in HighlightLabels)
                {
                    label.ScaleByViewport(Viewport);
                }
            }
            // Tickmarks and ranges are rescaled through their path only, and an entry without a
            // path is left untouched.
            if (ScaleTickmarks != null)
            {
                foreach (ScaleTickmarkVisualData tickmark in ScaleTickmarks)
                {
                    if (tickmark.TickPath != null)
                        tickmark.TickPath.ScaleByViewport(Viewport);
                }
            }
            if (Ranges != null)
            {
                foreach (RangeVisualData range in Ranges)
                {
                    if (range.RangePath != null)
                        range.RangePath.ScaleByViewport(Viewport);
                }
            }

        }
        /// <summary>
        /// Builds the object literal key by key in a fixed order, ending with the viewport entry
        /// that is always written. The first flag puts a comma before every entry except the first
        /// one actually emitted, so absent members leave no stray separators.
        /// </summary>
        public string Serialize()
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

            if (NeedlePath != null)
            {
                if (first)
                    first = false;
                else
                    strBuilder.Append(", ");
                strBuilder.Append("needlePath: ");
                strBuilder.AppendLine(NeedlePath.Serialize());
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

            // Each list becomes a bracketed array with one element per line and commas between
            // elements; an empty list still writes its key, as 'scaleLabels: []'.
            if (this.ScaleLabels != null)
            {
                if (first)
                    first = false;
                else
                    strBuilder.Append(", ");

                bool firstLabel = true;

                strBuilder.Append("scaleLabels: [");
                foreach (ScaleLabelVisualData labelData in ScaleLabels)
                {
                    if (firstLabel)
                        firstLabel = false;
                    else
                        strBuilder.Append(", ");
                    strBuilder.AppendLine(labelData.Serialize());
                }
                strBuilder.AppendLine("]");
            }

            if (this.TitleLabels != null)
            {
                if (first)
                    first = false;
                else
                    strBuilder.Append(", ");

                bool firstLabel = true;

                strBuilder.Append("titleLabels: [");
                foreach (ScaleLabelVisualData labelData in TitleLabels)
                {
                    if (firstLabel)
                        firstLabel = false;
                    else
                        strBuilder.Append(", ");
                    strBuilder.AppendLine(labelData.Serialize());
                }
                strBuilder.AppendLine("]");
            }

            if (this.SubtitleLabels != null)
            {
                if (first)
                    first = false;
                else
                    strBuilder.Append(", ");

                bool firstLabel = true;

                strBuilder.Append("subtitleLabels: [");
                foreach (ScaleLabelVisualData labelData in SubtitleLabels)
                {
                    if (firstLabel)
                        firstLabel = false;
                    else
                        strBuilder.Append(", ");
                    strBuilder.AppendLine(labelData.Serialize());
                }
                strBuilder.AppendLine("]");
            }

            if (this.HighlightLabels != null)
            {
                if (first)
                    first = false;
                else
                    strBuilder.Append(", ");

                bool firstLabel = true;

                strBuilder.Append("highlightLabels: [");
                foreach (ScaleLabelVisualData labelData in HighlightLabels)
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
                foreach(ScaleTickmarkVisualData tickmarkData in ScaleTickmarks)
                {
                    if (firstTickmark)
                        firstTickmark = false;
                    else
                        strBuilder.Append(", ");
                    strBuilder.AppendLine(tickmarkData.Serialize());
                }
                strBuilder.AppendLine("]");
            }

            // The needle objects appear after the tickmarks in the output even though the needle
            // paths are written near the start.
            if (this.Needle != null)
            {
                if (first)
                    first = false;
                else
                    strBuilder.Append(", ");
                strBuilder.Append("needle: ");
                strBuilder.AppendLine(this.Needle.Serialize());
            }

            if (this.HighlightNeedle != null)
            {
                if (first)
                    first = false;
                else
                    strBuilder.Append(", ");
                strBuilder.Append("highlightNeedle: ");
                strBuilder.AppendLine(this.HighlightNeedle.Serialize());
            }

            if (this.Ranges != null)
            {
                if (first)
                    first = false;
                else
                    strBuilder.Append(", ");

                bool firstRange = true;

                strBuilder.Append("ranges: [");
                foreach (RangeVisualData pregion in Ranges)
                {
                    if (firstRange)
                        firstRange = false;
                    else
                        strBuilder.Append(", ");
                    strBuilder.AppendLine(pregion.Serialize());
                }
                strBuilder.AppendLine("]");
            }

            if (this.Name != null)
            {
                if (first)
                    first = false;
                else
                    strBuilder.Append(", ");

                strBuilder.Append("name: '");
                strBuilder.Append(this.Name);
                strBuilder.AppendLine("'");
            }

            // Viewport should always be present
            if (first)
                first = false;
            else
                strBuilder.Append(", ");
            // The viewport numbers are formatted with the invariant culture, so a width of 200.5
            // always prints as 200.5 whatever the current culture; nested serializers format their
            // own numbers.
            strBuilder.Append("viewport: {");            
            // Fails if Viewport is null.
            strBuilder.Append(string.Format(System.Globalization.CultureInfo.InvariantCulture, "left: {0}, top: {1}, width: {2}, height: {3}", Viewport.Left, Viewport.Top, Viewport.Width, Viewport.Height));
            strBuilder.AppendLine("}");

            // The closing brace is written with AppendLine, so the returned text ends in a line
            // break.
            strBuilder.AppendLine("}");

            return strBuilder.ToString();
        }
        /// <summary>
        /// Layout rectangle in the same units as the raw paths and labels; ScaleByViewport divides
        /// label values by its Width and Height, so both should be nonzero, and Serialize reads it
        /// unconditionally.
        /// </summary>
        public RectData Viewport { get; set; }
	}
}
