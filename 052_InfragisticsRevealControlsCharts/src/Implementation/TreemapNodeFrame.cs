/*
 * Holds the visual state of one treemap node (layout rectangles, brushes, header and label
 * margins, alignments and opacities) and blends such states. Interpolate mixes two frames linearly
 * by a fraction p, while InterpolateToEmpty and InterpolateFromEmpty blend one frame against an
 * all-zero state, so a node can shrink to nothing or grow from nothing. ApplyStyleMapping changes
 * this frame in place, copying only the style properties a mapping marks dirty.
 * GetHighlightingInfo turns the frame's node into a one-item highlight range.
 */
using System;
using System.Linq;
using System.Windows;
using Infragistics.Reveal;
namespace Infragistics.Reveal.Controls.Charts.Implementation
{
	internal class TreemapNodeFrame
	{
		/// <summary>
		/// Bounds starts as Rect.Empty, which every interpolation method treats as a zero rectangle
		/// at the origin. Opacity defaults to 1 and FadeOpacity to 0.3. All other numbers start at
		/// 0 and all brushes start null.
		/// </summary>
		public TreemapNodeFrame()
		{
			this.Bounds = System.Windows.Rect.Empty;
			this.Opacity = 1;
			this.FadeOpacity = 0.3;
		}
		public System.Windows.Rect Bounds { get; set; }
		/// <summary>
		/// The constructor does not set this, so it starts as the default Rect struct value rather
		/// than Rect.Empty.
		/// </summary>
		public System.Windows.Rect HighlightedBounds { get; set; }
		public double HighlightOpacity { get; set; }
		public double FillOpacity { get; set; }
		/// <summary>
		/// GetHighlightingInfo reads this without a null check, so it must be set before that call.
		/// </summary>
		public TreemapTreeNode Node { get; set; }
		public string Label { get; set; }
		public string ID { get; set; }
		public System.Windows.Media.Brush FillColor { get; set; }
		public System.Windows.Media.Brush OutlineColor { get; set; }
		public double StrokeThickness { get; set; }
		public double Opacity { get; set; }
		public double FadeOpacity { get; set; }
		public double HeaderHeight { get; set; }
		public double HeaderWidth { get; set; }
		public double HeaderLabelLeftMargin { get; set; }
		public double HeaderLabelTopMargin { get; set; }
		public double HeaderLabelRightMargin { get; set; }
		public double HeaderLabelBottomMargin { get; set; }
		public double LabelLeftMargin { get; set; }
		public double LabelTopMargin { get; set; }
		public double LabelRightMargin { get; set; }
		public double LabelBottomMargin { get; set; }
		public System.Windows.Media.Brush NodeFontBrush { get; set; }
		public System.Windows.Media.Brush HeaderColor { get; set; }
		public TreemapHeaderDisplayMode HeaderDisplayMode { get; set; }
		public System.Windows.HorizontalAlignment LabelHorizontalAlignment { get; set; }
		public System.Windows.VerticalAlignment LabelVerticalAlignment { get; set; }
		/// <summary>
		/// Indicates whether the Bounds of the node have been adjusted due to space from headers and margins.
		/// If this is true the Bounds specify the size of the node as allowed by layout, but the actual size of the displayed node will be less.
		/// </summary>
		public bool IsAdjustedBounds
		{
			get;
			internal set;
		}
		/// <summary>
		/// Node, ID and Label always come from next, whatever p is, so even at p = 0 the blended
		/// frame names the target node. Numbers follow previous + (next - previous) * p, so p = 0
		/// gives previous and p = 1 gives next. p is not clamped, so a value outside 0..1
		/// extrapolates past either end.
		/// </summary>
		internal static TreemapNodeFrame Interpolate(double p, TreemapNodeFrame previous, TreemapNodeFrame next)
		{
			var frame = new TreemapNodeFrame()
			{
				Node = next.Node,
				ID = next.ID,
				Label = next.Label,
			};		
			
			// Rect.Empty holds infinite coordinates and sizes, and arithmetic on them would give
			// non-finite results. An empty rectangle is therefore blended as (0,0,0,0).
			var nextRect = next.Bounds;
			if (nextRect.IsEmpty)
				nextRect = new Rect(0, 0, 0, 0);

			var prevRect = previous.Bounds;
			if (prevRect.IsEmpty)
				prevRect = new Rect(0, 0, 0, 0);

			// Each edge and size is blended separately. For example, if Left goes from 0 to 100
			// and Width from 40 to 80, then at p = 0.25 the result has Left 25 and Width 50.
			frame.Bounds = new System.Windows.Rect(
				prevRect.Left + (nextRect.Left - prevRect.Left) * p,
				prevRect.Top + (nextRect.Top - prevRect.Top) * p,
				prevRect.Width + (nextRect.Width - prevRect.Width) * p,
				prevRect.Height + (nextRect.Height - prevRect.Height) * p);

			// HighlightedBounds goes through the same Empty-to-zero substitution and the same
			// linear blend as Bounds.
			nextRect = next.HighlightedBounds;
			if (nextRect.IsEmpty)
				nextRect = new Rect(0, 0, 0, 0);

			prevRect = previous.HighlightedBounds;
			if (prevRect.IsEmpty)
				prevRect = new Rect(0, 0, 0, 0);

			frame.HighlightedBounds = new System.Windows.Rect(
				prevRect.Left + (nextRect.Left - prevRect.Left) * p,
				prevRect.Top + (nextRect.Top - prevRect.Top) * p,
				prevRect.Width + (nextRect.Width - prevRect.Width) * p,
				prevRect.Height + (nextRect.Height - prevRect.Height) * p);

			// The four brushes are blended by BrushUtil in OKLCH mode. What comes back for null or
			// mismatched brushes is up to that helper.
			frame.FillColor = BrushUtil.GetInterpolation(previous.FillColor, p, next.FillColor, InterpolationMode.OKLCH);
			frame.OutlineColor = BrushUtil.GetInterpolation(previous.OutlineColor, p, next.OutlineColor, InterpolationMode.OKLCH);
			frame.HeaderColor = BrushUtil.GetInterpolation(previous.HeaderColor, p, next.HeaderColor, InterpolationMode.OKLCH);
			frame.NodeFontBrush = BrushUtil.GetInterpolation(previous.NodeFontBrush, p, next.NodeFontBrush, InterpolationMode.OKLCH);
			frame.StrokeThickness = previous.StrokeThickness + (next.StrokeThickness - previous.StrokeThickness) * p;
			frame.HeaderLabelLeftMargin = previous.HeaderLabelLeftMargin + (next.HeaderLabelLeftMargin - previous.HeaderLabelLeftMargin) * p;
			frame.HeaderLabelTopMargin = previous.HeaderLabelTopMargin + (next.HeaderLabelTopMargin - previous.HeaderLabelTopMargin) * p;
			frame.HeaderLabelRightMargin = previous.HeaderLabelRightMargin + (next.HeaderLabelRightMargin - previous.HeaderLabelRightMargin) * p;
			frame.HeaderLabelBottomMargin = previous.HeaderLabelBottomMargin + (next.HeaderLabelBottomMargin - previous.HeaderLabelBottomMargin) * p;
			frame.LabelLeftMargin = previous.LabelLeftMargin + (next.LabelLeftMargin - previous.LabelLeftMargin) * p;
			frame.LabelTopMargin = previous.LabelTopMargin + (next.LabelTopMargin - previous.LabelTopMargin) * p;
			frame.LabelRightMargin = previous.LabelRightMargin + (next.LabelRightMargin - previous.LabelRightMargin) * p;
			frame.LabelBottomMargin = previous.LabelBottomMargin + (next.LabelBottomMargin - previous.LabelBottomMargin) * p;
			frame.HeaderWidth = previous.HeaderWidth + (next.HeaderWidth - previous.HeaderWidth) * p;
			frame.HeaderHeight = previous.HeaderHeight + (next.HeaderHeight - previous.HeaderHeight) * p;
			// Alignments and the header display mode cannot be blended, so they switch at the
			// midpoint. Below 0.5 they keep previous, and from 0.5 on (0.5 included) they take
			// next.
			frame.LabelHorizontalAlignment = p < 0.5 ? previous.LabelHorizontalAlignment : next.LabelHorizontalAlignment;
			frame.LabelVerticalAlignment = p < 0.5 ? previous.LabelVerticalAlignment : next.LabelVerticalAlignment;
			frame.HeaderDisplayMode = p < 0.5 ? previous.HeaderDisplayMode : next.HeaderDisplayMode;
			frame.Opacity = previous.Opacity + (next.Opacity - previous.Opacity) * p;
			frame.FadeOpacity = previous.FadeOpacity + (next.FadeOpacity - previous.FadeOpacity) * p;
			frame.HighlightOpacity = previous.HighlightOpacity + (next.HighlightOpacity - previous.HighlightOpacity) * p;
			frame.FillOpacity = previous.FillOpacity + (next.FillOpacity - previous.FillOpacity) * p;

			return frame;
		}

