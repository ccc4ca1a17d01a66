// Stand-in for Microsoft.VisualBasic.PowerPacks: ShapeContainer fills its parent, lies behind the
// other controls and draws its line and rectangle shapes, which follow their Anchor on resize.
using System.Collections.ObjectModel;
using System.Drawing;
using System.Windows.Forms;

namespace Microsoft.VisualBasic.PowerPacks
{
    public class ShapeContainer : Control
    {
        private Size baseSize;

        public ShapeContainer()
        {
            SetStyle(ControlStyles.SupportsTransparentBackColor | ControlStyles.ResizeRedraw | ControlStyles.UserPaint | ControlStyles.OptimizedDoubleBuffer, true);
            BackColor = Color.Transparent;
            Dock = DockStyle.Fill;
            Shapes = new ShapeCollection(this);
        }

        public ShapeCollection Shapes { get; }

        protected override void OnParentChanged(System.EventArgs e)
        {
            baseSize = Size;
            base.OnParentChanged(e);
        }

        protected override void OnResize(System.EventArgs e)
        {
            // Sizes set before the container is placed are the designer's layout, not a resize.
            if (Parent != null)
            {
                int dx = Width - baseSize.Width, dy = Height - baseSize.Height;
                foreach (var shape in Shapes) shape.Follow(dx, dy);
                baseSize = Size;
            }
            base.OnResize(e);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            foreach (var shape in Shapes) shape.Draw(e.Graphics);
        }
    }

    public class ShapeCollection : Collection<Shape>
    {
        private readonly ShapeContainer owner;

        internal ShapeCollection(ShapeContainer owner) { this.owner = owner; }

        public void AddRange(Shape[] shapes)
        {
            foreach (var shape in shapes) Add(shape);
        }

        protected override void InsertItem(int index, Shape item)
        {
            base.InsertItem(index, item);
            owner.Invalidate();
        }
    }

    public abstract class Shape
    {
        public string Name { get; set; }
        public AnchorStyles Anchor { get; set; } = AnchorStyles.Top | AnchorStyles.Left;
        public Color BorderColor { get; set; } = SystemColors.WindowText;

        internal abstract void Draw(Graphics graphics);

        // Moves or stretches the shape by the container's change in size, as its Anchor says.
        internal abstract void Follow(int dx, int dy);

        internal static void Follow(AnchorStyles anchor, AnchorStyles near, AnchorStyles far, int delta, ref int start, ref int end)
        {
            if ((anchor & far) == 0) return;
            if ((anchor & near) == 0) start += delta;
            end += delta;
        }
    }

    public class LineShape : Shape
    {
        public int X1 { get; set; }
        public int Y1 { get; set; }
        public int X2 { get; set; }
        public int Y2 { get; set; }

        internal override void Draw(Graphics graphics)
        {
            using (var pen = new Pen(BorderColor)) graphics.DrawLine(pen, X1, Y1, X2, Y2);
        }

        internal override void Follow(int dx, int dy)
        {
            int x1 = System.Math.Min(X1, X2), x2 = System.Math.Max(X1, X2), y1 = System.Math.Min(Y1, Y2), y2 = System.Math.Max(Y1, Y2);
            bool leftFirst = X1 <= X2, topFirst = Y1 <= Y2;
            Follow(Anchor, AnchorStyles.Left, AnchorStyles.Right, dx, ref x1, ref x2);
            Follow(Anchor, AnchorStyles.Top, AnchorStyles.Bottom, dy, ref y1, ref y2);
            X1 = leftFirst ? x1 : x2; X2 = leftFirst ? x2 : x1;
            Y1 = topFirst ? y1 : y2; Y2 = topFirst ? y2 : y1;
        }
    }

    public class RectangleShape : Shape
    {
        public Point Location { get; set; }
        public Size Size { get; set; }

        internal override void Draw(Graphics graphics)
        {
            using (var pen = new Pen(BorderColor)) graphics.DrawRectangle(pen, new Rectangle(Location, Size));
        }

        internal override void Follow(int dx, int dy)
        {
            int left = Location.X, right = Location.X + Size.Width, top = Location.Y, bottom = Location.Y + Size.Height;
            Follow(Anchor, AnchorStyles.Left, AnchorStyles.Right, dx, ref left, ref right);
            Follow(Anchor, AnchorStyles.Top, AnchorStyles.Bottom, dy, ref top, ref bottom);
            Location = new Point(left, top);
            Size = new Size(right - left, bottom - top);
        }
    }
}
