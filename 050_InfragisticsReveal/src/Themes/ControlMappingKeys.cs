namespace Infragistics.Reveal.Themes
{
    /// <summary>
    /// This is a class that provides a list of keys that are used with the ControlMappings dictionaries in themes.<br />
    /// The dictionaries will contain a string key and a string value. <br /> The string key being one of the below constants.<br />
    /// The value will be the path to the theme .xaml resource dictionary that contains the templates for that particular control.<br />
    /// </summary>
    public static partial class ControlMappingKeys
    {
        /// <summary>
        /// Specifies the key for XamComboEditor in Shared assembly.
        /// </summary>
        public static string XamComboEditor_Shared { get { return "Infragistics.Reveal.Controls.Editors.XamComboEditor"; } }

        /// <summary>
        /// Specifies the key for XamMultiColumnComboEditor.
        /// </summary>
        public static string XamMultiColumnComboEditor { get { return "Infragistics.Reveal.Controls.Editors.XamMultiColumnComboEditor"; } }

        /// <summary>
        /// Specifies the key for XamMenu.
        /// </summary>
        public static string XamMenu { get { return "Infragistics.Reveal.Controls.Menus.XamMenu"; } }
        
        /// <summary>
        /// Specifies the key for XamContextMenu.
        /// </summary>
        public static string XamContextMenu { get { return "Infragistics.Reveal.Controls.Menus.XamContextMenu"; } }
    }
}
