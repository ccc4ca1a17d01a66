/*
 * Turns an XML element marked with an xsi:type into a typed .NET value, either returned
 * (ReadObject) or stored in a NativeTypedDictionary under a key (ReadObjectInDictionary). Both
 * methods read the type name and the element text first, then dispatch on the type name.
 * Element-structured types go to ReadArrayOfString, ReadEntitiesQueryType or ReadExcelRangeType.
 * An absent or unrecognised type name yields the element text unchanged.
 */
using System.Collections.Generic;
using System.Linq;
using System.Xml.XPath;
using Infragistics.ReportPlus.DataLayer.Common;

namespace Infragistics.ReportPlus.DashboardModel.Xml
{
    public partial class DashboardModelDeserialization
    {
        /// <summary>
        /// Returns null only when the node itself is missing. Type names are compared exactly, so
        /// xsi:type "xsd:int" with text 42 becomes a boxed int produced by the nullable int reader,
        /// while any other spelling returns the string "42".
        /// </summary>
        private static object ReadObject(XPathNavigator nav, System.Xml.IXmlNamespaceResolver nsResolver)
        {
            if (nav == null)
                return null;
            var navType = NativeXmlUtility.GetXsiType(nav, nsResolver);
            // The text is read before dispatch even for the array and query types, whose readers
            // walk the child nodes and ignore this string.
            var navText = NativeXmlUtility.GetParseElementValue(nav);

            if (navType == null)
                return navText;
            else if (navType == "xsd:int")
                return NativeXmlUtility.ReadIntNullable(navText);
            else if (navType == "xsd:double")
                return NativeXmlUtility.ReadDoubleNullable(navText);
            else if (navType == "xsd:boolean")
                return NativeXmlUtility.ReadBoolNullable(navText);
            else if (navType == "xsd:dateTime")
                return NativeXmlUtility.ReadDateTimeNullable(navText);
            else if(navType == "ArrayOfString")
                return ReadArrayOfString(nav, nsResolver);
            else if (navType == "EntitiesQueryType")
                return ReadEntitiesQueryType(nav, nsResolver);
            else if (navType == "ExcelRangeType")
                return ReadExcelRangeType(nav, nsResolver);
            else
                return navText;
        }

        /// <summary>
        /// A missing node gives an empty list rather than null, so callers can store or iterate the
        /// result without a null check.
        /// </summary>
        private static List<string> ReadArrayOfString(XPathNavigator nav, System.Xml.IXmlNamespaceResolver nsResolver)
        {
            List<string> list = new List<string>();
            if (nav == null)
                return list;
            var childNodes = NativeXmlUtility.SelectNodeList(nav, nsResolver, "string", null);
            // The Select is lazy and is materialised by ToList, so the list created above is only
            // returned in the null case.
            var rawValues = childNodes.Select(n => NativeXmlUtility.GetParseElementValue(n));
            return rawValues.ToList();
        }

        /// <summary>
        /// A missing node returns before any setter runs, so no entry is added for the key.
        /// </summary>
        private static void ReadObjectInDictionary(DataLayer.NativeTypedDictionary dictionary, string key, XPathNavigator valueNode, System.Xml.IXmlNamespaceResolver nsResolver)
        {
            if( valueNode == null)
                return;
            var objType = NativeXmlUtility.GetXsiType(valueNode,nsResolver);
            var value = NativeXmlUtility.GetParseElementValue(valueNode);
            // Int, double and boolean use the non-nullable readers and typed setters, while
            // dateTime keeps the nullable reader and is stored as an object.
            if (objType == null)
                dictionary.SetObjectValue(key, value);
            else if (objType =="xsd:int")
                dictionary.SetIntValue(key, NativeXmlUtility.ReadInt(value));
            else if (objType == "xsd:double")
                dictionary.SetDoubleValue(key, NativeXmlUtility.ReadDouble(value));
            else if (objType == "xsd:boolean")
                dictionary.SetBoolValue(key, NativeXmlUtility.ReadBool(value));
            else if (objType == "xsd:dateTime")
                dictionary.SetObjectValue(key, NativeXmlUtility.ReadDateTimeNullable(value));
            else if (objType == "ArrayOfString")
            {
                dictionary.SetObjectValue(key, ReadArrayOfString( valueNode, nsResolver));
            }
            else if (objType == "EntitiesQueryType")
                dictionary.SetObjectValue(key, ReadEntitiesQueryType(valueNode, nsResolver));
            else if (objType == "ExcelRangeType")
                dictionary.SetObjectValue(key, ReadExcelRangeType(valueNode, nsResolver));
            else
                dictionary.SetObjectValue(key, value);
        }
    }
}