		/// <summary>
		/// Blends prev toward an all-zero frame: every number, opacity included, shrinks linearly
		/// to 0. The rectangles shrink toward the origin (0,0), not toward their own centre. For
		/// example, Left 100 and Width 40 at p = 0.5 give Left 50 and Width 20. Alignments and the
		/// header mode stay at prev's values for every p.
		/// </summary>
		internal static TreemapNodeFrame InterpolateToEmpty(double p, TreemapNodeFrame prev)
		{
			var frame = new TreemapNodeFrame()
			{
				Node = prev.Node,
				Label = prev.Label,
				ID = prev.ID
			};

			// The target is a zero rectangle at the origin, so the resulting position drifts
			// toward the top-left corner as p grows.
			var nextRect = new System.Windows.Rect(0, 0, 0, 0);

			var prevRect = prev.Bounds;
			if (prevRect.IsEmpty)
				prevRect = new Rect(0, 0, 0, 0);

			frame.Bounds = new System.Windows.Rect(
				prevRect.Left + (nextRect.Left - prevRect.Left) * p,
				prevRect.Top + (nextRect.Top - prevRect.Top) * p,
				prevRect.Width + (nextRect.Width - prevRect.Width) * p,
				prevRect.Height + (nextRect.Height - prevRect.Height) * p);

			nextRect = new System.Windows.Rect(0, 0, 0, 0);

			prevRect = prev.HighlightedBounds;
			if (prevRect.IsEmpty)
				prevRect = new Rect(0, 0, 0, 0);

			frame.HighlightedBounds = new System.Windows.Rect(
				prevRect.Left + (nextRect.Left - prevRect.Left) * p,
				prevRect.Top + (nextRect.Top - prevRect.Top) * p,
				prevRect.Width + (nextRect.Width - prevRect.Width) * p,
				prevRect.Height + (nextRect.Height - prevRect.Height) * p);

			// The brushes are blended toward null; BrushUtil decides what a null end means.
			frame.FillColor = BrushUtil.GetInterpolation(prev.FillColor, p, null, InterpolationMode.OKLCH);
			frame.OutlineColor = BrushUtil.GetInterpolation(prev.OutlineColor, p, null, InterpolationMode.OKLCH);
			frame.HeaderColor = BrushUtil.GetInterpolation(prev.HeaderColor, p, null, InterpolationMode.OKLCH);
			frame.NodeFontBrush = BrushUtil.GetInterpolation(prev.NodeFontBrush, p, null, InterpolationMode.OKLCH);
			frame.StrokeThickness = prev.StrokeThickness + (0 - prev.StrokeThickness) * p;
			frame.HeaderLabelLeftMargin = prev.HeaderLabelLeftMargin + (0 - prev.HeaderLabelLeftMargin) * p;
			frame.HeaderLabelTopMargin = prev.HeaderLabelTopMargin + (0 - prev.HeaderLabelTopMargin) * p;
			frame.HeaderLabelRightMargin = prev.HeaderLabelRightMargin + (0 - prev.HeaderLabelRightMargin) * p;
			frame.HeaderLabelBottomMargin = prev.HeaderLabelBottomMargin + (0 - prev.HeaderLabelBottomMargin) * p;
			frame.LabelLeftMargin = prev.LabelLeftMargin + (0 - prev.LabelLeftMargin) * p;
			frame.LabelTopMargin = prev.LabelTopMargin + (0 - prev.LabelTopMargin) * p;
			frame.LabelRightMargin = prev.LabelRightMargin + (0 - prev.LabelRightMargin) * p;
			frame.LabelBottomMargin = prev.LabelBottomMargin + (0 - prev.LabelBottomMargin) * p;
			frame.HeaderWidth = prev.HeaderWidth + (0 - prev.HeaderWidth) * p;
			frame.HeaderHeight = prev.HeaderHeight + (0 - prev.HeaderHeight) * p;
			frame.LabelHorizontalAlignment = prev.LabelHorizontalAlignment;
			frame.LabelVerticalAlignment = prev.LabelVerticalAlignment;
			frame.HeaderDisplayMode = prev.HeaderDisplayMode;
			frame.Opacity = prev.Opacity + (0 - prev.Opacity) * p;
			frame.FadeOpacity = prev.FadeOpacity + (0 - prev.FadeOpacity) * p;
			frame.HighlightOpacity = prev.HighlightOpacity + (0 - prev.HighlightOpacity) * p;
			frame.FillOpacity = prev.FillOpacity + (0 - prev.FillOpacity) * p;

			return frame;
		
		}

