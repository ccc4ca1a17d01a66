// Stand-in for Infragistics.Win.UltraWinStatusBar (UltraStatusBar, UltraStatusPanel): a StatusStrip whose
// panels show their text, sized as the panels' sizing mode says.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinStatusBar
{
    public enum PanelSizingMode { Default, Fixed, Automatic, Spring }
    public enum ViewStyle { Default, Standard, Office2003, Office2007, VisualStudio2005 }

    public class UltraStatusPanel
    {
        internal readonly ToolStripStatusLabel Label = new ToolStripStatusLabel { TextAlign = System.Drawing.ContentAlignment.MiddleLeft };
        private PanelSizingMode sizingMode;

        public string Key { get; set; }
        public string Text { get => Label.Text; set => Label.Text = value; }
        public int Width { get => Label.Width; set => Label.Width = value; }
        public int MinWidth { get; set; }

        public PanelSizingMode SizingMode
        {
            get => sizingMode;
            set
            {
                sizingMode = value;
                Label.Spring = value == PanelSizingMode.Spring;
                Label.AutoSize = value == PanelSizingMode.Automatic;
            }
        }
    }

    public class UltraStatusPanelsCollection : IEnumerable<UltraStatusPanel>
    {
        private readonly List<UltraStatusPanel> list = new List<UltraStatusPanel>();
        private readonly UltraStatusBar owner;

        internal UltraStatusPanelsCollection(UltraStatusBar owner)
        {
            this.owner = owner;
        }

        public int Count => list.Count;
        public UltraStatusPanel this[int index] => list[index];
        public UltraStatusPanel this[string key] => list.Find(p => p.Key == key);

        public void AddRange(UltraStatusPanel[] panels)
        {
            foreach (var p in panels) Add(p);
        }

        public UltraStatusPanel Add(UltraStatusPanel panel)
        {
            list.Add(panel);
            owner.Items.Add(panel.Label);
            return panel;
        }

        public IEnumerator<UltraStatusPanel> GetEnumerator() => list.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => list.GetEnumerator();
    }

    public class UltraStatusBar : StatusStrip, System.ComponentModel.ISupportInitialize
    {
        void System.ComponentModel.ISupportInitialize.BeginInit() { }
        void System.ComponentModel.ISupportInitialize.EndInit() { }

        public UltraStatusBar()
        {
            Panels = new UltraStatusPanelsCollection(this);
        }

        public UltraStatusPanelsCollection Panels { get; }
        public DefaultableBoolean SizeGripVisible { get => SizingGrip ? DefaultableBoolean.True : DefaultableBoolean.False; set => SizingGrip = value != DefaultableBoolean.False; }
    }
}
