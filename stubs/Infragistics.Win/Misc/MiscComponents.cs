// Stands in for the components of Infragistics.Win.Misc (UltraDropDownButton, UltraPopupControlContainer, UltraFlowLayoutManager, UltraDesktopAlert) on standard Windows Forms pieces.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.Misc
{
    /// <summary>A button that drops down the control of its popup provider.</summary>
    public class UltraDropDownButton : Button
    {
        public UltraDropDownButton() { Click += (s, e) => (PopupItemProvider as UltraPopupControlContainer)?.Show(this); }
        public object PopupItemProvider { get; set; }
        public object PopupItemKey { get; set; }
        public SplitButtonDisplayStyle Style { get; set; }
        public bool WrapText { get; set; } = true;
    }

    /// <summary>Shows a control in a drop-down below the control that opens it.</summary>
    public class UltraPopupControlContainer : Component
    {
        private ToolStripDropDown dropDown;
        public UltraPopupControlContainer() { }
        public UltraPopupControlContainer(IContainer container) { container?.Add(this); }
        public Control PopupControl { get; set; }

        public void Show(Control owner)
        {
            if (PopupControl == null) return;
            if (dropDown == null)
            {
                dropDown = new ToolStripDropDown { Padding = Padding.Empty };
                dropDown.Items.Add(new ToolStripControlHost(PopupControl) { Margin = Padding.Empty, Padding = Padding.Empty, AutoSize = false, Size = PopupControl.Size });
            }
            PopupControl.Visible = true;
            dropDown.Show(owner, new Point(0, owner.Height));
        }

        public void Close() { dropDown?.Close(); }
    }

    /// <summary>Lays out the child controls of its container control in rows, left to right.</summary>
    public class UltraFlowLayoutManager : Component, System.ComponentModel.ISupportInitialize
    {
        void System.ComponentModel.ISupportInitialize.BeginInit() { }
        void System.ComponentModel.ISupportInitialize.EndInit() { }

        private Control container;
        public UltraFlowLayoutManager() { }
        public UltraFlowLayoutManager(IContainer container) { container?.Add(this); }

        public Control ContainerControl
        {
            get { return container; }
            set
            {
                if (container != null) container.Layout -= OnLayout;
                container = value;
                if (container != null) { container.Layout += OnLayout; container.PerformLayout(); }
            }
        }
        public Infragistics.Win.Layout.DefaultableFlowLayoutAlignment HorizontalAlignment { get; set; }
        public Infragistics.Win.Layout.DefaultableFlowLayoutAlignment VerticalAlignment { get; set; }
        public int HorizontalGap { get; set; } = 5;
        public int VerticalGap { get; set; } = 5;

        private void OnLayout(object sender, LayoutEventArgs e)
        {
            var area = container.DisplayRectangle;
            int x = area.Left + HorizontalGap, y = area.Top + VerticalGap, rowHeight = 0;
            foreach (Control c in container.Controls)
            {
                if (!c.Visible) continue;
                if (x + c.Width > area.Right && x > area.Left + HorizontalGap) { x = area.Left + HorizontalGap; y += rowHeight + VerticalGap; rowHeight = 0; }
                c.Location = new Point(x, y);
                x += c.Width + HorizontalGap;
                rowHeight = Math.Max(rowHeight, c.Height);
            }
        }
    }

    /// <summary>Shows a small window with a caption, a text and an image in the lower right of the screen.</summary>
    public class UltraDesktopAlert : Component
    {
        public UltraDesktopAlert() { }
        public DefaultableBoolean AutoClose { get; set; }
        public int AutoCloseDelay { get; set; } = 5000;
        public Appearance Appearance { get; set; } = new Appearance();
        public Size ImageSize { get; set; } = new Size(16, 16);
        public bool UseAppStyling { get; set; } = true;

        public void Show(string caption, string text)
        {
            var f = new Form { FormBorderStyle = FormBorderStyle.FixedToolWindow, ShowInTaskbar = false, TopMost = true, StartPosition = FormStartPosition.Manual, Text = caption, Size = new Size(320, 120) };
            var img = Appearance.GetImage();
            if (img != null) f.Controls.Add(new PictureBox { Image = img, SizeMode = PictureBoxSizeMode.Zoom, Size = ImageSize, Location = new Point(8, 8) });
            var lbl = new Label { Text = text, Location = new Point(img != null ? ImageSize.Width + 16 : 8, 8), Size = new Size(300 - (img != null ? ImageSize.Width + 16 : 8), 72) };
            Appearance.ApplyTo(lbl);
            f.Controls.Add(lbl);
            var wa = Screen.PrimaryScreen.WorkingArea;
            f.Location = new Point(wa.Right - f.Width - 8, wa.Bottom - f.Height - 8);
            if (AutoClose != DefaultableBoolean.False)
            {
                var t = new Timer { Interval = AutoCloseDelay };
                t.Tick += (s, e) => { t.Dispose(); f.Close(); };
                t.Start();
            }
            f.Show();
        }
    }
}