		/// <summary>
		/// Mirrors InterpolateToEmpty: every number grows linearly from 0 to next's value. At p = 0
		/// the frame has zero size and zero opacity, and at p = 1 its numbers equal next's.
		/// Alignments and the header mode take next's values right away instead of switching at
		/// 0.5.
		/// </summary>
		internal static TreemapNodeFrame InterpolateFromEmpty(double p, TreemapNodeFrame next)
		{
			var frame = new TreemapNodeFrame()
			{
				Node = next.Node,
				Label = next.Label,
				ID = next.ID
			};

			// The starting rectangle is zero-sized at the origin, so the node appears to grow out
			// of the top-left corner. For example, next Left 60 and Width 20 at p = 0.5 give Left
			// 30 and Width 10.
			var prevRect = new System.Windows.Rect(0, 0, 0, 0);

			var nextRect = next.Bounds;
			if (nextRect.IsEmpty)
				nextRect = new Rect(0, 0, 0, 0);

			frame.Bounds = new System.Windows.Rect(
				prevRect.Left + (nextRect.Left - prevRect.Left) * p,
				prevRect.Top + (nextRect.Top - prevRect.Top) * p,
				prevRect.Width + (nextRect.Width - prevRect.Width) * p,
				prevRect.Height + (nextRect.Height - prevRect.Height) * p);

			prevRect = new System.Windows.Rect(0, 0, 0, 0);

			nextRect = next.HighlightedBounds;
			if (nextRect.IsEmpty)
				nextRect = new Rect(0, 0, 0, 0);

			frame.HighlightedBounds = new System.Windows.Rect(
				prevRect.Left + (nextRect.Left - prevRect.Left) * p,
				prevRect.Top + (nextRect.Top - prevRect.Top) * p,
				prevRect.Width + (nextRect.Width - prevRect.Width) * p,
				prevRect.Height + (nextRect.Height - prevRect.Height) * p);

			// null stands for the missing starting brush; BrushUtil decides how a blend from null
			// looks.
			frame.FillColor = BrushUtil.GetInterpolation(null, p, next.FillColor, InterpolationMode.OKLCH);
			frame.OutlineColor = BrushUtil.GetInterpolation(null, p, next.OutlineColor, InterpolationMode.OKLCH);
			frame.HeaderColor = BrushUtil.GetInterpolation(null, p, next.HeaderColor, InterpolationMode.OKLCH);
			frame.NodeFontBrush = BrushUtil.GetInterpolation(null, p, next.NodeFontBrush, InterpolationMode.OKLCH);
			frame.StrokeThickness = 0 + (next.StrokeThickness - 0) * p;
			frame.HeaderLabelLeftMargin = 0 + (next.HeaderLabelLeftMargin - 0) * p;
			frame.HeaderLabelTopMargin = 0 + (next.HeaderLabelTopMargin - 0) * p;
			frame.HeaderLabelRightMargin = 0 + (next.HeaderLabelRightMargin - 0) * p;
			frame.HeaderLabelBottomMargin = 0 + (next.HeaderLabelBottomMargin - 0) * p;
			frame.LabelLeftMargin = 0 + (next.LabelLeftMargin - 0) * p;
			frame.LabelTopMargin = 0 + (next.LabelTopMargin - 0) * p;
			frame.LabelRightMargin = 0 + (next.LabelRightMargin - 0) * p;
			frame.LabelBottomMargin = 0 + (next.LabelBottomMargin - 0) * p;
			frame.HeaderWidth = 0 + (next.HeaderWidth - 0) * p;
			frame.HeaderHeight = 0 + (next.HeaderHeight - 0) * p;
			frame.LabelHorizontalAlignment = next.LabelHorizontalAlignment;
			frame.LabelVerticalAlignment = next.LabelVerticalAlignment;
			frame.HeaderDisplayMode = next.HeaderDisplayMode;
			frame.Opacity = 0 + (next.Opacity - 0) * p;
			frame.FadeOpacity = 0 + (next.FadeOpacity - 0) * p;
			frame.HighlightOpacity = 0 + (next.HighlightOpacity - 0) * p;
			frame.FillOpacity = 0 + (next.FillOpacity - 0) * p;

			return frame;

		}

