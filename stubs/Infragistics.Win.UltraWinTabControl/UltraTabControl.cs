// Stand-in for Infragistics.Win.UltraWinTabControl (UltraTabControl, UltraTab, UltraTabPageControl,
// UltraTabSharedControlsPage) and the Infragistics.Win.UltraWinTabs enums: a TabControl whose tabs carry a key,
// a text and a page, with the selected and active tab and their change events.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Infragistics.Win.UltraWinTabs;

namespace Infragistics.Win.UltraWinTabs
{
    public enum TabCloseButtonVisibility { Default, Never, Always, WhenSelected, WhenSelectedOrHotTracked, WhenHotTracked, AsRequired }
    public enum TabCloseButtonLocation { Default, None, Tab, HeaderArea, FixedRight, Right }
    public enum TabOrientation { Default, TopLeft }
    public enum TabLayoutStyle { Default, SingleRowAutoSize, SingleRowFixed, SingleRowSizeToFit }
}

namespace Infragistics.Win.UltraWinTabControl
{
    public enum ViewStyle { Default, Standard, Office2003, Office2007, Office2010, Office2013, VisualStudio2005 }
    public enum UltraTabControlStyle { Default, Wizard, Office2007Ribbon, Flat, StateButtons, PropertyPage, PropertyPage2003, Excel, VisualStudio, Office2003, NotePage, NotePageFlat, Office2010Ribbon, Office2013Ribbon }

    public class SelectedTabChangedEventArgs : EventArgs
    {
        public SelectedTabChangedEventArgs(UltraTab tab)
        {
            Tab = tab;
        }

        public UltraTab Tab { get; }
    }

    public class ActiveTabChangedEventArgs : EventArgs
    {
        public ActiveTabChangedEventArgs(UltraTab tab)
        {
            Tab = tab;
        }

        public UltraTab Tab { get; }
    }

    public class TabClosedEventArgs : EventArgs
    {
        public TabClosedEventArgs(UltraTab tab)
        {
            Tab = tab;
        }

        public UltraTab Tab { get; }
    }

    public delegate void TabClosedEventHandler(object sender, TabClosedEventArgs e);
    public delegate void SelectedTabChangedEventHandler(object sender, SelectedTabChangedEventArgs e);
    public delegate void ActiveTabChangedEventHandler(object sender, ActiveTabChangedEventArgs e);

    /// <summary>The page of one tab: it holds the tab's controls.</summary>
    public class UltraTabPageControl : TabPage
    {
        public UltraTab Tab { get; internal set; }
    }

    /// <summary>The controls that every tab shows; it gets no tab of its own.</summary>
    public class UltraTabSharedControlsPage : UltraTabPageControl
    {
    }

    public class UltraTab
    {
        private string text;
        private bool visible = true;
        private bool enabled = true;
        private UltraTabPageControl tabPage;

        public UltraTab()
        {
        }

        public UltraTab(bool designMode)
        {
        }

        public UltraTab(string key, string text)
        {
            Key = key;
            Text = text;
        }

        internal UltraTabControl Control { get; set; }
        public string Key { get; set; }
        public object Tag { get; set; }
        public string ToolTipText { get; set; }
        public int FixedWidth { get; set; }
        public DefaultableBoolean AllowClosing { get; set; }
        public TabCloseButtonVisibility CloseButtonVisibility { get; set; }
        public Appearance Appearance { get; set; } = new Appearance();
        public bool Selected { get => Control != null && Control.SelectedTab == this; set { if (value && Control != null) Control.SelectedTab = this; } }
        public bool Active => Control != null && Control.ActiveTab == this;

        public string Text
        {
            get => text;
            set
            {
                text = value;
                if (tabPage != null) tabPage.Text = value;
            }
        }

        public bool Visible
        {
            get => visible;
            set
            {
                visible = value;
                Control?.SyncPages();
            }
        }

        public bool Enabled
        {
            get => enabled;
            set
            {
                enabled = value;
                if (tabPage != null) tabPage.Enabled = value;
            }
        }

