// Stand-in for the LoadingCircle control: a ring of spokes drawn with System.Drawing whose bright
// spoke turns while Active.
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace LoadingCircle
{
    public class LoadingCircle : Control
    {
        public enum StylePresets { Firefox }

        private readonly Timer timer = new Timer();
        private int position;

        public LoadingCircle()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw
                | ControlStyles.SupportsTransparentBackColor | ControlStyles.UserPaint, true);
            timer.Tick += (s, e) => { position = (position + 1) % Math.Max(1, NumberSpoke); Invalidate(); };
            RotationSpeed = 80;
        }

        public Color Color { get; set; } = Color.DarkGray;
        public int InnerCircleRadius { get; set; } = 8;
        public int OuterCircleRadius { get; set; } = 10;
        public int NumberSpoke { get; set; } = 10;
        public int SpokeThickness { get; set; } = 4;
        public StylePresets StylePreset { get; set; }

        public int RotationSpeed
        {
            get => timer.Interval;
            set => timer.Interval = Math.Max(1, value);
        }

        public bool Active
        {
            get => timer.Enabled;
            set { timer.Enabled = value; Invalidate(); }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            int count = Math.Max(1, NumberSpoke);
            var center = new PointF(Width / 2f, Height / 2f);
            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias;
            for (int i = 0; i < count; i++)
            {
                // The spoke at the current position is drawn in full colour, the ones behind it fade.
                int age = (position - i + count) % count;
                int alpha = Active ? 255 - age * 200 / count : 80;
                double angle = 2 * Math.PI * i / count;
                float cos = (float)Math.Cos(angle), sin = (float)Math.Sin(angle);
                using (var pen = new Pen(Color.FromArgb(alpha, Color), SpokeThickness) { StartCap = LineCap.Round, EndCap = LineCap.Round })
                    e.Graphics.DrawLine(pen, center.X + InnerCircleRadius * cos, center.Y + InnerCircleRadius * sin,
                        center.X + OuterCircleRadius * cos, center.Y + OuterCircleRadius * sin);
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) timer.Dispose();
            base.Dispose(disposing);
        }
    }
}
