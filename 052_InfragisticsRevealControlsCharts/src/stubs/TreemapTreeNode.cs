// Stands in for the treemap's layout tree node and the highlighting description of the vendor core
// (no part holds them); written from TreemapNodeFrame and the styling event args.
using System.Collections.Generic;

namespace Infragistics.Reveal
{
    public class HighlightingInfo
    {
        public object Context { get; set; }

        public int StartIndex { get; set; }

        public int EndIndex { get; set; }
    }
}

namespace Infragistics.Reveal.Controls.Charts.Implementation
{
    internal class TreemapTreeNode
    {
        public int SourceItemIndex { get; set; }

        public List<TreemapTreeNode> Children { get; } = new List<TreemapTreeNode>();
    }
}