        public UltraTabPageControl TabPage
        {
            get
            {
                if (tabPage == null) TabPage = new UltraTabPageControl();
                return tabPage;
            }
            set
            {
                tabPage = value;
                if (value == null) return;
                value.Tab = this;
                value.Text = text;
                value.Enabled = enabled;
                Control?.SyncPages();
            }
        }

        public override string ToString() => Text ?? Key;
    }

    public class UltraTabsCollection : IEnumerable<UltraTab>
    {
        private readonly List<UltraTab> list = new List<UltraTab>();
        private readonly UltraTabControl owner;

        internal UltraTabsCollection(UltraTabControl owner)
        {
            this.owner = owner;
        }

        public int Count => list.Count;
        public UltraTab this[int index] => list[index];
        public UltraTab this[string key] => list.FirstOrDefault(t => string.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase)) ?? throw new KeyNotFoundException("Key not found: " + key);
        public bool Exists(string key) => list.Any(t => string.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase));
        public int IndexOf(UltraTab tab) => list.IndexOf(tab);

        public UltraTab Add() => Add(new UltraTab());

        public UltraTab Add(string key, string text) => Add(new UltraTab(key, text));

        public UltraTab Add(UltraTab tab)
        {
            Adopt(tab);
            list.Add(tab);
            owner.SyncPages();
            return tab;
        }

        public void AddRange(UltraTab[] tabs)
        {
            foreach (var t in tabs) Adopt(t);
            list.AddRange(tabs);
            owner.SyncPages();
        }

        public void Remove(UltraTab tab)
        {
            list.Remove(tab);
            owner.SyncPages();
        }

        private void Adopt(UltraTab tab)
        {
            tab.Control = owner;
            tab.TabPage.Tab = tab;
        }

        public TabEnumerator GetEnumerator() => new TabEnumerator(list);
        IEnumerator<UltraTab> IEnumerable<UltraTab>.GetEnumerator() => list.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => list.GetEnumerator();

        public class TabEnumerator : IEnumerator<UltraTab>
        {
            private readonly List<UltraTab> tabs;
            private int index = -1;

            internal TabEnumerator(List<UltraTab> tabs)
            {
                this.tabs = new List<UltraTab>(tabs);
            }

            public UltraTab Current => tabs[index];
            object IEnumerator.Current => Current;
            public bool MoveNext() => ++index < tabs.Count;
            public void Reset() => index = -1;
            public void Dispose() { }
        }
    }

    public class UltraTabControl : TabControl, ISupportInitialize
    {
        private UltraTab selected;
        private bool syncing;
        private bool initializing;

        public UltraTabControl()
        {
            Tabs = new UltraTabsCollection(this);
        }

        public UltraTabsCollection Tabs { get; }
        public UltraTabSharedControlsPage SharedControlsPage { get; set; }
        public ViewStyle ViewStyle { get; set; }
        public UltraTabControlStyle Style { get; set; }
        public TabOrientation TabOrientation { get; set; }
        public TabLayoutStyle TabLayoutStyle { get; set; }
        public DefaultableInteger SpaceBeforeTabs { get; set; }
        public DefaultableInteger SpaceAfterTabs { get; set; }
        public int InterTabSpacing { get; set; }
        public int TabsPerRow { get; set; }
        public new Size TabPadding { get; set; }
        public bool UseHotTracking { get; set; }
        public bool UseOsThemes { get; set; }
        public bool AllowTabMoving { get; set; }
        public bool AllowTabClosing { get; set; }
        public TabCloseButtonVisibility TabCloseButtonVisibility { get; set; }
        public Appearance CloseButtonAppearance { get; set; } = new Appearance();
        public bool ShowButtonSeparators { get; set; }
        public void BeginUpdate() => SuspendLayout();
        public void EndUpdate() => ResumeLayout(true);
        public TabCloseButtonLocation CloseButtonLocation { get; set; }
        public Appearance Appearance { get; set; } = new Appearance();
        public Appearance TabHeaderAreaAppearance { get; set; } = new Appearance();
        public Appearance HotTrackAppearance { get; set; } = new Appearance();

        public event SelectedTabChangedEventHandler SelectedTabChanged;
        public event ActiveTabChangedEventHandler ActiveTabChanged;
        public event TabClosedEventHandler TabClosed;

        /// <summary>Closes a tab that allows closing (a middle click on it): the tab is hidden and TabClosed raised.</summary>
        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            if (e.Button != MouseButtons.Middle) return;
            for (int i = 0; i < TabCount; i++)
            {
                if (!GetTabRect(i).Contains(e.Location) || !(TabPages[i] is UltraTabPageControl page) || page.Tab == null) continue;
                var tab = page.Tab;
                if (!(AllowTabClosing || tab.AllowClosing == DefaultableBoolean.True)) return;
                tab.Visible = false;
                TabClosed?.Invoke(this, new TabClosedEventArgs(tab));
                return;
            }
        }

        public new UltraTab SelectedTab
        {
            get => (base.SelectedTab as UltraTabPageControl)?.Tab;
            set
            {
                if (value?.TabPage != null && TabPages.Contains(value.TabPage)) base.SelectedTab = value.TabPage;
            }
        }

        public UltraTab ActiveTab
        {
            get => SelectedTab;
            set => SelectedTab = value;
        }

        /// <summary>No selection events while the designer sets the control up: the first comes with the first change after EndInit.</summary>
        public void BeginInit() => initializing = true;

        public void EndInit()
        {
            SyncPages();
            initializing = false;
            selected = SelectedTab;
        }

        protected override Control.ControlCollection CreateControlsInstance() => new UltraTabControlCollection(this);

        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            if (syncing || initializing) return;
            var previous = selected;
            selected = SelectedTab;
            if (previous == selected) return;
            SelectedTabChanged?.Invoke(this, new SelectedTabChangedEventArgs(selected));
            ActiveTabChanged?.Invoke(this, new ActiveTabChangedEventArgs(selected));
        }

        /// <summary>Shows one page per visible tab, in the order of the tabs.</summary>
        internal void SyncPages()
        {
            var wanted = Tabs.Where(t => t.Visible).Select(t => (TabPage)t.TabPage).ToList();
            var current = TabPages.Cast<TabPage>().ToList();
            if (wanted.SequenceEqual(current)) return;
            var keep = base.SelectedTab;
            syncing = true;
            try
            {
                SuspendLayout();
                foreach (var page in current.Where(p => !wanted.Contains(p) && p is UltraTabPageControl u && Tabs.Contains(u.Tab))) TabPages.Remove(page);
                for (int i = 0; i < wanted.Count; i++)
                {
                    var index = TabPages.IndexOf(wanted[i]);
                    if (index == i) continue;
                    if (index >= 0) TabPages.Remove(wanted[i]);
                    TabPages.Insert(Math.Min(i, TabPages.Count), wanted[i]);
                }
                if (keep != null && TabPages.Contains(keep)) base.SelectedTab = keep;
                ResumeLayout(true);
            }
            finally
            {
                syncing = false;
            }
            if (selected != SelectedTab) OnSelectedIndexChanged(EventArgs.Empty);
        }

        private class UltraTabControlCollection : TabControl.ControlCollection
        {
            private readonly UltraTabControl owner;

            public UltraTabControlCollection(UltraTabControl owner) : base(owner)
            {
                this.owner = owner;
            }

            public override void Add(Control value)
            {
                if (value is UltraTabSharedControlsPage shared)
                {
                    owner.SharedControlsPage = shared;
                    return;
                }
                base.Add(value);
            }
        }
    }
}

namespace Infragistics.Win.UltraWinTabControl
{
    internal static class TabsExtensions
    {
        internal static bool Contains(this UltraTabsCollection tabs, UltraTab tab) => tabs.IndexOf(tab) >= 0;
    }
}
