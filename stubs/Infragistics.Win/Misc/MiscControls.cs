// Stands in for the controls of Infragistics.Win.Misc (UltraButton, UltraPanel, UltraLabel, UltraGroupBox, UltraSplitter, UltraDropDownButton, UltraTile, UltraTilePanel…), each on the nearest standard control.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.Misc
{
    public enum GroupBoxBorderStyle { Default, None, Rectangular, RectangularSolid, RectangularDoubleSolid, Rounded, HeaderSolid, Office2003Ribbon }
    public enum SplitButtonDisplayStyle { Default, DropDownButtonOnly, DropDown }

    public class UltraButton : Button
    {
        private readonly AppearanceSlot appearance;
        public UltraButton() { appearance = new AppearanceSlot(ApplyAppearance); }

        public Appearance Appearance { get { return appearance.Value; } set { appearance.Value = value; } }
        public Appearance HotTrackAppearance { get; set; } = new Appearance();
        public Appearance PressedAppearance { get; set; } = new Appearance();
        public DefaultableBoolean UseFlatMode { get; set; }
        public bool ShowFocusRect { get; set; } = true;
        public bool ShowOutline { get; set; } = true;
        public bool UseAppStyling { get; set; } = true;
        public DefaultableBoolean UseOsThemes { get; set; }
        public bool WrapText { get; set; } = true;
        public Size ImageSize { get; set; } = new Size(16, 16);

        private void ApplyAppearance()
        {
            var a = appearance.Value;
            a.ApplyTo(this);
            var img = a.GetImage();
            if (img != null) { Image = img; TextImageRelation = TextImageRelation.ImageBeforeText; }
            if (a.TextHAlign != HAlign.Default || a.TextVAlign != VAlign.Default)
                TextAlign = Infragistics.Win.Appearance.ToContentAlignment(a.TextHAlign, a.TextVAlign, ContentAlignment.MiddleCenter);
        }
    }

    public class UltraPanel : Panel
    {
        private readonly AppearanceSlot appearance;
        public UltraPanel()
        {
            ClientArea = new Panel { Dock = DockStyle.Fill };
            Controls.Add(ClientArea);
            appearance = new AppearanceSlot(() => Appearance.ApplyTo(this));
        }

        /// <summary>The panel that holds the child controls.</summary>
        public Panel ClientArea { get; }
        public Appearance Appearance { get { return appearance.Value; } set { appearance.Value = value; } }
        public new UIElementBorderStyle BorderStyle
        {
            get { return borderStyle; }
            set { borderStyle = value; base.BorderStyle = value == UIElementBorderStyle.None || value == UIElementBorderStyle.Default ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.FixedSingle; }
        }
        private UIElementBorderStyle borderStyle;
        public bool UseAppStyling { get; set; } = true;

        /// <summary>The client area takes the panel's size at once, also while the designer has suspended layout, so
        /// that the children it anchors later are placed against the real size.</summary>
        protected override void OnSizeChanged(EventArgs e)
        {
            base.OnSizeChanged(e);
            ClientArea.Bounds = DisplayRectangle;
        }
    }

    public class UltraLabel : Label
    {
        private readonly AppearanceSlot appearance;
        public UltraLabel() { appearance = new AppearanceSlot(ApplyAppearance); }
        public Appearance Appearance { get { return appearance.Value; } set { appearance.Value = value; } }
        public UIElementBorderStyle BorderStyleInner { get; set; }
        public bool UseAppStyling { get; set; } = true;
        public bool WrapText { get; set; } = true;

        private void ApplyAppearance()
        {
            var a = appearance.Value;
            a.ApplyTo(this);
            var img = a.GetImage();
            if (img != null) { Image = img; ImageAlign = Infragistics.Win.Appearance.ToContentAlignment(a.ImageHAlign, a.ImageVAlign, ContentAlignment.MiddleLeft); }
            if (a.TextHAlign != HAlign.Default || a.TextVAlign != VAlign.Default)
                TextAlign = Infragistics.Win.Appearance.ToContentAlignment(a.TextHAlign, a.TextVAlign, ContentAlignment.TopLeft);
        }
    }

    public class UltraGroupBox : GroupBox, System.ComponentModel.ISupportInitialize
    {
        void System.ComponentModel.ISupportInitialize.BeginInit() { }
        void System.ComponentModel.ISupportInitialize.EndInit() { }

        private readonly AppearanceSlot appearance;
        public UltraGroupBox() { appearance = new AppearanceSlot(() => Appearance.ApplyTo(this)); }
        public Appearance Appearance { get { return appearance.Value; } set { appearance.Value = value; } }
        public Appearance HeaderAppearance { get; set; } = new Appearance();
        public Appearance ContentAreaAppearance { get; set; } = new Appearance();
        public GroupBoxBorderStyle BorderStyle { get; set; }
        public bool UseAppStyling { get; set; } = true;
    }

    public class UltraSplitter : Splitter
    {
        public bool UseAppStyling { get; set; } = true;
        public bool RestoreExtent { get; set; }
        public Appearance ButtonAppearance { get; set; } = new Appearance();
        public Color DragIndicatorColor { get; set; }
    }

    /// <summary>Lays its tiles out in a grid of NormalModeDimensions cells, each at its PositionInNormalMode.</summary>
    public class UltraTilePanel : Panel, System.ComponentModel.ISupportInitialize
    {
        void System.ComponentModel.ISupportInitialize.BeginInit() { }
        void System.ComponentModel.ISupportInitialize.EndInit() { }

        private Size dimensions;
        public UltraTilePanel() { AutoScroll = true; }
        public TileCollection Tiles { get { return new TileCollection(this); } }
        public Size NormalModeDimensions { get { return dimensions; } set { dimensions = value; PerformLayout(); } }

        protected override void OnLayout(LayoutEventArgs levent)
        {
            base.OnLayout(levent);
            var tiles = new System.Collections.Generic.List<UltraTile>();
            foreach (Control c in Controls) if (c is UltraTile t) tiles.Add(t);
            if (tiles.Count == 0) return;
            int cols = dimensions.Width > 0 ? dimensions.Width : (int)Math.Ceiling(Math.Sqrt(tiles.Count));
            int rows = dimensions.Height > 0 ? dimensions.Height : (int)Math.Ceiling(tiles.Count / (double)cols);
            var area = DisplayRectangle;
            int w = area.Width / Math.Max(1, cols), h = area.Height / Math.Max(1, rows);
            for (int i = 0; i < tiles.Count; i++)
            {
                var p = tiles[i].PositionSet ? tiles[i].PositionInNormalMode : new Point(i % cols, i / cols);
                tiles[i].Bounds = new Rectangle(area.Left + p.X * w, area.Top + p.Y * h, w, h);
            }
        }
    }

    public class TileCollection
    {
        private readonly UltraTilePanel owner;
        internal TileCollection(UltraTilePanel owner) { this.owner = owner; }
        public void Add(UltraTile tile) { owner.Controls.Add(tile); }
    }

    public class UltraTile : Panel
    {
        public UltraTile() { Caption = ""; }
        public string Caption { get { return Text; } set { Text = value; } }
        private Point position;
        internal bool PositionSet { get; private set; }
        public Point PositionInNormalMode { get { return position; } set { position = value; PositionSet = true; Parent?.PerformLayout(); } }
        public Control Control
        {
            get { return Controls.Count > 0 ? Controls[0] : null; }
            set { Controls.Clear(); if (value != null) { value.Dock = DockStyle.Fill; Controls.Add(value); } }
        }
    }
}
