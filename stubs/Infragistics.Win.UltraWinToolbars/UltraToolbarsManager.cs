// Stand-in for Infragistics.Win.UltraWinToolbars.UltraToolbarsManager, its toolbars, ribbon and dock areas:
// the manager shows its toolbars and its ribbon tabs (with their groups) as menu strips at the top of the
// container it is docked in, keeps them in step with the tools' shared properties, and raises ToolClick,
// ToolValueChanged, BeforeToolDropdown and AfterRibbonTabSelected with the tool or tab concerned.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinToolbars
{
    public delegate void ToolClickEventHandler(object sender, ToolClickEventArgs e);
    public delegate void ToolEventHandler(object sender, ToolEventArgs e);
    public delegate void BeforeToolDropdownEventHandler(object sender, BeforeToolDropdownEventArgs e);
    public delegate void RibbonTabEventHandler(object sender, RibbonTabEventArgs e);

    public class ToolEventArgs : EventArgs
    {
        public ToolEventArgs(ToolBase tool)
        {
            Tool = tool;
        }

        public ToolBase Tool { get; }
    }

    public class ToolClickEventArgs : ToolEventArgs
    {
        public ToolClickEventArgs(ToolBase tool) : base(tool)
        {
        }
    }

    public class BeforeToolDropdownEventArgs : ToolEventArgs
    {
        public BeforeToolDropdownEventArgs(ToolBase tool) : base(tool)
        {
        }

        public bool Cancel { get; set; }
    }

    public class RibbonTabEventArgs : EventArgs
    {
        public RibbonTabEventArgs(RibbonTab tab)
        {
            Tab = tab;
        }

        public RibbonTab Tab { get; }
    }

    public class MenuSettings
    {
        public DefaultableBoolean ShowToolTips { get; set; }
    }

    public class UltraToolbarsManager : Component, ISupportInitialize
    {
        private readonly Dictionary<string, List<ToolStripItem>> itemsByKey = new Dictionary<string, List<ToolStripItem>>(StringComparer.OrdinalIgnoreCase);
        private readonly List<ToolStrip> strips = new List<ToolStrip>();
        private Control dockWithinContainer;
        private bool initializing;
        private bool refreshing;

        public UltraToolbarsManager()
        {
            Tools = new RootToolsCollection(this);
            Toolbars = new UltraToolbarsCollection(this);
            Ribbon = new Ribbon(this);
        }

        public UltraToolbarsManager(IContainer container) : this()
        {
            container?.Add(this);
        }

        public RootToolsCollection Tools { get; }
        public UltraToolbarsCollection Toolbars { get; }
        public Ribbon Ribbon { get; }
        public MenuSettings MenuSettings { get; } = new MenuSettings();
        public int DesignerFlags { get; set; }
        public Type DockWithinContainerBaseType { get; set; }
        public MenuAnimationStyle MenuAnimationStyle { get; set; }
        public RuntimeCustomizationOptions RuntimeCustomizationOptions { get; set; }
        public int ShowFullMenusDelay { get; set; }
        public ToolbarStyle Style { get; set; }
        public bool ShowQuickCustomizeButton { get; set; }
        public bool LockToolbars { get; set; }
        public bool UseAppStyling { get; set; }
        public Size ImageSizeLarge { get; set; }
        public Office2007UICompatibility Office2007UICompatibility { get; set; }
        public IUIElementCreationFilter CreationFilter { get; set; }
        public DefaultableBoolean ShowFontNamesInFont { get; set; }
        public string SettingsKey { get; set; }
        public bool UseOsThemes { get; set; }
        public bool AlwaysShowMenusExpanded { get; set; }
        public bool ShowToolTips { get; set; } = true;
        public bool ShowShortcutsInToolTips { get; set; }
        public DefaultableBoolean UseLargeImagesOnMenu { get; set; }
        public DefaultableBoolean UseLargeImagesOnToolbar { get; set; }
        public SaveSettingsFormat SaveSettingsFormat { get; set; }
        public ToolSortingPrecedence ToolSortingPrecedence { get; set; }
        public Size ImageSizeTouchSmall { get; set; }
        public MiniToolbar MiniToolbar { get; } = new MiniToolbar();

        public Control DockWithinContainer
        {
            get => dockWithinContainer;
            set
            {
                dockWithinContainer = value;
                Rebuild();
            }
        }

        public event ToolClickEventHandler ToolClick;
        public event ToolEventHandler ToolValueChanged;
        public event BeforeToolDropdownEventHandler BeforeToolDropdown;
        public event RibbonTabEventHandler AfterRibbonTabSelected;

        protected virtual void OnToolClick(ToolClickEventArgs e) => ToolClick?.Invoke(this, e);
        internal void OnToolValueChanged(ToolEventArgs e) => ToolValueChanged?.Invoke(this, e);

        public void BeginInit() => initializing = true;

        public void EndInit()
        {
            initializing = false;
            Rebuild();
        }

        /// <summary>Builds the menu strips anew from the toolbars and the ribbon.</summary>
        internal void Rebuild()
        {
            if (initializing || dockWithinContainer == null || refreshing) return;
            Toolbars.AttachAll();
            Ribbon.Tabs.AttachAll();
            Ribbon.ApplicationMenu.ToolAreaLeft.NonInheritedTools.Attach(this);
            var host = (Control)dockWithinContainer.Controls.OfType<UltraToolbarsDockArea>().FirstOrDefault(d => d.ToolbarsManager == this && d.DockedPosition == DockedPosition.Top) ?? dockWithinContainer;
            host.SuspendLayout();
            foreach (var s in strips)
            {
                s.Parent?.Controls.Remove(s);
                foreach (ToolStripItem i in s.Items) (i as ToolStripControlHost)?.Control?.Parent?.Controls.Remove((i as ToolStripControlHost).Control);
                s.Dispose();
            }
            strips.Clear();
            itemsByKey.Clear();

            var tabs = Ribbon.Visible ? Ribbon.Tabs.Where(t => t.Visible).ToList() : new List<RibbonTab>();
            if (tabs.Count > 0)
            {
                var ribbonStrip = new MenuStrip { Dock = DockStyle.Top, Name = "Ribbon" };
                var fileTools = Ribbon.ApplicationMenu.ToolAreaLeft.NonInheritedTools;
                if (fileTools.Count > 0)
                {
                    var fileItem = new ToolStripMenuItem(Ribbon.Caption ?? "File") { Name = "ApplicationMenu" };
                    foreach (var tool in fileTools) fileItem.DropDownItems.Add(CreateItem(tool, true));
                    ribbonStrip.Items.Add(fileItem);
                }
                foreach (var tab in tabs)
                {
                    var tabItem = new ToolStripMenuItem(tab.Caption ?? tab.Key) { Name = tab.Key };
                    var currentTab = tab;
                    tabItem.DropDownOpening += (s, e) => AfterRibbonTabSelected?.Invoke(this, new RibbonTabEventArgs(currentTab));
                    foreach (var group in tab.Groups.Where(g => g.Visible))
                    {
                        if (tabItem.DropDownItems.Count > 0) tabItem.DropDownItems.Add(new ToolStripSeparator());
                        tabItem.DropDownItems.Add(new ToolStripLabel(group.Caption ?? group.Key) { Font = new Font(SystemFonts.MenuFont, FontStyle.Bold), Name = group.Key });
                        foreach (var tool in group.Tools) tabItem.DropDownItems.Add(CreateItem(tool, true));
                    }
                    ribbonStrip.Items.Add(tabItem);
                }
                strips.Add(ribbonStrip);
            }
            foreach (var toolbar in Toolbars.Where(t => t.Visible))
            {
                var strip = new MenuStrip { Dock = DockStyle.Top, Name = toolbar.Key, Text = toolbar.Text };
                foreach (var tool in toolbar.Tools)
                {
                    if (tool.InstanceProps.IsFirstInGroup && strip.Items.Count > 0) strip.Items.Add(new ToolStripSeparator());
                    strip.Items.Add(CreateItem(tool, false));
                }
                strips.Add(strip);
            }
            // Controls docked at the top stack in reverse order of adding: add the last strip first.
            for (int i = strips.Count - 1; i >= 0; i--) host.Controls.Add(strips[i]);
            if (host is UltraToolbarsDockArea area) area.Height = strips.Sum(s => s.PreferredSize.Height);
            if (host is Form form && strips.Count > 0 && form.MainMenuStrip == null) form.MainMenuStrip = (MenuStrip)strips[0];
            host.ResumeLayout(true);
        }

        private ToolStripItem CreateItem(ToolBase tool, bool inMenu)
        {
            var item = tool.CreateItem(inMenu);
            item.Name = tool.Key;
            item.Tag = tool;
            if (!itemsByKey.TryGetValue(tool.Key, out var list)) itemsByKey[tool.Key] = list = new List<ToolStripItem>();
            list.Add(item);
            switch (item)
            {
                case ToolStripComboBox combo:
                    combo.SelectedIndexChanged += (s, e) =>
                    {
                        if (refreshing) return;
                        var c = (ComboBoxTool)tool;
                        c.SelectedIndex = combo.SelectedIndex;
                    };
                    break;
                case ToolStripMenuItem menuItem:
                    if (tool is PopupMenuTool popup)
                    {
                        foreach (var child in popup.Tools)
                        {
                            if (child.InstanceProps.IsFirstInGroup && menuItem.DropDownItems.Count > 0) menuItem.DropDownItems.Add(new ToolStripSeparator());
                            menuItem.DropDownItems.Add(CreateItem(child, true));
                        }
                        menuItem.DropDownOpening += (s, e) => BeforeToolDropdown?.Invoke(this, new BeforeToolDropdownEventArgs(tool));
                    }
                    else
                    {
                        menuItem.Click += (s, e) =>
                        {
                            if (tool is StateButtonTool state) state.Checked = !state.Checked;
                            OnToolClick(new ToolClickEventArgs(tool));
                        };
                    }
                    break;
            }
            Apply(tool, item);
            return item;
        }

        /// <summary>Shows the tools' current captions, images, states and values on their menu items.</summary>
        internal void RefreshItems(string key)
        {
            if (!itemsByKey.TryGetValue(key, out var list)) return;
            foreach (var item in list) Apply((ToolBase)item.Tag, item);
        }

        private void Apply(ToolBase tool, ToolStripItem item)
        {
            refreshing = true;
            try
            {
                var shared = tool.SharedProps;
                if (!(item is ToolStripControlHost) || item is ToolStripComboBox) item.Text = item is ToolStripComboBox ? item.Text : tool.CaptionResolved.Replace("&&", "&");
                item.Enabled = shared.Enabled;
                item.Visible = tool.VisibleResolved;
                item.ToolTipText = shared.ToolTipText;
                item.Image = (shared.AppearancesSmall.Appearance.Image ?? shared.AppearancesLarge.Appearance.Image) as Image;
                if (item is ToolStripMenuItem menuItem && tool is StateButtonTool state) menuItem.Checked = state.Checked;
                if (item is ToolStripComboBox combo && tool is ComboBoxTool comboTool)
                {
                    combo.Items.Clear();
                    foreach (ValueListItem v in comboTool.ValueList.ValueListItems) combo.Items.Add(v.DisplayText);
                    combo.SelectedIndex = comboTool.SelectedIndex;
                }
                if (item is ToolStripTextBox textBox && tool is TextBoxTool textTool) textBox.Text = textTool.Text;
            }
            finally
            {
                refreshing = false;
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                foreach (var s in strips) s.Dispose();
                strips.Clear();
            }
            base.Dispose(disposing);
        }
    }

    public class UltraToolbar
    {
        public UltraToolbar(string key)
        {
            Key = key;
            NonInheritedTools = new ToolsCollection(this);
        }

        public string Key { get; }
        public string Text { get; set; }
        public bool Visible { get; set; } = true;
        public int DockedColumn { get; set; }
        public int DockedRow { get; set; }
        public ToolsCollection NonInheritedTools { get; }
        public ToolsCollection Tools => NonInheritedTools;
        public Size FloatingSize { get; set; }
        public Point FloatingLocation { get; set; }
        public UltraToolbarSettings Settings { get; } = new UltraToolbarSettings();
    }

    public class UltraToolbarSettings
    {
        public DefaultableBoolean AllowCustomize { get; set; }
        public DefaultableBoolean AllowFloating { get; set; }
        public DefaultableBoolean AllowHiding { get; set; }
        public GrabHandleStyle GrabHandleStyle { get; set; }
        public Appearance Appearance { get; set; } = new Appearance();
    }

    public class UltraToolbarsCollection : IEnumerable<UltraToolbar>
    {
        private readonly List<UltraToolbar> list = new List<UltraToolbar>();
        private readonly UltraToolbarsManager manager;

        internal UltraToolbarsCollection(UltraToolbarsManager manager)
        {
            this.manager = manager;
        }

        public int Count => list.Count;
        public UltraToolbar this[int index] => list[index];
        public UltraToolbar this[string key] => list.First(t => string.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase));

        public void AddRange(UltraToolbar[] toolbars)
        {
            list.AddRange(toolbars);
            manager.Rebuild();
        }

        internal void AttachAll()
        {
            foreach (var t in list) t.NonInheritedTools.Attach(manager);
        }

        public IEnumerator<UltraToolbar> GetEnumerator() => list.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => list.GetEnumerator();
    }

    public class Ribbon
    {
        private readonly UltraToolbarsManager manager;
        private bool visible;

        internal Ribbon(UltraToolbarsManager manager)
        {
            this.manager = manager;
            Tabs = new RibbonTabCollection(manager);
            ApplicationMenu = new ApplicationMenu(manager);
        }

        public RibbonTabCollection Tabs { get; }
        public RibbonTabCollection NonInheritedRibbonTabs => Tabs;
        public ApplicationMenu ApplicationMenu { get; }
        public QuickAccessToolbar QuickAccessToolbar { get; } = new QuickAccessToolbar();
        public RibbonTabSettings TabSettings { get; } = new RibbonTabSettings();
        public Appearance CaptionAreaAppearance { get; set; } = new Appearance();
        public Appearance TabAreaAppearance { get; set; } = new Appearance();
        public Appearance FileMenuButtonAppearance { get; set; } = new Appearance();
        public bool AllowAutoHide { get; set; }
        public UIElementBorderStyle GroupBorderStyle { get; set; }
        public bool Visible { get => visible; set { visible = value; manager.Rebuild(); } }
        public string Caption { get; set; }
        public RibbonDisplayMode DisplayMode { get; set; }
        public FileMenuStyle FileMenuStyle { get; set; }
        public RibbonTab SelectedTab { get; set; }
        public RibbonGroupSettings GroupSettings { get; } = new RibbonGroupSettings();
    }

    public class RibbonTabCollection : IEnumerable<RibbonTab>
    {
        private readonly List<RibbonTab> list = new List<RibbonTab>();
        private readonly UltraToolbarsManager manager;

        internal RibbonTabCollection(UltraToolbarsManager manager)
        {
            this.manager = manager;
        }

        public int Count => list.Count;
        public RibbonTab this[int index] => list[index];
        public RibbonTab this[string key] => list.FirstOrDefault(t => string.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase)) ?? throw new KeyNotFoundException("Key not found: " + key);
        public bool Exists(string key) => list.Any(t => string.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase));

        public void AddRange(RibbonTab[] tabs)
        {
            list.AddRange(tabs);
            manager.Rebuild();
        }

        internal void AttachAll()
        {
            foreach (var tab in list)
            {
                tab.Manager = manager;
                foreach (var g in tab.Groups) g.Tools.Attach(manager);
            }
        }

        public IEnumerator<RibbonTab> GetEnumerator() => list.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => list.GetEnumerator();
    }

    public class RibbonTab
    {
        private bool visible = true;

        public RibbonTab(string key)
        {
            Key = key;
            Groups = new RibbonGroupCollection(this);
        }

        internal UltraToolbarsManager Manager { get; set; }
        public string Key { get; }
        public string Caption { get; set; }
        public int MergeOrder { get; set; }
        public bool Visible { get => visible; set { visible = value; Manager?.Rebuild(); } }
        public RibbonGroupCollection Groups { get; }
        public RibbonGroupSettings GroupSettings { get; } = new RibbonGroupSettings();
        public object Tag { get; set; }
    }

    public class RibbonGroupCollection : IEnumerable<RibbonGroup>
    {
        private readonly List<RibbonGroup> list = new List<RibbonGroup>();
        private readonly RibbonTab tab;

        internal RibbonGroupCollection(RibbonTab tab)
        {
            this.tab = tab;
        }

        public int Count => list.Count;
        public RibbonGroup this[int index] => list[index];
        public RibbonGroup this[string key] => list.FirstOrDefault(g => string.Equals(g.Key, key, StringComparison.OrdinalIgnoreCase)) ?? throw new KeyNotFoundException("Key not found: " + key);

        public void AddRange(RibbonGroup[] groups)
        {
            list.AddRange(groups);
            tab.Manager?.Rebuild();
        }

        public IEnumerator<RibbonGroup> GetEnumerator() => list.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => list.GetEnumerator();
    }

    public class RibbonGroup
    {
        public RibbonGroup(string key)
        {
            Key = key;
            Tools = new ToolsCollection(this);
        }

        public string Key { get; }
        public string Caption { get; set; }
        private bool visible = true;

        internal UltraToolbarsManager Manager => Tools.Manager;
        public bool Visible { get => visible; set { visible = value; Manager?.Rebuild(); } }
        public int MergeOrder { get; set; }
        public RibbonToolSize PreferredToolSize { get; set; }
        public RibbonGroupLayoutAlignment LayoutAlignment { get; set; }
        public RibbonGroupToolLayoutDirection LayoutDirection { get; set; }
        public ToolsCollection Tools { get; }
        public RibbonGroupSettings Settings { get; } = new RibbonGroupSettings();
    }

    public class RibbonGroupSettings
    {
        public DefaultableBoolean CanCollapse { get; set; }
        public Appearance CollapsedAppearance { get; set; } = new Appearance();
        public Appearance Appearance { get; set; } = new Appearance();
        public Appearance CaptionAppearance { get; set; } = new Appearance();
        public Appearance ToolAppearance { get; set; } = new Appearance();
        public Appearance HotTrackAppearance { get; set; } = new Appearance();
    }

    public class RibbonTabSettings
    {
        public Appearance Appearance { get; set; } = new Appearance();
        public Appearance SelectedTabItemAppearance { get; set; } = new Appearance();
        public Appearance TabItemAppearance { get; set; } = new Appearance();
    }

    public class QuickAccessToolbar
    {
        public bool Visible { get; set; }
    }

    public class MiniToolbar
    {
        public MiniToolbarAutoShow AutoShow { get; set; }
        public int ToolRowCount { get; set; }
    }

    /// <summary>The ribbon's application (file) menu: shown as the first menu of the ribbon.</summary>
    public class ApplicationMenu
    {
        internal ApplicationMenu(UltraToolbarsManager manager)
        {
            ToolAreaLeft = new ApplicationMenuArea(manager);
        }

        public ApplicationMenuArea ToolAreaLeft { get; }
    }

    public class ApplicationMenuArea
    {
        internal ApplicationMenuArea(UltraToolbarsManager manager)
        {
            NonInheritedTools = new ToolsCollection(this);
        }

        public ToolsCollection NonInheritedTools { get; }
    }

    /// <summary>A dock area of the toolbars manager: the top one holds its menu strips.</summary>
    public class UltraToolbarsDockArea : Panel
    {
        public UltraToolbarsDockArea()
        {
        }

        private DockedPosition dockedPosition;

        public UltraToolbarsManager ToolbarsManager { get; set; }
        public int InitialResizeAreaExtent { get; set; }

        /// <summary>The side of the container the area is docked to.</summary>
        public DockedPosition DockedPosition
        {
            get => dockedPosition;
            set
            {
                dockedPosition = value;
                Dock = value == DockedPosition.Top ? DockStyle.Top : value == DockedPosition.Bottom ? DockStyle.Bottom : value == DockedPosition.Left ? DockStyle.Left : value == DockedPosition.Right ? DockStyle.Right : DockStyle.None;
            }
        }
        public bool UseAppStyling { get; set; }
    }
}

namespace Infragistics.Win.UltraWinToolbars
{
    /// <summary>The drawn area of a ribbon group, as a creation filter sees it.</summary>
    public class RibbonGroupAreaUIElement : UIElement
    {
        public System.Collections.Generic.List<UIElement> ChildElements { get; } = new System.Collections.Generic.List<UIElement>();
    }

    /// <summary>The drawn area of a toolbar, as a creation filter sees it.</summary>
    public class ToolbarUIElement : UIElement
    {
    }
}
