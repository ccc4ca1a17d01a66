// Stand-in for Infragistics.Win.UltraWinToolbars tools (ButtonTool, StateButtonTool, PopupMenuTool,
// ComboBoxTool, ControlContainerTool, LabelTool …): a tool's key and shared properties; the manager shows
// each tool as a menu item and raises ToolClick with it.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinToolbars
{
    public class AppearancesHolder
    {
        internal event EventHandler Changed;
        private Appearance appearance = new Appearance();

        public AppearancesHolder()
        {
            appearance.Changed += OnChanged;
        }

        private void OnChanged(object sender, EventArgs e) => Changed?.Invoke(this, EventArgs.Empty);

        public Appearance Appearance
        {
            get => appearance;
            set
            {
                appearance.Changed -= OnChanged;
                appearance = value ?? new Appearance();
                appearance.Changed += OnChanged;
                OnChanged(this, EventArgs.Empty);
            }
        }

        public Appearance PressedAppearance { get; set; } = new Appearance();
        public Appearance HotTrackAppearance { get; set; } = new Appearance();
    }

    /// <summary>The properties of a tool, shared by all its instances or set on one instance.</summary>
    public abstract class ToolPropsBase
    {
        internal event EventHandler Changed;
        private string caption;
        private bool enabled = true;
        private bool visible = true;
        private string toolTipText;

        protected ToolPropsBase()
        {
            AppearancesSmall.Changed += (s, e) => OnChanged();
            AppearancesLarge.Changed += (s, e) => OnChanged();
        }

        private void OnChanged() => Changed?.Invoke(this, EventArgs.Empty);

        public string Caption { get => caption; set { caption = value; OnChanged(); } }
        public bool Enabled { get => enabled; set { enabled = value; OnChanged(); } }
        public bool Visible { get => visible; set { visible = value; OnChanged(); } }
        public string ToolTipText { get => toolTipText; set { toolTipText = value; OnChanged(); } }
        public string ToolTipTextFormatted { get; set; }
        public object Tag { get; set; }
        public string Category { get; set; }
        public ToolDisplayStyle DisplayStyle { get; set; }
        public int Width { get; set; }
        public int MergeOrder { get; set; }
        public MenuMergeType MergeType { get; set; }
        public bool IsFirstInGroup { get; set; }
        public RibbonToolSize PreferredSizeOnRibbon { get; set; }
        public RibbonToolSize MinimumSizeOnRibbon { get; set; }
        public string NotificationBadgeText { get; set; }
        public AppearancesHolder AppearancesSmall { get; } = new AppearancesHolder();
        public AppearancesHolder AppearancesLarge { get; } = new AppearancesHolder();
    }

    /// <summary>The properties that every instance of a tool with one key shares.</summary>
    public class SharedProps : ToolPropsBase
    {
    }

    /// <summary>The properties of one instance of a tool (in a toolbar, a group or a menu).</summary>
    public class InstanceProps : ToolPropsBase
    {
    }

    public abstract class ToolBase
    {
        private SharedProps sharedProps = new SharedProps();

        protected ToolBase(string key)
        {
            Key = key;
        }

        public string Key { get; }
        public SharedProps SharedProps => Root?.sharedProps ?? sharedProps;
        public SharedProps SharedPropsInternal => sharedProps;
        public InstanceProps InstanceProps { get; } = new InstanceProps();
        public UltraToolbarsManager ToolbarsManager { get; internal set; }
        public bool CanSetWidth { get; set; } = true;
        public object Tag { get; set; }
        public bool VisibleResolved => SharedProps.Visible && InstanceProps.Visible;
        public string CaptionResolved => InstanceProps.Caption ?? SharedProps.Caption ?? Key;

        /// <summary>The tool in the manager's Tools collection whose shared properties this instance uses.</summary>
        internal ToolBase Root
        {
            get
            {
                var manager = ToolbarsManager;
                if (manager == null || !manager.Tools.Exists(Key)) return null;
                var root = manager.Tools[Key];
                return ReferenceEquals(root, this) ? null : root;
            }
        }

        internal abstract ToolBase CreateInstance();

        internal T CopyTo<T>(T instance) where T : ToolBase
        {
            instance.InstanceProps.IsFirstInGroup = InstanceProps.IsFirstInGroup;
            return instance;
        }

        public event ToolEventHandler ToolValueChanged;

        internal void OnToolValueChanged()
        {
            ToolValueChanged?.Invoke(this, new ToolEventArgs(this));
            ToolbarsManager?.OnToolValueChanged(new ToolEventArgs(this));
        }

        internal virtual ToolStripItem CreateItem(bool inMenu)
        {
            var item = new ToolStripMenuItem();
            return item;
        }
    }

    public class ButtonTool : ToolBase
    {
        public ButtonTool(string key) : base(key)
        {
        }

        internal override ToolBase CreateInstance() => CopyTo(new ButtonTool(Key));
    }

    public class StateButtonTool : ButtonTool
    {
        private bool isChecked;

        public StateButtonTool(string key) : base(key)
        {
        }

        public StateButtonTool(string key, string customizerCaption) : base(key)
        {
        }

        public bool Checked
        {
            get => ((StateButtonTool)Root ?? this).isChecked;
            set
            {
                ((StateButtonTool)Root ?? this).isChecked = value;
                ToolbarsManager?.RefreshItems(Key);
            }
        }
        internal override ToolBase CreateInstance() => CopyTo(new StateButtonTool(Key));
    }

    public class PopupMenuTool : ToolBase
    {
        public PopupMenuTool(string key) : base(key)
        {
            ownTools = new ToolsCollection(this);
        }

        private readonly ToolsCollection ownTools;
        public ToolsCollection Tools => ((PopupMenuTool)Root ?? this).ownTools;
        public PopupMenuSettings Settings { get; } = new PopupMenuSettings();
        internal override ToolBase CreateInstance() => CopyTo(new PopupMenuTool(Key));
    }

    public class PopupMenuSettings
    {
        public Appearance Appearance { get; set; } = new Appearance();
    }

    public class ComboBoxTool : ToolBase
    {
        private ValueList valueList = new ValueList();
        private object value;

        public ComboBoxTool(string key) : base(key)
        {
        }

        private ComboBoxTool Shared => (ComboBoxTool)Root ?? this;
        public ValueList ValueList { get => Shared.valueList; set { Shared.valueList = value; ToolbarsManager?.RefreshItems(Key); } }

        public object Value
        {
            get => Shared.value;
            set
            {
                if (Equals(Shared.value, value)) return;
                Shared.value = value;
                ToolbarsManager?.RefreshItems(Key);
                OnToolValueChanged();
            }
        }

        public int SelectedIndex
        {
            get
            {
                var item = ValueList.ValueListItems.FindByValue(Value);
                return item == null ? -1 : ValueList.ValueListItems.IndexOf(item);
            }
            set => Value = value < 0 ? null : ValueList.ValueListItems[value].DataValue;
        }

        public ValueListItem SelectedItem => SelectedIndex < 0 ? null : ValueList.ValueListItems[SelectedIndex];
        public string Text
        {
            get => SelectedItem?.DisplayText ?? Convert.ToString(Value);
            set
            {
                foreach (ValueListItem item in ValueList.ValueListItems)
                    if (item.DisplayText == value) { Value = item.DataValue; return; }
                Value = value;
            }
        }
        public VerticalDisplayStyle VerticalDisplayStyle { get; set; }
        internal override ToolBase CreateInstance() => CopyTo(new ComboBoxTool(Key));

        internal override ToolStripItem CreateItem(bool inMenu)
        {
            var combo = new ToolStripComboBox { DropDownStyle = ComboBoxStyle.DropDownList };
            if (SharedProps.Width > 0) combo.Width = SharedProps.Width;
            return combo;
        }
    }

    public class ControlContainerTool : ToolBase
    {
        private Control control;

        public ControlContainerTool(string key) : base(key)
        {
        }

        public string ControlName { get; set; }

        /// <summary>The hosted control: the one set, or else the one called ControlName on the form that owns the manager
        /// (the designer keeps a field for each control it names, also for one on a hidden page).</summary>
        public Control Control
        {
            get
            {
                var tool = (ControlContainerTool)Root ?? this;
                var form = ToolbarsManager?.DockWithinContainer;
                if (tool.control == null && form != null && !string.IsNullOrEmpty(ControlName))
                    tool.control = form.GetType().GetFields(BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic)
                        .Select(f => f.GetValue(form) as Control).FirstOrDefault(c => c != null && c.Name == ControlName);
                return tool.control;
            }
            set { ((ControlContainerTool)Root ?? this).control = value; ToolbarsManager?.Rebuild(); }
        }
        internal override ToolBase CreateInstance() => CopyTo(new ControlContainerTool(Key));

        internal override ToolStripItem CreateItem(bool inMenu)
        {
            var hosted = Control;
            if (hosted == null) return new ToolStripLabel();
            hosted.Parent?.Controls.Remove(hosted);
            // A menu parents the control only while it is open: it keeps the bindings of the form meanwhile.
            hosted.BindingContext = ToolbarsManager?.DockWithinContainer?.BindingContext;
            return new ControlHost(hosted);
        }

        /// <summary>Shows the control at its own size. A rebuild drops the host, whose finalizer would dispose the form's live control: it has none.</summary>
        private class ControlHost : ToolStripControlHost
        {
            public ControlHost(Control control) : base(control) => GC.SuppressFinalize(this);
            public override Size GetPreferredSize(Size constrainingSize) => Control.Size;
        }
    }

    public class TextBoxTool : ToolBase
    {
        private string text;

        public TextBoxTool(string key) : base(key)
        {
        }

        public string Text { get => ((TextBoxTool)Root ?? this).text; set { ((TextBoxTool)Root ?? this).text = value; ToolbarsManager?.RefreshItems(Key); } }
        internal override ToolBase CreateInstance() => CopyTo(new TextBoxTool(Key));
        internal override ToolStripItem CreateItem(bool inMenu) => new ToolStripTextBox();
    }

    /// <summary>A list of tool instances (of a toolbar, a ribbon group or a popup menu).</summary>
    public class ToolsCollection : IEnumerable<ToolBase>
    {
        private readonly List<ToolBase> list = new List<ToolBase>();
        internal readonly object Owner;

        internal ToolsCollection(object owner)
        {
            Owner = owner;
        }

        internal UltraToolbarsManager Manager { get; set; }

        public int Count => list.Count;
        public ToolBase this[int index] => list[index];
        public ToolBase this[string key] => list.Find(t => string.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase)) ?? throw new KeyNotFoundException(key);
        public bool Exists(string key) => list.Exists(t => string.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase));

        public void AddRange(ToolBase[] tools)
        {
            list.AddRange(tools);
            Changed();
        }

        public ToolBase AddTool(string key) => InsertTool(list.Count, key);

        public ToolBase Add(ToolBase tool) => InsertTool(list.Count, tool.Key);

        public ToolBase InsertTool(int index, string key)
        {
            var manager = Manager ?? throw new InvalidOperationException("The collection is not in a toolbars manager.");
            var instance = manager.Tools[key].CreateInstance();
            instance.ToolbarsManager = manager;
            list.Insert(index, instance);
            Changed();
            return instance;
        }

        public void Remove(ToolBase tool)
        {
            list.Remove(tool);
            Changed();
        }

        private void Changed()
        {
            if (Manager == null) return;
            foreach (var t in list) t.ToolbarsManager = Manager;
            Manager.Rebuild();
        }

        internal void Attach(UltraToolbarsManager manager)
        {
            Manager = manager;
            foreach (var t in list)
            {
                t.ToolbarsManager = manager;
                if (t is PopupMenuTool p && !ReferenceEquals(p.Tools, this)) p.Tools.Attach(manager);
            }
        }

        public IEnumerator<ToolBase> GetEnumerator() => list.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => list.GetEnumerator();
    }

    /// <summary>The manager's own tools, one per key, whose shared properties every instance uses.</summary>
    public class RootToolsCollection : IEnumerable<ToolBase>
    {
        private readonly List<ToolBase> list = new List<ToolBase>();
        private readonly UltraToolbarsManager manager;

        internal RootToolsCollection(UltraToolbarsManager manager)
        {
            this.manager = manager;
        }

        public int Count => list.Count;
        public ToolBase this[int index] => list[index];
        public ToolBase this[string key] => list.Find(t => string.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase)) ?? throw new KeyNotFoundException("Key not found: " + key);
        public bool Exists(string key) => list.Exists(t => string.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase));

        public ToolBase Add(ToolBase tool)
        {
            Adopt(tool);
            list.Add(tool);
            manager.Rebuild();
            return tool;
        }

        public void AddRange(ToolBase[] tools)
        {
            foreach (var t in tools) Adopt(t);
            list.AddRange(tools);
            manager.Rebuild();
        }

        public void RemoveAt(int index)
        {
            list.RemoveAt(index);
            manager.Rebuild();
        }

        public void Remove(ToolBase tool)
        {
            list.Remove(tool);
            manager.Rebuild();
        }

        private void Adopt(ToolBase tool)
        {
            tool.ToolbarsManager = manager;
            tool.SharedPropsInternal.Changed += (s, e) => manager.RefreshItems(tool.Key);
            if (tool is PopupMenuTool p) p.Tools.Attach(manager);
        }

        public IEnumerator<ToolBase> GetEnumerator() => list.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => list.GetEnumerator();
    }
}