		/// <summary>
		/// The range covers exactly one source item, because StartIndex and EndIndex are both the
		/// node's SourceItemIndex. context is passed through unchanged.
		/// </summary>
		internal Infragistics.Reveal.HighlightingInfo GetHighlightingInfo(object context)
		{
			return new Infragistics.Reveal.HighlightingInfo()
			{
				Context = context,
				StartIndex = Node.SourceItemIndex,
				EndIndex = Node.SourceItemIndex
			};
		}

		/// <summary>
		/// Changes this frame in place instead of building a new one. A property is copied only
		/// when the mapping reports it dirty, so properties the mapping never set keep their
		/// current values. If several mappings are applied in turn, the last dirty value wins.
		/// getNodeFontBrush receives the node and the fill and header brushes after those have been
		/// updated.
		/// </summary>
		internal void ApplyStyleMapping(TreemapTreeNode item,TreemapNodeStyle mapping, Func<TreemapTreeNode, System.Windows.Media.Brush, System.Windows.Media.Brush,System.Windows.Media.Brush> getNodeFontBrush)
		{
			var frame = this;
			// A node counts as a parent only if Children is non-null and holds at least one item.
			// A null or empty list means a leaf, and that choice decides whether HeaderTextColor
			// or TextColor applies below.
			bool isParent = item.Children != null && item.Children.Count > 0;

            if (mapping.IsDirty("Label"))
            {
                frame.Label = mapping.Label;
            }
            if (mapping.IsDirty("Fill"))
            {
                frame.FillColor = mapping.Fill;
            }
            if (mapping.IsDirty("LabelHorizontalAlignment"))
            {
                frame.LabelHorizontalAlignment = mapping.LabelHorizontalAlignment;
            }
            if (mapping.IsDirty("Outline"))
            {
                frame.OutlineColor = mapping.Outline;
            }
            if (mapping.IsDirty("StrokeThickness"))
            {
                frame.StrokeThickness = mapping.StrokeThickness;
            }
            if (mapping.IsDirty("Opacity"))
            {
                frame.Opacity = mapping.Opacity;
            }
            if (mapping.IsDirty("FadeOpacity"))
            {
                frame.FadeOpacity = mapping.FadeOpacity;
            }
            if (mapping.IsDirty("HeaderBackground"))
            {
                frame.HeaderColor = mapping.HeaderBackground;
            }
            // An explicit text colour wins. If there is none, a change to Fill or HeaderBackground
            // recomputes the font brush through the callback, using the FillColor and HeaderColor
            // just assigned above. That is why this block comes after those assignments. If
            // neither changed, NodeFontBrush keeps its earlier value.
            if (isParent)
            {
                if (mapping.IsDirty("HeaderTextColor"))
                {
                    frame.NodeFontBrush = mapping.HeaderTextColor;
				}
				else if (mapping.IsDirty("Fill") || mapping.IsDirty("HeaderBackground"))
				{
					// Parents and leaves call the callback with the same arguments; only the
					// explicit colour property they check differs.
					frame.NodeFontBrush = getNodeFontBrush(item, frame.FillColor, frame.HeaderColor);
				}
            }
            else
            {
                if (mapping.IsDirty("TextColor"))
                {
                    frame.NodeFontBrush = mapping.TextColor;
                }
				else if (mapping.IsDirty("Fill") || mapping.IsDirty("HeaderBackground"))
				{
					frame.NodeFontBrush = getNodeFontBrush(item, frame.FillColor, frame.HeaderColor);
				}
			}

            // A NaN side is skipped, so a mapping can change some sides and leave the others
            // alone. For example, a margin of Left 4 with the other sides NaN changes only
            // HeaderLabelLeftMargin.
            if (mapping.IsDirty("HeaderLabelMargin"))
            {
                if (!double.IsNaN(mapping.HeaderLabelMargin.Left))
                    frame.HeaderLabelLeftMargin = mapping.HeaderLabelMargin.Left;
                if (!double.IsNaN(mapping.HeaderLabelMargin.Top))
                    frame.HeaderLabelTopMargin = mapping.HeaderLabelMargin.Top;
                if (!double.IsNaN(mapping.HeaderLabelMargin.Right))
                    frame.HeaderLabelRightMargin = mapping.HeaderLabelMargin.Right;
                if (!double.IsNaN(mapping.HeaderLabelMargin.Bottom))
                    frame.HeaderLabelBottomMargin = mapping.HeaderLabelMargin.Bottom;
            }
            // Same NaN-skipping rule as the header margins, applied to the body label margins.
            if (mapping.IsDirty("LabelMargin"))
            {
                if (!double.IsNaN(mapping.LabelMargin.Left))
                    frame.LabelLeftMargin = mapping.LabelMargin.Left;
                if (!double.IsNaN(mapping.LabelMargin.Top))
                    frame.LabelTopMargin = mapping.LabelMargin.Top;
                if (!double.IsNaN(mapping.LabelMargin.Right))
                    frame.LabelRightMargin = mapping.LabelMargin.Right;
                if (!double.IsNaN(mapping.LabelMargin.Bottom))
                    frame.LabelBottomMargin = mapping.LabelMargin.Bottom;
            }
				
        }
	}
}
