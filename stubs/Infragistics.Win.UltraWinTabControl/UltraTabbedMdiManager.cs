// Stand-in for Infragistics.Win.UltraWinTabbedMdi.UltraTabbedMdiManager: the MDI children of its parent form
// are shown as tabs above the MDI area, and a click on a tab activates its child.
using System;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinTabbedMdi
{
    public enum ViewStyle { Default, Standard, Office2003, Office2007, Office2010, Office2013, VisualStudio2005 }

    public class UltraTabbedMdiManager : Component, ISupportInitialize
    {
        private Form mdiParent;
        private TabControl strip;
        private bool syncing;

        public UltraTabbedMdiManager()
        {
        }

        public UltraTabbedMdiManager(IContainer container) : this()
        {
            container?.Add(this);
        }

        public Form MdiParent
        {
            get => mdiParent;
            set
            {
                if (mdiParent != null) mdiParent.MdiChildActivate -= OnMdiChildActivate;
                mdiParent = value;
                if (mdiParent != null) mdiParent.MdiChildActivate += OnMdiChildActivate;
            }
        }

        public void BeginInit() { }
        public void EndInit() { }

        private void OnMdiChildActivate(object sender, EventArgs e)
        {
            if (!mdiParent.IsMdiContainer || syncing) return;
            if (strip == null)
            {
                strip = new TabControl { Dock = DockStyle.Top, Height = 24 };
                strip.SelectedIndexChanged += (s, a) =>
                {
                    if (!syncing && strip.SelectedTab?.Tag is Form child && !child.IsDisposed) child.Activate();
                };
                mdiParent.Controls.Add(strip);
            }
            syncing = true;
            try
            {
                strip.TabPages.Clear();
                foreach (var child in mdiParent.MdiChildren.Where(c => c.Visible))
                {
                    strip.TabPages.Add(new TabPage(child.Text) { Tag = child });
                    child.FormClosed -= OnChildClosed;
                    child.FormClosed += OnChildClosed;
                }
                var active = strip.TabPages.Cast<TabPage>().FirstOrDefault(p => p.Tag == mdiParent.ActiveMdiChild);
                if (active != null) strip.SelectedTab = active;
                strip.Visible = strip.TabPages.Count > 0;
            }
            finally
            {
                syncing = false;
            }
        }

        private void OnChildClosed(object sender, FormClosedEventArgs e) => OnMdiChildActivate(sender, e);
    }
}
