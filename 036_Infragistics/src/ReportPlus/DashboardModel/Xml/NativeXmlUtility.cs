/*
 * Helper routines for building and reading the XML form of the model. On the writing side, values
 * become invariant-culture text inside elements. Values with no text form yield null, so callers
 * can skip them with AppendChildIfNotNull. Loosely typed values get an xsi:type of xsd:int,
 * xsd:double, xsd:dateTime, xsd:boolean or xsd:string, and string lists get ArrayOfString. On the
 * reading side, XPath paths use a "d" prefix, which the caller's namespace resolver must map, and
 * element text is parsed back to numbers and booleans with fallback defaults.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Xml;
using System.Xml.XPath;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics.ReportPlus.DashboardModel.Xml
{
    public class NativeXmlUtility
    {
        /// <summary>
        /// Namespace of the type attribute written by WriteObject and WriteDictionaryObject.
        /// </summary>
        private const string XSI_URI = "http://www.w3.org/2001/XMLSchema-instance";
        private const string XSD_URI = "http://www.w3.org/2001/XMLSchema";

        public static XmlElement CreateElement(string elementName, string nsUri, XmlDocument doc)
        {
            return doc.CreateElement(elementName, nsUri);
        }

        public static void AppendChildIfNotNull(XmlElement parent, XmlElement element)
        {
            if (element != null)
            {
                parent.AppendChild(element);
            }
        }

        public static void SetAttribute(XmlElement element, string name, string nsUri, string value)
        {
            element.SetAttribute(name, nsUri, value);
        }

        /// <summary>
        /// Returns null instead of an empty element when SerializeValue yields null, that is for a
        /// null value or a JsonObjectWrapper.
        /// </summary>
        public static XmlElement CreateElementWithValue(object value, string elementName, string nsUri, XmlDocument doc)
        {
            String v = SerializeValue(value);
            if (v == null) return null;

            XmlElement ret = doc.CreateElement(elementName, nsUri);
            ret.AppendChild(doc.CreateTextNode(v));
            return ret;
        }

        public static XmlElement CreateElementWithBoolValue(bool value, string elementName, string nsUri, XmlDocument doc)
        {
            return CreateElementWithValue(value, elementName, nsUri, doc);
        }

        public static XmlElement CreateElementWithIntValue(int value, string elementName, string nsUri, XmlDocument doc)
        {
            return CreateElementWithValue(value, elementName, nsUri, doc);
        }

        public static XmlElement CreateElementWithDoubleValue(double value, string elementName, string nsUri, XmlDocument doc)
        {
            return CreateElementWithValue(value, elementName, nsUri, doc);
        }

        /// <summary>
        /// Checks run in order and numbers use the invariant culture, so 1.5 is written "1.5" even
        /// where the current culture uses a decimal comma. DateTime values lose their fractional
        /// seconds and are written in UTC form. A JsonObjectWrapper has no text form and yields
        /// null like a null value. Any other type falls back to its own ToString.
        /// </summary>
        private static string SerializeValue(object value)
        {
            if (value == null)
            {
                return null;
            }

            if (value is DateTime)
            {
                return XmlConvert.ToString(TruncateMilliseconds((DateTime)value), XmlDateTimeSerializationMode.Utc);
            }

            if (value is Boolean)
            {
                return (bool)value ? "true" : "false";
            }

            if (value is Double)
            {
                return ((Double)value).ToString(CultureInfo.InvariantCulture);
            }

            if (value is Int32)
            {
                return((Int32)value).ToString(CultureInfo.InvariantCulture);
            }

            if (value is JsonObjectWrapper)
            {
                return null;
            }

            if (value is Single || value is Decimal)
            {
                return ((IFormattable)value).ToString(null, CultureInfo.InvariantCulture);
            }

            return value.ToString();
        }

        /// <summary>
        /// Drops everything below whole seconds while keeping Kind: for 12:30:45.678, ticks %
        /// TicksPerSecond is 6,780,000, and subtracting that leaves 12:30:45.000.
        /// </summary>
        private static DateTime TruncateMilliseconds(DateTime d)
        {
            return new DateTime(d.Ticks - (d.Ticks % TimeSpan.TicksPerSecond), d.Kind);
        }

        /// <summary>
        /// SerializeValue acts here only as a null filter; for a List&lt;object&gt; it returns the
        /// list's type-name ToString, which is non-null, so lists reach the array branch.
        /// </summary>
        public static XmlElement WriteObject(object value, string elementName, string nsUri, XmlDocument doc, bool withType)
        {
            string contents = SerializeValue(value);
            if (contents == null)
                return null;

            XmlElement ret = null;
            if (value is List<object>)
            {
                // handle list as array of string
                var list = (List<object>)value;
                var length = list.Count;
                // An empty list produces no element at all, the same as a null value.
                if (length == 0) return null;
                ret = doc.CreateElement(elementName, nsUri);
                // List elements always get this type, whatever withType says.
                ret.SetAttribute("type", XSI_URI, "ArrayOfString");
                for (var i = 0; i < length; i++)
                {
                    // Items must be strings, because the cast throws InvalidCastException for any
                    // other type.
                    var item = (string)list[i];
                    var itemEl = doc.CreateElement("string", nsUri);
                    itemEl.AppendChild(doc.CreateTextNode(item));
                    ret.AppendChild(itemEl);
                }
            }
            else
            {
                // write it as a string
                ret = doc.CreateElement(elementName, nsUri);
                if (withType)
                {
                    // Without withType, the element carries only the text, and its type is lost on
                    // reading.
                    ret.SetAttribute("type", XSI_URI, GetXsiTypeForObject(value));
                }
                ret.AppendChild(doc.CreateTextNode(contents));
            }
            return ret;
        }

        /// <summary>
        /// The dictionary's own type tag chooses the xsi:type instead of inference from the value.
        /// Object entries go to WriteObject with withType set and may return null.
        /// </summary>
        public static XmlElement WriteDictionaryObject(NativeTypedDictionary dictionary, string key, string elementName, string nsUri, XmlDocument doc)
        {
            string type = null, value = null;
            switch (dictionary.GetType(key))
            {
                case NativeTypedDictionaryType.Boolean:
                    type = "xsd:boolean";
                    value = dictionary.GetBoolValue(key) ? "true" : "false";
                    break;
                case NativeTypedDictionaryType.Int:
                    type = "xsd:int";
                    value = dictionary.GetIntValue(key).ToString();
                    break;
                case NativeTypedDictionaryType.Double:
                    type = "xsd:double";
                    value = dictionary.GetDoubleValue(key).ToString(CultureInfo.InvariantCulture);
                    break;
                case NativeTypedDictionaryType.Object:
                    return WriteObject(dictionary.GetObjectValue(key), elementName, nsUri, doc, true);
            }

            // value is already text here, so SerializeValue returns it unchanged through ToString.
            var ret = CreateElementWithValue(value, elementName, nsUri, doc);
            SetAttribute(ret, "type", XSI_URI, type);
            return ret;
        }

        /// <summary>
        /// Builds "d:first" or "d:first/d:second"; for example "Layout" and "Width" give
        /// "d:Layout/d:Width". Returns the string value of the first match, which for an element is
        /// all its descendant text, or null when nothing matches.
        /// </summary>
        public static string EvaluateXPath(XPathNavigator nav, System.Xml.IXmlNamespaceResolver nsResolver, string first, string second)
        {
            string path = "d:" + first + (second == null ? "" : "/d:" + second);
            XPathNavigator node = nav.SelectSingleNode(path, nsResolver);
            if (node != null)
            {
                return node.Value;
            }

            return null;
        }

        public static XPathNavigator SelectSingleNode(XPathNavigator nav, System.Xml.IXmlNamespaceResolver nsResolver, string elementName)
        {
            string path = "d:" + elementName;
            return nav.SelectSingleNode(path, nsResolver);
        }

        /// <summary>
        /// Uses the same path rule as EvaluateXPath, but collects every match in document order.
        /// </summary>
        public static List<XPathNavigator> SelectNodeList(XPathNavigator nav, System.Xml.IXmlNamespaceResolver nsResolver, string first, string second)
        {
            var ret = new List<XPathNavigator>();
            string path = "d:" + first + (second == null ? "" : "/d:" + second);
            var nl = nav.Select(path, nsResolver);
            foreach (XPathNavigator n in nl)
            {
                ret.Add(n);
            }
            return ret;
        }

        /// <summary>
        /// Needs the resolver to map "xsi" to the schema-instance namespace; returns null when the
        /// attribute is absent.
        /// </summary>
        public static string GetXsiType(XPathNavigator nav, System.Xml.IXmlNamespaceResolver nsResolver)
        {
            string path = "@xsi:type";
            XPathNavigator node = nav.SelectSingleNode(path, nsResolver);
            if (node != null)
            {
                return node.Value;
            }

            return null;
        }

        public static string GetParseElementValue(XPathNavigator nav)
        {
            return nav.Value;
        }

        public static string ReadString(string s)
        {
            return s;
        }

        /// <summary>
        /// Accepts exponents, a sign and thousands separators in invariant form, so "1,234.5" gives
        /// 1234.5 and "1e3" gives 1000; null, empty or unparseable text gives 0.0.
        /// </summary>
        public static double ReadDouble(string s)
        {
            double d;

            if (!Double.TryParse(s, NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.InvariantCulture, out d))
            {
                return 0.0;
            }

            return d;
        }

        public static double ReadDouble(string s, double defaultValue)
        {
            if (s == null || s.Length == 0)
            {
                return defaultValue;
            }

            double d;

            if (!Double.TryParse(s, NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.InvariantCulture, out d))
            {
                return defaultValue;
            }

            return d;
        }

        /// <summary>
        /// Only null or empty text becomes null; text that does not parse still comes back as 0.0
        /// through ReadDouble.
        /// </summary>
        public static double? ReadDoubleNullable(string s)
        {
            if (s == null || s.Length == 0)
            {
                return null;
            }

            return ReadDouble(s);
        }

        public static int ReadInt(string s)
        {
            return ReadInt(s, 0);
        }

        /// <summary>
        /// NumberStyles.Integer allows only a sign and surrounding whitespace, so "1,000", "2.5",
        /// empty text and out-of-range values such as "3000000000" all give defaultValue.
        /// </summary>
        public static int ReadInt(string s, int defaultValue)
        {
            if (s == null)
            {
                return defaultValue;
            }

            int i;

            if (!Int32.TryParse(s, NumberStyles.Integer, CultureInfo.InvariantCulture, out i))
            {
                return defaultValue;
            }

            return i;
        }

        /// <summary>
        /// Empty text becomes null, but unparseable text yields 0 instead of null.
        /// </summary>
        public static int? ReadIntNullable(string s)
        {
            if (s == null || s.Length == 0)
            {
                return null;
            }

            return ReadInt(s);
        }

        /// <summary>
        /// Matches "true" in any letter case only; "True" gives true while "1", "yes" and null give
        /// false.
        /// </summary>
        public static bool ReadBool(string s)
        {
            return (s != null && s.ToLower() == "true");
        }

        /// <summary>
        /// defaultValue applies only to null; an empty or any other non-true string gives false.
        /// </summary>
        public static bool ReadBool(string s, bool defaultValue)
        {
            if (s != null)
            {
                return ReadBool(s);
            }

            return defaultValue;
        }

        public static bool? ReadBoolNullable(string s)
        {
            if (s == null || s.Length == 0)
            {
                return null;
            }

            return ReadBool(s);
        }

        /// <summary>
        /// Unlike the numeric readers, this throws a FormatException on text that is not an XML
        /// date-time; valid input is returned as UTC.
        /// </summary>
        public static DateTime? ReadDateTimeNullable(string s)
        {
            if (s == null || s.Length == 0)
            {
                return null;
            }

            return XmlConvert.ToDateTime(s, XmlDateTimeSerializationMode.Utc);
        }

        /// <summary>
        /// Boxed nullables box as their underlying type, so each T? check matches the same values
        /// as the T check. Every integer width, long and ulong included, maps to xsd:int, and every
        /// floating or decimal type maps to xsd:double: 5L gives xsd:int and 2.5f gives xsd:double.
        /// Anything unmatched, such as a string, is xsd:string.
        /// </summary>
        private static string GetXsiTypeForObject(object value)
        {
            if (value is int || value is int?
                || value is uint || value is uint?
                || value is long || value is long?
                || value is ulong || value is ulong?
                || value is short || value is short?
                || value is ushort || value is ushort?)
            {
                return "xsd:int";
            }

            if (value is double || value is double?
                || value is float || value is float?
                || value is decimal || value is decimal?)
            {
                return "xsd:double";
            }

            if (value is DateTime || value is DateTime?)
            {
                return "xsd:dateTime";
            }

            if (value is bool)
            {
                return "xsd:boolean";
            }

            return "xsd:string";
        }
    }
}
