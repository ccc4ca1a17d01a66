// Stand-in for Infragistics.Win.UltraWinTree.UltraTreePrintDocument: prints the tree's nodes as shown (each
// expanded node's children below it, indented by level, with their text or cells), page after page.
using System.Drawing;
using System.Drawing.Printing;

namespace Infragistics.Win.UltraWinTree
{
    public class UltraTreePrintDocument : PrintDocument
    {
        private UltraTreeNode next;

        public UltraTree Tree { get; set; }

        protected override void OnBeginPrint(PrintEventArgs e)
        {
            base.OnBeginPrint(e);
            next = Tree != null && Tree.Nodes.Count > 0 ? Tree.Nodes[0] : null;
        }

        protected override void OnPrintPage(PrintPageEventArgs e)
        {
            base.OnPrintPage(e);
            var area = e.MarginBounds;
            int h = Tree.Font.Height + 4, indent = 16, y = area.Top;
            for (; next != null && y + h <= area.Bottom; next = next.NextVisibleNode, y += h)
            {
                int x = area.Left + next.Level * indent;
                Tree.PaintNode(e.Graphics, next, new Rectangle(x, y, area.Right - x, h), indent, false);
            }
            e.HasMorePages = next != null;
        }
    }
}
