// Stands in for Infragistics.Win.AppStyling (StyleManager) and .Runtime (InboxControlStyler, InboxControlStyleSettings, AppStylistRuntime): application themes (.isl) that are read and kept.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Windows.Forms;
using System.Xml;

namespace Infragistics.Win.AppStyling
{
    public static class StyleManager
    {
        /// <summary>The theme last loaded (its XML), or null.</summary>
        internal static XmlDocument Style { get; private set; }

        /// <summary>Reads the theme in the stream; an empty stream leaves the look as it is.</summary>
        public static bool Load(Stream stream)
        {
            if (stream == null || (stream.CanSeek && stream.Length == 0)) return false;
            var doc = new XmlDocument();
            doc.Load(stream);
            Style = doc;
            return true;
        }

        /// <summary>Reads the theme file; a missing file leaves the look as it is.</summary>
        public static bool Load(string fileName)
        {
            if (string.IsNullOrEmpty(fileName) || !File.Exists(fileName)) return false;
            using (var s = File.OpenRead(fileName)) return Load(s);
        }
    }
}

namespace Infragistics.Win.AppStyling.Runtime
{
    public enum ApplyAppStyling { Default, None }

    public class InboxControlStyleSettings
    {
        public InboxControlStyleSettings() { }
        public InboxControlStyleSettings(DefaultableBoolean useAppStyling) { UseAppStyling = useAppStyling; }
        public DefaultableBoolean UseAppStyling { get; set; }
    }

    /// <summary>Keeps the style settings given to the standard controls of a form.</summary>
    public class InboxControlStyler : Component, System.ComponentModel.ISupportInitialize
    {
        void System.ComponentModel.ISupportInitialize.BeginInit() { }
        void System.ComponentModel.ISupportInitialize.EndInit() { }

        private readonly Dictionary<Control, InboxControlStyleSettings> settings = new Dictionary<Control, InboxControlStyleSettings>();
        public InboxControlStyler() { }
        public InboxControlStyler(IContainer container) { container?.Add(this); }
        public ApplyAppStyling ApplyAppStyling { get; set; }
        public bool LoadStyleFromAppStylist { get; set; }
        public void SetStyleSettings(Control control, InboxControlStyleSettings value) { settings[control] = value; }
    }

    /// <summary>Lets the user choose a theme file (.isl) at run time and loads it.</summary>
    public class AppStylistRuntime : Component
    {
        public AppStylistRuntime() { }
        public AppStylistRuntime(IContainer container) { container?.Add(this); }

        public void ShowRuntimeApplicationStylingEditor(IWin32Window owner, string title)
        {
            using (var d = new OpenFileDialog { Title = title, Filter = "Application styles (*.isl)|*.isl|All files (*.*)|*.*" })
                if (d.ShowDialog(owner) == DialogResult.OK) StyleManager.Load(d.FileName);
        }
    }
}
