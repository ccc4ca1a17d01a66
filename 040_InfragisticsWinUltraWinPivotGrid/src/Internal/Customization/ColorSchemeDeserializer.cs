/*
 * Loads named color schemes from embedded XML resources and applies them as fallback appearance
 * values for pivot grid elements. ColorScheme's constructor reads the XML. It first takes the
 * scheme-wide base, light, lightlight and dark colors, then walks each element and its states into
 * a table of PropertySet objects keyed "element.state". GetProperties looks up the PropertySet for
 * an element and state. PropertySet.Resolve copies its values into an AppearanceData only for
 * properties still requested in the flags and not already set, clearing each flag it satisfies.
 * Color strings may be numeric components, system colors, scheme references or color names.
 */
using System;
using System.IO;
using System.Xml;
using System.Drawing;
using Infragistics.Win;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinPivotGrid.Internal.Customization
{
    internal static class ColorSchemeResourceAccessor
    {
        /// <summary>
        /// Resource names take the form ColorSchemes.&lt;name&gt;.xml.
        /// </summary>
        private const string RES_PREFIX = "ColorSchemes";

        public static XmlDocument GetXml(string name)
        {
            XmlDocument doc = null;
            Type type = typeof(UltraPivotGrid);
            string resourceName = ColorSchemeResourceAccessor.RES_PREFIX + "." + name + ".xml";
            
            // The Type overload prefixes the name with the namespace of UltraPivotGrid, so name
            // "X" reads "<that namespace>.ColorSchemes.X.xml". The whole stream is read into a
            // string before it is parsed.
            using (Stream stream = type.Module.Assembly.GetManifestResourceStream(type, resourceName))
            {
                using (StreamReader reader = new StreamReader(stream))
                {
                    string content = reader.ReadToEnd();
                    doc = new XmlDocument();
                    doc.LoadXml(content);
                }
            }
            return doc;
        }
    }

    /// <summary>
    /// Exposes only Name and GetProperties; all parsing happens in the constructor.
    /// </summary>
    internal class ColorScheme
    {
        private const string FORE_COLOR = "forecolor";
        private const string BORDER_COLOR = "bordercolor";
        private const string BACK_COLOR = "backcolor";
        private const string BACK_COLOR2 = "backcolor2";
        private const string BACK_GRADIENT = "backgradient";
        private const string FONT = "font";
        /// <summary>
        /// Also used as the name attribute of element and state nodes, not only of fonts.
        /// </summary>
        private const string FONT_NAME = "name";
        private const string FONT_BOLD = "bold";
        private const string FONT_ITALIC = "italic";
        private const string FONT_SIZE = "size";

        /// <summary>
        /// Keyed "element.state"; built by Deserialize and null only before it runs.
        /// </summary>
        private Dictionary<string, PropertySet> table = null;
        private string name = null;
        /// <summary>
        /// Defaults that stay in use until the scheme node overrides them; "scheme." color
        /// references resolve against these four fields.
        /// </summary>
        private Color baseColor = SystemColors.Control;
        private Color lightColor = SystemColors.ControlLight;
        private Color lightLightColor = SystemColors.ControlLightLight;
        private Color darkColor = SystemColors.ControlDark;

        /// <summary>
        /// Throws when the XML cannot be loaded. Otherwise the table is filled before the
        /// constructor returns, so a constructed scheme is ready for lookups.
        /// </summary>
        public ColorScheme(string name)
        {
            XmlDocument document = ColorSchemeResourceAccessor.GetXml(name);
            if (document == null)
            {
                throw new Exception(string.Format("The resource '{0}' does not exist.", name));
            }
            this.name = name;
            this.Deserialize(document);
        }

        public string Name
        {
            get
            {
                return this.name;
            }
        }

        /// <summary>
        /// Builds the key from the string forms of element and state, so a hit needs them to match
        /// the XML name attributes exactly; the dictionary compares case-sensitively. Returns null
        /// when no such entry was read.
        /// </summary>
        public PropertySet GetProperties(PivotGridElement element, State state)
        {
            if (this.table == null)
            {
                return null;
            }
            string key = string.Format("{0}.{1}", element, state);

            PropertySet set = null;
            this.table.TryGetValue(key, out set);

            return set;
        }

        /// <summary>
        /// Scheme colors are read before elements so that "scheme." references inside element
        /// properties see the XML values, not the system defaults. The document is expected to
        /// contain an elements node whose children are the element nodes.
        /// </summary>
        private void Deserialize(XmlDocument doc)
        {
            this.table = new Dictionary<string, PropertySet>();
            XmlNode schemeNode = ColorScheme.FindNode("scheme", doc.ChildNodes);
            this.DeserializeSchemeColors(schemeNode);

            XmlNodeList elementsNode = ColorScheme.FindNodeList("elements", doc.ChildNodes);
            ColorScheme.DeserializeElements(elementsNode, this.table, this);
        }

        /// <summary>
        /// A missing scheme node keeps the system defaults. Attributes are applied in document
        /// order and each is parsed against this scheme. So light="scheme.base" takes the base
        /// color as it stands at that point: the XML base if its attribute came first, otherwise
        /// SystemColors.Control. Unknown attributes are ignored.
        /// </summary>
        private void DeserializeSchemeColors(XmlNode node)
        {
            if (node == null)
            {
                return;
            }
            foreach (XmlAttribute attr in node.Attributes)
            {
                switch (attr.LocalName)
                {
                    case "base":
                        this.baseColor = ColorScheme.PropertySet.ParseColor(attr.Value, this);
                        break;
                    case "light":
                        this.lightColor = ColorScheme.PropertySet.ParseColor(attr.Value, this);
                        break;
                    case "lightlight":
                        this.lightLightColor = ColorScheme.PropertySet.ParseColor(attr.Value, this);
                        break;
                    case "dark":
                        this.darkColor = ColorScheme.PropertySet.ParseColor(attr.Value, this);
                        break;
                }
            }
        }

        /// <summary>
        /// Depth-first search over all node types. Returns the children of the first node with the
        /// given local name, or null when none matches.
        /// </summary>
        private static XmlNodeList FindNodeList(string parent, XmlNodeList nodes)
        {
            foreach (XmlNode node in nodes)
            {
                if (node.LocalName == parent)
                {
                    return node.ChildNodes;
                }
                else if (node.HasChildNodes)
                {
                    XmlNodeList nl = ColorScheme.FindNodeList(parent, node.ChildNodes);
                    if (nl != null)
                    {
                        return nl;
                    }
                }
            }
            return null;
        }

        /// <summary>
        /// Depth-first search over element nodes only. Returns the first element with the given
        /// local name, checking a node before its descendants, or null.
        /// </summary>
        private static XmlNode FindNode(string name, XmlNodeList nodes)
        {
            foreach (XmlNode node in nodes)
            {
                if (node.NodeType == XmlNodeType.Element)
                {
                    if (node.LocalName == name)
                    {
                        return node;
                    }
                    else if(node.HasChildNodes)
                    {
                        XmlNode child = ColorScheme.FindNode(name, node.ChildNodes);
                        if (child != null)
                        {
                            return child;
                        }
                    }
                }
            }
            return null;
        }

        private static Color DeserializeBaseColor(XmlNode node)
        {
            if (node.LocalName != "basecolor")
            {
                return Color.Empty;
            }
            XmlAttribute attr = node.Attributes["value"];
            Color color = ColorScheme.PropertySet.ParseColor(attr.Value);
            return color;
        }

        /// <summary>
        /// Each element node needs a name attribute. Its first child, whatever that child is named,
        /// is taken as the container of state nodes; an element with no children is passed on with
        /// null states and skipped.
        /// </summary>
        private static void DeserializeElements(XmlNodeList elements, Dictionary<string, PropertySet> table, ColorScheme colorScheme)
        {
            foreach (XmlNode node in elements)
            {
                if (node.NodeType == XmlNodeType.Element)
                {
                    XmlAttribute attr = node.Attributes[ColorScheme.FONT_NAME];
                    XmlNodeList properties = node.HasChildNodes ? node.ChildNodes[0].ChildNodes : null;
                    ColorScheme.DeserializeElement(attr.Value, properties, table, colorScheme);
                }
            }
        }
        
        /// <summary>
        /// Each state node needs a name attribute; its child nodes are the property nodes.
        /// </summary>
        private static void DeserializeElement(string element, XmlNodeList states, Dictionary<string, PropertySet> table, ColorScheme colorScheme)
        {
            if (states == null)
            {
                return;
            }
            foreach (XmlNode node in states)
            {
                if (node.NodeType == XmlNodeType.Element)
                {
                    XmlAttribute attr = node.Attributes[ColorScheme.FONT_NAME];
                    ColorScheme.DeserializeState(element, attr.Value, node.ChildNodes, table, colorScheme);
                }
            }
        }

        /// <summary>
        /// For element "A" and state "B" the key is "A.B". If that key was already read, the later
        /// definition is dropped, so the first occurrence in the document wins. Property nodes
        /// other than the six known names are ignored. Color and gradient nodes need a value
        /// attribute, while font settings come from the font node's own attributes. An entry is
        /// added even when no property parsed, giving an empty PropertySet.
        /// </summary>
        private static void DeserializeState(string element, string state, XmlNodeList properties, Dictionary<string, PropertySet> table, ColorScheme colorScheme)
        {
            string key = string.Format("{0}.{1}", element, state);
            if (table.ContainsKey(key))
            {
                return;
            }
            PropertySet propertySet = new PropertySet();
            foreach (XmlNode node in properties)
            {
                if (node.NodeType == XmlNodeType.Element)
                {
                    XmlAttribute attr = node.Attributes["value"];

                    Color color = Color.Empty;
                    switch (node.LocalName)
                    {
                        case ColorScheme.FORE_COLOR:
                            // Passing the scheme lets the value refer to its base, light,
                            // lightlight or dark color.
                            color = ColorScheme.PropertySet.ParseColor(attr.Value, colorScheme);
                            propertySet.ForeColor = color;
                            break;

                        case ColorScheme.BORDER_COLOR:
                            color = ColorScheme.PropertySet.ParseColor(attr.Value, colorScheme);
                            propertySet.BorderColor = color;
                            break;

                        case ColorScheme.BACK_COLOR:
                            color = ColorScheme.PropertySet.ParseColor(attr.Value, colorScheme);
                            propertySet.BackColor = color;
                            break;

                        case ColorScheme.BACK_COLOR2:
                            color = ColorScheme.PropertySet.ParseColor(attr.Value, colorScheme);
                            propertySet.BackColor2 = color;
                            break;

                        case ColorScheme.BACK_GRADIENT:
                            GradientStyle gradientStyle = ColorScheme.PropertySet.ParseGradientStyle(attr.Value);
                            propertySet.BackGradient = gradientStyle;
                            break;

                        case ColorScheme.FONT:
                            ColorScheme.PropertySet.ParseFontProperties(node.Attributes, propertySet);
                            break;
                    }
                }
            }
            table.Add(key, propertySet);
        }

        /// <summary>
        /// Holds the values one element state defines. Color.Empty, a null nullable or a size of
        /// zero means "not specified", which the Has properties test. A parsed color such as fully
        /// transparent ARGB 0,0,0,0 still counts as specified.
        /// </summary>
        public class PropertySet
        {
            public PropertySet()
            {
                this.ForeColor = Color.Empty;
                this.BorderColor = Color.Empty;
                this.BackColor = Color.Empty;
                this.BackColor2 = Color.Empty;

                this.BackGradient = null;

                this.FontName = null;
                this.FontBold = null;
                this.FontItalic = null;
                this.FontSize = 0;
            }

            public Color ForeColor { get; set; }
            public Color BorderColor { get; set; }
            public Color BackColor { get; set; }
            public Color BackColor2 { get; set; }
            public GradientStyle? BackGradient { get; set; }
            public string FontName { get; set; }
            public bool? FontBold { get; set; }
            public bool? FontItalic { get; set; }
            public float FontSize { get; set; }

            public bool HasForeColor
            {
                get
                {
                    return !this.ForeColor.IsEmpty;
                }
            }

            public bool HasBorderColor
            {
                get
                {
                    return !this.BorderColor.IsEmpty;
                }
            }

            public bool HasBackColor
            {
                get
                {
                    return !this.BackColor.IsEmpty;
                }
            }

            public bool HasBackColor2
            {
                get
                {
                    return !this.BackColor2.IsEmpty;
                }
            }

            public bool HasBackGradient
            {
                get
                {
                    return this.BackGradient.HasValue;
                }
            }

            public bool HasFontName
            {
                get
                {
                    return !string.IsNullOrEmpty(this.FontName);
                }
            }

            public bool HasFontBold
            {
                get
                {
                    return this.FontBold.HasValue;
                }
            }

            public bool HasFontItalic
            {
                get
                {
                    return this.FontItalic.HasValue;
                }
            }

            public bool HasFontSize
            {
                get
                {
                    return this.FontSize > 0;
                }
            }

            /// <summary>
            /// Fills in each supported property in turn. The flags left afterwards show which
            /// requested properties are still unresolved.
            /// </summary>
            public void Resolve(ref AppearanceData appearance, ref AppearancePropFlags flags)
            {
                ColorScheme.PropertySet.ResolveColor(AppearancePropFlags.ForeColor, this, ref appearance, ref flags);
                ColorScheme.PropertySet.ResolveColor(AppearancePropFlags.BorderColor, this, ref appearance, ref flags);
                ColorScheme.PropertySet.ResolveColor(AppearancePropFlags.BackColor, this, ref appearance, ref flags);
                ColorScheme.PropertySet.ResolveColor(AppearancePropFlags.BackColor2, this, ref appearance, ref flags);

                this.ResolveBackGradient(ref appearance, ref flags);
                this.ResolveFontProperties(ref appearance, ref flags);
            }

            /// <summary>
            /// Returns false without changes when the property is not requested in flags or the
            /// appearance has already set it. Otherwise copies the matching color when this set has
            /// one and clears its flag. Returns true only when that flag is now clear, as after
            /// ForeColor was applied; Resolve ignores the result.
            /// </summary>
            private static bool ResolveColor(AppearancePropFlags property, PropertySet properties, ref AppearanceData appearance, ref AppearancePropFlags flags)
            {
                if (!AppearanceManager.IsFlagSet(property, ref flags))
                {
                    return false;
                }
                if (appearance.HasPropertyBeenSet(property))
                {
                    return false;
                }
                switch (property)
                {
                    case AppearancePropFlags.ForeColor:
                        if (properties.HasForeColor)
                        {
                            appearance.ForeColor = properties.ForeColor;
                            flags &= ~AppearancePropFlags.ForeColor;
                        }
                        break;
                    case AppearancePropFlags.BorderColor:
                        if (properties.HasBorderColor)
                        {
                            appearance.BorderColor = properties.BorderColor;
                            flags &= ~AppearancePropFlags.BorderColor;
                        }
                        break;
                    case AppearancePropFlags.BackColor:
                        if (properties.HasBackColor)
                        {
                            appearance.BackColor = properties.BackColor;
                            flags &= ~AppearancePropFlags.BackColor;
                        }
                        break;
                    case AppearancePropFlags.BackColor2:
                        if (properties.HasBackColor2)
                        {
                            appearance.BackColor2 = properties.BackColor2;
                            flags &= ~AppearancePropFlags.BackColor2;
                        }
                        break;
                }
                return (flags & property) == 0;
            }

            /// <summary>
            /// Case-insensitive enum parse; empty or unknown text yields None. Because the result
            /// is stored in a nullable, even None counts as a specified gradient.
            /// </summary>
            public static GradientStyle ParseGradientStyle(string value)
            {
                if (string.IsNullOrEmpty(value))
                {
                    return GradientStyle.None;
                }
                GradientStyle style = GradientStyle.None;
                if (Enum.TryParse<GradientStyle>(value, true, out style))
                {
                    return style;
                }
                return GradientStyle.None;
            }

            /// <summary>
            /// Uses the same gate as the colors: applies only when requested and not already set on
            /// the appearance, then clears the flag and returns true.
            /// </summary>
            public bool ResolveBackGradient(ref AppearanceData appearance, ref AppearancePropFlags flags)
            {
                AppearancePropFlags propFlag = AppearancePropFlags.BackGradientStyle;
                if (!AppearanceManager.IsFlagSet(propFlag, ref flags))
                {
                    return false;
                }
                if (appearance.HasPropertyBeenSet(propFlag))
                {
                    return false;
                }
                if (this.HasBackGradient)
                {
                    appearance.BackGradientStyle = this.BackGradient.Value;
                    flags &= ~propFlag;
                    return true;
                }
                return false;
            }

            /// <summary>
            /// Checks the four font properties independently, each behind the same
            /// requested-and-not-set gate. The FontSizeDelta flag controls the absolute
            /// SizeInPoints value. Returns true when any font property was applied.
            /// </summary>
            public bool ResolveFontProperties(ref AppearanceData appearance, ref AppearancePropFlags flags)
            {
                bool result = false;

                AppearancePropFlags propFlag = AppearancePropFlags.FontName;
                if (AppearanceManager.IsFlagSet(propFlag, ref flags) && !appearance.HasPropertyBeenSet(propFlag))
                {
                    if (this.HasFontName)
                    {
                        result = true;
                        appearance.FontData.Name = this.FontName;
                        flags &= ~propFlag;
                    }
                }

                propFlag = AppearancePropFlags.FontBold;
                if (AppearanceManager.IsFlagSet(propFlag, ref flags) && !appearance.HasPropertyBeenSet(propFlag))
                {
                    if (this.HasFontBold)
                    {
                        result = true;
                        appearance.FontData.Bold = this.FontBold.Value ? DefaultableBoolean.True : DefaultableBoolean.False;
                        flags &= ~propFlag;
                    }
                }

                propFlag = AppearancePropFlags.FontItalic;
                if (AppearanceManager.IsFlagSet(propFlag, ref flags) && !appearance.HasPropertyBeenSet(propFlag))
                {
                    if (this.HasFontItalic)
                    {
                        result = true;
                        appearance.FontData.Italic = this.FontItalic.Value ? DefaultableBoolean.True : DefaultableBoolean.False;
                        flags &= ~propFlag;
                    }
                }

                propFlag = AppearancePropFlags.FontSizeDelta;
                if (AppearanceManager.IsFlagSet(propFlag, ref flags) && !appearance.HasPropertyBeenSet(propFlag))
                {
                    if (this.HasFontSize)
                    {
                        result = true;
                        appearance.FontData.SizeInPoints = this.FontSize;
                        flags &= ~propFlag;
                    }
                }
                return result;
            }

            /// <summary>
            /// Reads name, bold, italic and size from the font node's attributes. Unknown
            /// attributes are ignored, and bool or size values that fail to parse leave those
            /// properties unspecified.
            /// </summary>
            public static void ParseFontProperties(XmlAttributeCollection attributes, PropertySet propertySet)
            {
                foreach (XmlAttribute attr in attributes)
                {
                    switch (attr.LocalName)
                    {
                        case ColorScheme.FONT_NAME:
                            propertySet.FontName = attr.Value;
                            break;
                        case ColorScheme.FONT_BOLD:
                            propertySet.FontBold = ColorScheme.PropertySet.ParseBoolean(attr.Value);
                            break;
                        case ColorScheme.FONT_ITALIC:
                            propertySet.FontItalic = ColorScheme.PropertySet.ParseBoolean(attr.Value);
                            break;
                        case ColorScheme.FONT_SIZE:
                            propertySet.FontSize = ColorScheme.PropertySet.ParseFloat(attr.Value);
                            break;
                    }
                }
            }

            /// <summary>
            /// Convert.ToBoolean accepts "true" or "false" in any case; other text such as "yes"
            /// throws and becomes null.
            /// </summary>
            private static bool? ParseBoolean(string value)
            {
                bool? nullable; nullable = null;
                try
                {
                    nullable = Convert.ToBoolean(value);
                }
                catch
                {
                    nullable = null;
                }
                return nullable;
            }

            /// <summary>
            /// Uses the invariant culture, so "10.5" means ten and a half on any machine. Text that
            /// fails to parse becomes 0, which HasFontSize treats as unspecified, as it does any
            /// negative size.
            /// </summary>
            private static float ParseFloat(string value)
            {
                double result = 0;
                try
                {
                    result = Convert.ToDouble(value, System.Globalization.CultureInfo.InvariantCulture);
                }
                catch
                {
                    result = 0;
                }
                return (float)result;
            }

            /// <summary>
            /// Empty text gives Color.Empty. Text starting with a digit is read as numeric
            /// components. Text starting with "sys." names a system color. When a scheme is
            /// supplied, text starting with "scheme." picks a scheme color. Anything else goes to
            /// Color.FromName.
            /// </summary>
            public static Color ParseColor(string value, ColorScheme scheme = null)
            {
                if (string.IsNullOrEmpty(value))
                {
                    return Color.Empty;
                }
                if (char.IsNumber(value[0]))
                {
                    string[] splitArr = { ".", "," };
                    // Either '.' or ',' separates components and empty pieces are dropped, so
                    // "255,0,0", "255.0.0" and "255,,0,0" all give three components.
                    string[] components = value.Split(splitArr, StringSplitOptions.RemoveEmptyEntries);
                    if (components.Length < 3 || components.Length > 4)
                    {
                        throw new Exception(string.Format("The value '{0}' could not be parsed into a color. Either 3 or 4 components expected (ARBG or RGB).", value));
                    }
                    // Alpha defaults to opaque for the three-component form. With four components
                    // the first is alpha: "128,0,0,255" gives a=128, r=0, g=0, b=255. With three,
                    // "255,0,0" gives opaque red.
                    int a = 255, r = 0, g = 0, b = 0;
                    bool isARGB = components.Length == 4;
                    for (int i = 0; i < components.Length; i++)
                    {
                        int component = 0;
                        if (!int.TryParse(components[i], out component))
                        {
                            // A non-integer component, such as "12a", abandons the whole value.
                            return Color.Empty;
                        }
                        switch (i)
                        {
                            case 0:
                                if (isARGB) { a = component; } else { r = component; }
                                break;
                            case 1:
                                if (isARGB) { r = component; } else { g = component; }
                                break;
                            case 2:
                                if (isARGB) { g = component; } else { b = component; }
                                break;
                            case 3:
                                b = component;
                                break;
                        }
                    }
                    // Color.FromArgb throws for components outside 0 to 255.
                    Color color = Color.FromArgb(a, r, g, b);
                    return color;
                }
                else
                {
                    if (value.StartsWith("sys."))
                    {
                        // Replace removes every occurrence of "sys.", not just the prefix. If the
                        // remainder is not a SystemColor name, the text without "sys." continues
                        // to the checks below.
                        value = value.Replace("sys.", string.Empty);
                        SystemColor syscolor;
                        if (Enum.TryParse<SystemColor>(value, true, out syscolor))
                        {
                            return XPThemes.Window.GetThemeSystemColor(syscolor);
                        }
                    }
                    // Only three exact references are recognized; any other "scheme." text, such
                    // as "scheme.base", returns the base color.
                    if (scheme != null && value.StartsWith("scheme."))
                    {
                        switch (value)
                        {
                            case "scheme.light":
                                return scheme.lightColor;
                            case "scheme.lightlight":
                                return scheme.lightLightColor;
                            case "scheme.dark":
                                return scheme.darkColor;
                            default:
                                return scheme.baseColor;
                        }
                    }
                    Color color = Color.Empty;
                    try
                    {
                        // A name that is not a known color still produces a non-empty named Color,
                        // so it counts as specified.
                        color = Color.FromName(value);
                    }
                    catch
                    {
                        color = Color.Empty;
                    }
                    return color;
                }
            }
        }
    }
}
