/*
 * Reads and writes the elements of the urn:schemas-microsoft-com:office:excel namespace as plain
 * booleans, integers, strings and two enum types, for callers that hold an XmlPartManagerBase.
 * Read methods draw their input from the part manager's XmlReadManager or from base-class helpers,
 * and Write methods emit through its XmlWriteManager or those helpers, passing the 'x' prefix in
 * every case. The boolean elements share one private reader and one private writer built on
 * ST_TrueFalseBlank, and the CF and ClientData elements convert through the base enum helpers. The
 * class keeps no mutable state, only constants and the single Instance, so its static methods
 * carry no required call order among themselves.
 */
using System;
using System.Linq;
using Infragistics.Reveal;
using Infragistics.Reveal.Documents;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions
{
    /// <summary>
    /// Represents the urn:schemas-microsoft-com:office:excel xml namespace.
    /// </summary>
    internal sealed class ExcelNamespace : XmlNamespaceDefinitionBase
	{
		#region Constructors

		/// <summary>
		/// Only the singleton instance of this class can be created.
		/// </summary>
		private ExcelNamespace() { }

		#endregion // Constructors

		#region Constants

		/// <summary>
		/// Namespace for 'x' element prefix
		/// </summary>
		private const string Namespace = "urn:schemas-microsoft-com:office:excel";

		/// <summary>
		/// Represents the 'x' predefined namespace prefix which is used to qualify element names.
		/// </summary>
		private const string _NamespacePrefix = "x";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string Anchor = Namespace + "/Anchor";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string AutoFill = Namespace + "/AutoFill";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string AutoLine = Namespace + "/AutoLine";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string AutoPict = Namespace + "/AutoPict";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string AutoScale = Namespace + "/AutoScale";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string Camera = Namespace + "/Camera";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string Cancel = Namespace + "/Cancel";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string CF = Namespace + "/CF";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string Checked = Namespace + "/Checked";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string ClientData = Namespace + "/ClientData";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string ColHidden = Namespace + "/ColHidden";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string Colored = Namespace + "/Colored";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string Column = Namespace + "/Column";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string DDE = Namespace + "/DDE";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string Default = Namespace + "/Default";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string DefaultSize = Namespace + "/DefaultSize";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string Disabled = Namespace + "/Disabled";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string Dismiss = Namespace + "/Dismiss";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string DropLines = Namespace + "/DropLines";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string DropStyle = Namespace + "/DropStyle";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string Dx = Namespace + "/Dx";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string FirstButton = Namespace + "/FirstButton";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string FmlaLink = Namespace + "/FmlaLink";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string FmlaMacro = Namespace + "/FmlaMacro";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string FmlaRange = Namespace + "/FmlaRange";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string Help = Namespace + "/Help";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string Horiz = Namespace + "/Horiz";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string Inc = Namespace + "/Inc";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string JustLastX = Namespace + "/JustLastX";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string LCT = Namespace + "/LCT";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string LockText = Namespace + "/LockText";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string Locked = Namespace + "/Locked";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string Min = Namespace + "/Min";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string MapOCX = Namespace + "/MapOCX";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string Max = Namespace + "/Max";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string MoveWithCells = Namespace + "/MoveWithCells";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string MultiLine = Namespace + "/MultiLine";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string NoThreeD = Namespace + "/NoThreeD";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string NoThreeD2 = Namespace + "/NoThreeD2";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string Page = Namespace + "/Page";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string PrintObject = Namespace + "/PrintObject";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string RecalcAlways = Namespace + "/RecalcAlways";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string Row = Namespace + "/Row";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string RowHidden = Namespace + "/RowHidden";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string SecretEdit = Namespace + "/SecretEdit";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string Sel = Namespace + "/Sel";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string SelType = Namespace + "/SelType";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string SizeWithCells = Namespace + "/SizeWithCells";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string TextHAlign = Namespace + "/TextHAlign";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string TextVAlign = Namespace + "/TextVAlign";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string UIObj = Namespace + "/UIObj";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string VScroll = Namespace + "/VScroll";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string Val = Namespace + "/Val";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string ValidIds = Namespace + "/ValidIds";

        /// <summary>
        /// xml element name
        /// </summary>
        public const string Visible = Namespace + "/Visible";


		/// <summary>
		/// Represents the 'ObjectType' attribute
		/// </summary>
		private const string ObjectType_Attribute = "ObjectType";
		#endregion // Constants

		#region Overrides

		#region GetNamespaceUri
		/// <summary>
		/// Returns the XML Namespace Uri
		/// </summary>
		/// <returns>XML Namespace Uri</returns>
        public override string GetNamespaceUri(ST_ConformanceClass conformance)
        {
            // Both the Transitional case and the default branch reach the same return, so every
            // conformance class gets the same URI and no strict-only variant exists for this
            // namespace.
            switch (conformance)
            {
                case ST_ConformanceClass.Transitional:
                default:
                    // The bare URI is returned, without the '/Name' suffix that each element
                    // constant adds after it; for example, Anchor is this URI followed by
                    // '/Anchor'.
                    return Namespace;
            }
        }
		#endregion //GetNamespaceUri

		#region NamespacePrefix

		/// <summary>
		/// Gets the string value of the predefined namespace prefix which is used to qualify element and attribute names.
		/// </summary>
		public override string NamespacePrefix
		{
			// Returns 'x', the same private constant that every Write method in this class passes
			// as its prefix when it opens an element.
			get { return _NamespacePrefix; }
		}

		#endregion // NamespacePrefix

		#endregion // Overrides

        #region Private Methods


		#region ReadST_TrueFalseBlankElement
		/// <summary>
		/// The result comes only from the current element's text, via ST_TrueFalseBlank.ParseBool;
		/// the attributes take no part in the value that is returned.
		/// </summary>
		private static void ReadST_TrueFalseBlankElement(XmlPartManagerBase partManager, string elementName, out bool value)
		{
			var attributes = partManager.XmlReadManager.CurrentElementAttributes;
			foreach (var attribute in attributes )
			{
				attribute.AttributeName.GetStrictQualifiedName(partManager.DocumentManager);
			}

			// CurrentElementValue belongs to whatever element the read manager is on at the
			// moment, so each public boolean reader must be called while the reader still sits on
			// the element named by its constant.
			var elementValue = partManager.XmlReadManager.CurrentElementValue;
			// ST_TrueFalseBlank.ParseBool decides how blank or unrecognised text maps to true or
			// false. The out parameter is assigned on every path that returns normally.
			value =ST_TrueFalseBlank.ParseBool(elementValue);
		}
		#endregion //ReadST_TrueFalseBlankElement

		#region WriteST_TrueFalseBlankElement
		/// <summary>
		/// Shared by every boolean element: opens the element under the given prefix, then writes
		/// the text form that ST_TrueFalseBlank.ToString gives for the value.
		/// </summary>
		private static void WriteST_TrueFalseBlankElement(XmlPartManagerBase partManager, string elementName, string defaultPrefix, bool value)
		{
			// The start element is written before the text is worked out, so the element always
			// appears in the output, even when no text follows it.
			partManager.XmlWriteManager.WriteStartElement(elementName, defaultPrefix );
			// ST_TrueFalseBlank.ToString decides the spelling for true and for false, and for one
			// of them it may return an empty string.
			string valueText = ST_TrueFalseBlank.ToString(value);
			// Empty or null text leaves the element with no content at all, its blank form,
			// because WriteValue is then not called.
			if (!String.IsNullOrEmpty(valueText))
			{			
				// No end tag is written in this method; the element opened above is still open
				// when it returns.
				partManager.XmlWriteManager.WriteValue(valueText);
			}
		}
		#endregion //WriteST_TrueFalseBlankElement

        #endregion // Private Methods       
        #region Public Methods
		#region Public Methods

		#region ReadAnchorElement
		/// <summary>
		/// Anchor is read as a string through ReadXmlStringElement with PreserveSpaceMode.None, the
		/// same helper and mode used for every string element in this class.
		/// </summary>
		public static void ReadAnchorElement(XmlPartManagerBase partManager, out string value)
		{
			// ExcelNamespace.Anchor is the full name
			// 'urn:schemas-microsoft-com:office:excel/Anchor': the namespace URI, a slash, then
			// the local name.
			ExcelNamespace.ReadXmlStringElement(partManager, ExcelNamespace.Anchor, out value, XmlNamespaceDefinitionBase.PreserveSpaceMode.None);
		}
		#endregion //ReadAnchorElement

		#region WriteAnchorElement
		public static void WriteAnchorElement(XmlPartManagerBase partManager, string value)
		{
			// The writer passes the same Anchor constant and the 'x' prefix; null fills the fifth
			// argument here, as it does for every string element this class writes.
			ExcelNamespace.WriteXmlStringElement(partManager, ExcelNamespace.Anchor, ExcelNamespace._NamespacePrefix, value, null, XmlNamespaceDefinitionBase.PreserveSpaceMode.None );
		}
		#endregion //WriteAnchorElement

		#region ReadAutoFillElement
		/// <summary>
		/// AutoFill is a boolean element, so what an empty AutoFill element yields is decided by
		/// ST_TrueFalseBlank.ParseBool inside the shared reader.
		/// </summary>
		public static void ReadAutoFillElement(XmlPartManagerBase partManager, out bool value)
		{
			ExcelNamespace.ReadST_TrueFalseBlankElement(partManager, ExcelNamespace.AutoFill, out value);
		}
		#endregion //ReadAutoFillElement

		#region WriteAutoFillElement
		public static void WriteAutoFillElement(XmlPartManagerBase partManager, bool value)
		{
			// Opens x-prefixed AutoFill and adds the text ST_TrueFalseBlank.ToString gives for the
			// value, or no text at all when that string is empty.
			ExcelNamespace.WriteST_TrueFalseBlankElement(partManager, ExcelNamespace.AutoFill, ExcelNamespace._NamespacePrefix, value );
		}
		#endregion //WriteAutoFillElement

		#region ReadAutoLineElement
		public static void ReadAutoLineElement(XmlPartManagerBase partManager, out bool value)
		{
			// AutoLine and AutoFill are separate names, '/AutoLine' and '/AutoFill', so swapping
			// the two constants would read one flag into the other without any error.
			ExcelNamespace.ReadST_TrueFalseBlankElement(partManager, ExcelNamespace.AutoLine, out value);
		}
		#endregion //ReadAutoLineElement

		#region WriteAutoLineElement
		public static void WriteAutoLineElement(XmlPartManagerBase partManager, bool value)
		{
			// Writes AutoLine through the shared boolean writer, so the element is left open once
			// the text is written.
			ExcelNamespace.WriteST_TrueFalseBlankElement(partManager, ExcelNamespace.AutoLine, ExcelNamespace._NamespacePrefix, value );
		}
		#endregion //WriteAutoLineElement

		#region ReadAutoPictElement
		public static void ReadAutoPictElement(XmlPartManagerBase partManager, out bool value)
		{
			// AutoPict follows the same boolean path; its name resolves to the namespace URI
			// followed by '/AutoPict'.
			ExcelNamespace.ReadST_TrueFalseBlankElement(partManager, ExcelNamespace.AutoPict, out value);
		}
		#endregion //ReadAutoPictElement

		#region WriteAutoPictElement
		public static void WriteAutoPictElement(XmlPartManagerBase partManager, bool value)
		{
			// The element is opened even when the boolean maps to empty text, so a written
			// AutoPict is always present in the output, whether or not it has content.
			ExcelNamespace.WriteST_TrueFalseBlankElement(partManager, ExcelNamespace.AutoPict, ExcelNamespace._NamespacePrefix, value );
		}
		#endregion //WriteAutoPictElement

		#region ReadAutoScaleElement
		public static void ReadAutoScaleElement(XmlPartManagerBase partManager, out bool value)
		{
			// AutoScale is parsed by ST_TrueFalseBlank.ParseBool through the shared reader, like
			// the other Auto* flags.
			ExcelNamespace.ReadST_TrueFalseBlankElement(partManager, ExcelNamespace.AutoScale, out value);
		}
		#endregion //ReadAutoScaleElement

		#region WriteAutoScaleElement
		public static void WriteAutoScaleElement(XmlPartManagerBase partManager, bool value)
		{
			// Writes AutoScale with the 'x' prefix through the shared boolean writer.
			ExcelNamespace.WriteST_TrueFalseBlankElement(partManager, ExcelNamespace.AutoScale, ExcelNamespace._NamespacePrefix, value );
		}
		#endregion //WriteAutoScaleElement

		#region ReadCameraElement
		public static void ReadCameraElement(XmlPartManagerBase partManager, out bool value)
		{
			// Camera is a boolean element, read from its text only; any attributes on it have no
			// effect on the value.
			ExcelNamespace.ReadST_TrueFalseBlankElement(partManager, ExcelNamespace.Camera, out value);
		}
		#endregion //ReadCameraElement

		#region WriteCameraElement
		public static void WriteCameraElement(XmlPartManagerBase partManager, bool value)
		{
			// Writes Camera as a boolean element; whether text follows the start tag depends on
			// ST_TrueFalseBlank.ToString for the value given.
			ExcelNamespace.WriteST_TrueFalseBlankElement(partManager, ExcelNamespace.Camera, ExcelNamespace._NamespacePrefix, value );
		}
		#endregion //WriteCameraElement

		#region ReadCancelElement
		public static void ReadCancelElement(XmlPartManagerBase partManager, out bool value)
		{
			// Cancel is parsed from the element text through the shared boolean reader.
			ExcelNamespace.ReadST_TrueFalseBlankElement(partManager, ExcelNamespace.Cancel, out value);
		}
		#endregion //ReadCancelElement

		#region WriteCancelElement
		public static void WriteCancelElement(XmlPartManagerBase partManager, bool value)
		{
			// Writes Cancel through the shared boolean writer and leaves the element open
			// afterwards.
			ExcelNamespace.WriteST_TrueFalseBlankElement(partManager, ExcelNamespace.Cancel, ExcelNamespace._NamespacePrefix, value );
		}
		#endregion //WriteCancelElement

		#region ReadCFElement
		/// <summary>
		/// Reads the CF element's text into ST_CF through ParseAttributeEnumValue, the helper that
		/// ReadClientDataElement applies to an attribute value.
		/// </summary>
		public static void ReadCFElement(XmlPartManagerBase partManager, out ST_CF value)
		{
			var attributes = partManager.XmlReadManager.CurrentElementAttributes;
			foreach (var attribute in attributes )
			{
				attribute.AttributeName.GetStrictQualifiedName(partManager.DocumentManager);
			}

			// Here the enum comes from the element text, not from an attribute as in
			// ReadClientDataElement.
			var elementValue = partManager.XmlReadManager.CurrentElementValue;
			// ST_CF.PictOld fills the second argument, the slot that in ReadClientDataElement
			// carries the value kept when no ObjectType attribute is found; what comes back for
			// text that names no member is settled inside ParseAttributeEnumValue.
			value = ExcelNamespace.ParseAttributeEnumValue(elementValue, ST_CF.PictOld );
		}
		#endregion //ReadCFElement

		#region WriteCFElement
		public static void WriteCFElement(XmlPartManagerBase partManager, ST_CF value)
		{
			partManager.XmlWriteManager.WriteStartElement(ExcelNamespace.CF, ExcelNamespace._NamespacePrefix );
			// GetEnumAttributeString gives the text form of the enum member; it is written as
			// element content, mirroring how ReadCFElement reads it back.
			string elementValue = ExcelNamespace.GetEnumAttributeString(value);
			// WriteValue is called whatever the text is, unlike the boolean writer, which skips
			// empty text.
			partManager.XmlWriteManager.WriteValue(elementValue);
		}
		#endregion //WriteCFElement

		#region ReadCheckedElement
		public static void ReadCheckedElement(XmlPartManagerBase partManager, out int value)
		{
			// Checked is read as an int through ReadXmlIntElement, not as a boolean, so the value
			// can hold more than two states.
			ExcelNamespace.ReadXmlIntElement(partManager, ExcelNamespace.Checked, out value);
		}
		#endregion //ReadCheckedElement

		#region WriteCheckedElement
		public static void WriteCheckedElement(XmlPartManagerBase partManager, int value)
		{
			// Writes Checked through the integer helper; the int is handed over as is, with no
			// range check in this method.
			ExcelNamespace.WriteXmlIntElement(partManager, ExcelNamespace.Checked, ExcelNamespace._NamespacePrefix, value );
		}
		#endregion //WriteCheckedElement

		#region ReadClientDataElement
		/// <summary>
		/// Yields the ObjectType attribute of a ClientData element as ST_ObjectType; the element's
		/// text is not read here.
		/// </summary>
		public static void ReadClientDataElement(XmlPartManagerBase partManager, out ST_ObjectType ObjectTypeValue)
		{
            // Button is the result whenever no attribute has the strict qualified name
            // 'ObjectType', for example on an element with no attributes at all.
            ObjectTypeValue = ST_ObjectType.Button;
			var attributes = partManager.XmlReadManager.CurrentElementAttributes;
			// Every attribute is visited. If ObjectType appeared twice, each match would be parsed
			// in turn, and the last one would set the result.
			foreach (var attribute in attributes )
			{
				var attributeName = attribute.AttributeName;
				// Matching uses the strict qualified name resolved through the document manager,
				// compared by ordinal string equality with the unprefixed 'ObjectType'.
				string qualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
				if ( ObjectType_Attribute == qualifiedName)
				{
					// The current value goes in as the second argument, so on the first match it
					// is Button; on a second match it is whatever the first parse produced.
					ObjectTypeValue = ExcelNamespace.ParseAttributeEnumValue(attribute.Value, ObjectTypeValue);
				}
			}
		}
		#endregion //ReadClientDataElement

		#region WriteClientDataElement
		public static void WriteClientDataElement(XmlPartManagerBase partManager, ST_ObjectType ObjectTypeValue)
		{
			// Opens x-prefixed ClientData; the enum is written as an attribute rather than as
			// text, the reverse of the CF element.
			partManager.XmlWriteManager.WriteStartElement(ExcelNamespace.ClientData, ExcelNamespace._NamespacePrefix );
			string attributeValue = ExcelNamespace.GetEnumAttributeString(ObjectTypeValue);
			// The attribute is written under its bare name with no prefix, matching the reader's
			// comparison. It is written even for Button, the reader's own fallback, so a round
			// trip of Button still puts ObjectType in the output.
			partManager.XmlWriteManager.WriteAttribute(ObjectType_Attribute, attributeValue);
		}
		#endregion //WriteClientDataElement

		#region ReadColHiddenElement
		public static void ReadColHiddenElement(XmlPartManagerBase partManager, out bool value)
		{
			// ColHidden is read as a boolean from the element text.
			ExcelNamespace.ReadST_TrueFalseBlankElement(partManager, ExcelNamespace.ColHidden, out value);
		}
		#endregion //ReadColHiddenElement

		#region WriteColHiddenElement
		public static void WriteColHiddenElement(XmlPartManagerBase partManager, bool value)
		{
			// Writes ColHidden through the shared boolean writer with the 'x' prefix.
			ExcelNamespace.WriteST_TrueFalseBlankElement(partManager, ExcelNamespace.ColHidden, ExcelNamespace._NamespacePrefix, value );
		}
		#endregion //WriteColHiddenElement

		#region ReadColoredElement
		public static void ReadColoredElement(XmlPartManagerBase partManager, out bool value)
		{
			// Colored is read from the element text through the shared boolean reader.
			ExcelNamespace.ReadST_TrueFalseBlankElement(partManager, ExcelNamespace.Colored, out value);
		}
		#endregion //ReadColoredElement

		#region WriteColoredElement
		public static void WriteColoredElement(XmlPartManagerBase partManager, bool value)
		{
			// Writes Colored as a boolean element and leaves it open afterwards.
			ExcelNamespace.WriteST_TrueFalseBlankElement(partManager, ExcelNamespace.Colored, ExcelNamespace._NamespacePrefix, value );
		}
		#endregion //WriteColoredElement

		#region ReadColumnElement
		/// <summary>
		/// Reads an integer element
		/// </summary>
		public static void ReadColumnElement(XmlPartManagerBase partManager, out int value)
		{
			// Column goes through ReadXmlIntElement, so any parse-failure or range rule lives in
			// that helper, not in this method.
			ExcelNamespace.ReadXmlIntElement(partManager, ExcelNamespace.Column, out value);
		}
		#endregion //ReadColumnElement

		#region WriteColumnElement
		/// <summary>
		/// Writes an integer element
		/// </summary>
		public static void WriteColumnElement(XmlPartManagerBase partManager, int value)
		{
			// Writes Column through the integer helper under the 'x' prefix; the int is not
			// range-checked here.
			ExcelNamespace.WriteXmlIntElement(partManager, ExcelNamespace.Column, ExcelNamespace._NamespacePrefix, value);
		}
		#endregion //WriteColumnElement

		#region ReadDDEElement
		/// <summary>
		/// Reads an ST_TrueFalseBlank
		/// </summary>
		public static void ReadDDEElement(XmlPartManagerBase partManager, out bool value)
		{
			// DDE is treated as a boolean element and parsed from its text.
			ExcelNamespace.ReadST_TrueFalseBlankElement(partManager, ExcelNamespace.DDE, out value);
		}
		#endregion //ReadDDEElement

		#region WriteDDEElement
		/// <summary>
		/// Writes an ST_TrueFalseBlank
		/// </summary>
		public static void WriteDDEElement(XmlPartManagerBase partManager, bool value)
		{
			// Writes DDE through the shared boolean writer.
			ExcelNamespace.WriteST_TrueFalseBlankElement(partManager, ExcelNamespace.DDE, ExcelNamespace._NamespacePrefix, value);
		}
		#endregion //WriteDDEElement

		#region ReadDefaultElement
		public static void ReadDefaultElement(XmlPartManagerBase partManager, out bool value)
		{
			// The constant Default is only an element name, the URI followed by '/Default'; it has
			// no tie to the C# default keyword.
			ExcelNamespace.ReadST_TrueFalseBlankElement(partManager, ExcelNamespace.Default, out value);
		}
		#endregion //ReadDefaultElement

		#region WriteDefaultElement
		public static void WriteDefaultElement(XmlPartManagerBase partManager, bool value)
		{
			// Writes Default as a boolean element through the shared writer.
			ExcelNamespace.WriteST_TrueFalseBlankElement(partManager, ExcelNamespace.Default, ExcelNamespace._NamespacePrefix, value );
		}
		#endregion //WriteDefaultElement

		#region ReadDefaultSizeElement
		public static void ReadDefaultSizeElement(XmlPartManagerBase partManager, out bool value)
		{
			// DefaultSize builds a different name, ending in '/DefaultSize', so it never collides
			// with Default even though one name starts with the other.
			ExcelNamespace.ReadST_TrueFalseBlankElement(partManager, ExcelNamespace.DefaultSize, out value);
		}
		#endregion //ReadDefaultSizeElement

		#region WriteDefaultSizeElement
		public static void WriteDefaultSizeElement(XmlPartManagerBase partManager, bool value)
		{
			// Writes DefaultSize through the shared boolean writer.
			ExcelNamespace.WriteST_TrueFalseBlankElement(partManager, ExcelNamespace.DefaultSize, ExcelNamespace._NamespacePrefix, value );
		}
		#endregion //WriteDefaultSizeElement

		#region ReadDisabledElement
		public static void ReadDisabledElement(XmlPartManagerBase partManager, out bool value)
		{
			// Disabled is read as a boolean from its element text.
			ExcelNamespace.ReadST_TrueFalseBlankElement(partManager, ExcelNamespace.Disabled, out value);
		}
		#endregion //ReadDisabledElement

		#region WriteDisabledElement
		public static void WriteDisabledElement(XmlPartManagerBase partManager, bool value)
		{
			// Writes Disabled as a boolean element and leaves it open.
			ExcelNamespace.WriteST_TrueFalseBlankElement(partManager, ExcelNamespace.Disabled, ExcelNamespace._NamespacePrefix, value );
		}
		#endregion //WriteDisabledElement

		#region ReadDismissElement
		public static void ReadDismissElement(XmlPartManagerBase partManager, out bool value)
		{
			// Dismiss is parsed through the shared boolean reader.
			ExcelNamespace.ReadST_TrueFalseBlankElement(partManager, ExcelNamespace.Dismiss, out value);
		}
		#endregion //ReadDismissElement

		#region WriteDismissElement
		public static void WriteDismissElement(XmlPartManagerBase partManager, bool value)
		{
			// Writes Dismiss through the shared boolean writer.
			ExcelNamespace.WriteST_TrueFalseBlankElement(partManager, ExcelNamespace.Dismiss, ExcelNamespace._NamespacePrefix, value );
		}
		#endregion //WriteDismissElement

		#region ReadDropLinesElement
		/// <summary>
		/// Reads an integer element
		/// </summary>
		public static void ReadDropLinesElement(XmlPartManagerBase partManager, out int value)
		{
			// DropLines is read as an int through the integer helper.
			ExcelNamespace.ReadXmlIntElement(partManager, ExcelNamespace.DropLines, out value);
		}
		#endregion //ReadDropLinesElement

		#region WriteDropLinesElement
		/// <summary>
		/// Writes an integer element
		/// </summary>
		public static void WriteDropLinesElement(XmlPartManagerBase partManager, int value)
		{
			// Writes DropLines through the integer helper with the 'x' prefix.
			ExcelNamespace.WriteXmlIntElement(partManager, ExcelNamespace.DropLines, ExcelNamespace._NamespacePrefix, value);
		}
		#endregion //WriteDropLinesElement

		#region ReadDropStyleElement
		public static void ReadDropStyleElement(XmlPartManagerBase partManager, out string value)
		{
			// DropStyle is read as text and is not parsed into an enum here, so any value the
			// helper returns reaches the caller as a string.
			ExcelNamespace.ReadXmlStringElement(partManager, ExcelNamespace.DropStyle, out value, XmlNamespaceDefinitionBase.PreserveSpaceMode.None);
		}
		#endregion //ReadDropStyleElement

		#region WriteDropStyleElement
		public static void WriteDropStyleElement(XmlPartManagerBase partManager, string value)
		{
			// Writes DropStyle as a string element with PreserveSpaceMode.None and null as the
			// fifth argument.
			ExcelNamespace.WriteXmlStringElement(partManager, ExcelNamespace.DropStyle, ExcelNamespace._NamespacePrefix, value, null, XmlNamespaceDefinitionBase.PreserveSpaceMode.None );
		}
		#endregion //WriteDropStyleElement

		#region ReadDxElement
		/// <summary>
		/// Reads an integer element
		/// </summary>
		public static void ReadDxElement(XmlPartManagerBase partManager, out int value)
		{
			// Dx is read through the integer helper into an int.
			ExcelNamespace.ReadXmlIntElement(partManager, ExcelNamespace.Dx, out value);
		}
		#endregion //ReadDxElement

		#region WriteDxElement
		/// <summary>
		/// Writes an integer element
		/// </summary>
		public static void WriteDxElement(XmlPartManagerBase partManager, int value)
		{
			// Writes Dx through the integer helper.
			ExcelNamespace.WriteXmlIntElement(partManager, ExcelNamespace.Dx, ExcelNamespace._NamespacePrefix, value);
		}
		#endregion //WriteDxElement

		#region ReadFirstButtonElement
		public static void ReadFirstButtonElement(XmlPartManagerBase partManager, out bool value)
		{
			// FirstButton is read as a boolean from its text.
			ExcelNamespace.ReadST_TrueFalseBlankElement(partManager, ExcelNamespace.FirstButton, out value);
		}
		#endregion //ReadFirstButtonElement

		#region WriteFirstButtonElement
		public static void WriteFirstButtonElement(XmlPartManagerBase partManager, bool value)
		{
			// Writes FirstButton through the shared boolean writer.
			ExcelNamespace.WriteST_TrueFalseBlankElement(partManager, ExcelNamespace.FirstButton, ExcelNamespace._NamespacePrefix, value );
		}
		#endregion //WriteFirstButtonElement

		#region ReadFmlaLinkElement
		public static void ReadFmlaLinkElement(XmlPartManagerBase partManager, out string value)
		{
			// FmlaLink, FmlaMacro and FmlaRange all take the same string path, differing only in
			// the constant that names the element.
			ExcelNamespace.ReadXmlStringElement(partManager, ExcelNamespace.FmlaLink, out value, XmlNamespaceDefinitionBase.PreserveSpaceMode.None);
		}
		#endregion //ReadFmlaLinkElement

		#region WriteFmlaLinkElement
		public static void WriteFmlaLinkElement(XmlPartManagerBase partManager, string value)
		{
			ExcelNamespace.WriteXmlStringElement(partManager, ExcelNamespace.FmlaLink, ExcelNamespace._NamespacePrefix, value, null, XmlNamespaceDefinitionBase.PreserveSpaceMode.None );
		}
		#endregion //WriteFmlaLinkElement

		#region ReadFmlaMacroElement
		public static void ReadFmlaMacroElement(XmlPartManagerBase partManager, out string value)
		{
			// Reads FmlaMacro as a string; no parsing of its content is done here.
			ExcelNamespace.ReadXmlStringElement(partManager, ExcelNamespace.FmlaMacro, out value, XmlNamespaceDefinitionBase.PreserveSpaceMode.None);
		}
		#endregion //ReadFmlaMacroElement

		#region WriteFmlaMacroElement
		public static void WriteFmlaMacroElement(XmlPartManagerBase partManager, string value)
		{
			ExcelNamespace.WriteXmlStringElement(partManager, ExcelNamespace.FmlaMacro, ExcelNamespace._NamespacePrefix, value, null, XmlNamespaceDefinitionBase.PreserveSpaceMode.None );
		}
		#endregion //WriteFmlaMacroElement

		#region ReadFmlaRangeElement
		public static void ReadFmlaRangeElement(XmlPartManagerBase partManager, out string value)
		{
			// Reads FmlaRange as a string with PreserveSpaceMode.None.
			ExcelNamespace.ReadXmlStringElement(partManager, ExcelNamespace.FmlaRange, out value, XmlNamespaceDefinitionBase.PreserveSpaceMode.None);
		}
		#endregion //ReadFmlaRangeElement

		#region WriteFmlaRangeElement
		public static void WriteFmlaRangeElement(XmlPartManagerBase partManager, string value)
		{
			// Writes FmlaRange through the shared string helper, with null as the fifth argument.
			ExcelNamespace.WriteXmlStringElement(partManager, ExcelNamespace.FmlaRange, ExcelNamespace._NamespacePrefix, value, null, XmlNamespaceDefinitionBase.PreserveSpaceMode.None );
		}
		#endregion //WriteFmlaRangeElement

		#region ReadHelpElement
		public static void ReadHelpElement(XmlPartManagerBase partManager, out bool value)
		{
			// Help is read as a boolean element.
			ExcelNamespace.ReadST_TrueFalseBlankElement(partManager, ExcelNamespace.Help, out value);
		}
		#endregion //ReadHelpElement

		#region WriteHelpElement
		public static void WriteHelpElement(XmlPartManagerBase partManager, bool value)
		{
			ExcelNamespace.WriteST_TrueFalseBlankElement(partManager, ExcelNamespace.Help, ExcelNamespace._NamespacePrefix, value );
		}
		#endregion //WriteHelpElement

		#region ReadHorizElement
		public static void ReadHorizElement(XmlPartManagerBase partManager, out bool value)
		{
			// Horiz is parsed from its text through the shared boolean reader.
			ExcelNamespace.ReadST_TrueFalseBlankElement(partManager, ExcelNamespace.Horiz, out value);
		}
		#endregion //ReadHorizElement

		#region WriteHorizElement
		public static void WriteHorizElement(XmlPartManagerBase partManager, bool value)
		{
			ExcelNamespace.WriteST_TrueFalseBlankElement(partManager, ExcelNamespace.Horiz, ExcelNamespace._NamespacePrefix, value );
		}
		#endregion //WriteHorizElement

		#region ReadIncElement
		/// <summary>
		/// Reads an integer element
		/// </summary>
		public static void ReadIncElement(XmlPartManagerBase partManager, out int value)
		{
			// Inc is read as an int through the integer helper.
			ExcelNamespace.ReadXmlIntElement(partManager, ExcelNamespace.Inc, out value);
		}
		#endregion //ReadIncElement

		#region WriteIncElement
		/// <summary>
		/// Writes an integer element
		/// </summary>
		public static void WriteIncElement(XmlPartManagerBase partManager, int value)
		{
			ExcelNamespace.WriteXmlIntElement(partManager, ExcelNamespace.Inc, ExcelNamespace._NamespacePrefix, value);
		}
		#endregion //WriteIncElement

		#region ReadJustLastXElement
		public static void ReadJustLastXElement(XmlPartManagerBase partManager, out bool value)
		{
			// JustLastX is read as a boolean from its element text.
			ExcelNamespace.ReadST_TrueFalseBlankElement(partManager, ExcelNamespace.JustLastX, out value);
		}
		#endregion //ReadJustLastXElement

		#region WriteJustLastXElement
		public static void WriteJustLastXElement(XmlPartManagerBase partManager, bool value)
		{
			ExcelNamespace.WriteST_TrueFalseBlankElement(partManager, ExcelNamespace.JustLastX, ExcelNamespace._NamespacePrefix, value );
		}
		#endregion //WriteJustLastXElement

		#region ReadLCTElement
		public static void ReadLCTElement(XmlPartManagerBase partManager, out string value)
		{
			// LCT is read as a plain string through the shared string helper.
			ExcelNamespace.ReadXmlStringElement(partManager, ExcelNamespace.LCT, out value, XmlNamespaceDefinitionBase.PreserveSpaceMode.None);
		}
		#endregion //ReadLCTElement

		#region WriteLCTElement
		public static void WriteLCTElement(XmlPartManagerBase partManager, string value)
		{
			ExcelNamespace.WriteXmlStringElement(partManager, ExcelNamespace.LCT, ExcelNamespace._NamespacePrefix, value, null, XmlNamespaceDefinitionBase.PreserveSpaceMode.None );
		}
		#endregion //WriteLCTElement

		#region ReadLockTextElement
		public static void ReadLockTextElement(XmlPartManagerBase partManager, out bool value)
		{
			// LockText and Locked are distinct names, so a swap between the two constants would
			// read one flag into the other without any error.
			ExcelNamespace.ReadST_TrueFalseBlankElement(partManager, ExcelNamespace.LockText, out value);
		}
		#endregion //ReadLockTextElement

		#region WriteLockTextElement
		public static void WriteLockTextElement(XmlPartManagerBase partManager, bool value)
		{
			ExcelNamespace.WriteST_TrueFalseBlankElement(partManager, ExcelNamespace.LockText, ExcelNamespace._NamespacePrefix, value );
		}
		#endregion //WriteLockTextElement

		#region ReadLockedElement
		public static void ReadLockedElement(XmlPartManagerBase partManager, out bool value)
		{
			// Locked is read through the shared boolean reader, from the element text only.
			ExcelNamespace.ReadST_TrueFalseBlankElement(partManager, ExcelNamespace.Locked, out value);
		}
		#endregion //ReadLockedElement

		#region WriteLockedElement
		public static void WriteLockedElement(XmlPartManagerBase partManager, bool value)
		{
			ExcelNamespace.WriteST_TrueFalseBlankElement(partManager, ExcelNamespace.Locked, ExcelNamespace._NamespacePrefix, value );
		}
		#endregion //WriteLockedElement

		#region ReadMapOCXElement
		public static void ReadMapOCXElement(XmlPartManagerBase partManager, out bool value)
		{
			// MapOCX is read as a boolean element.
			ExcelNamespace.ReadST_TrueFalseBlankElement(partManager, ExcelNamespace.MapOCX, out value);
		}
		#endregion //ReadMapOCXElement

		#region WriteMapOCXElement
		public static void WriteMapOCXElement(XmlPartManagerBase partManager, bool value)
		{
			ExcelNamespace.WriteST_TrueFalseBlankElement(partManager, ExcelNamespace.MapOCX, ExcelNamespace._NamespacePrefix, value );
		}
		#endregion //WriteMapOCXElement

		#region ReadMaxElement
		/// <summary>
		/// Reads an integer element
		/// </summary>
		public static void ReadMaxElement(XmlPartManagerBase partManager, out int value)
		{
			// Max is read alone through the integer helper; this method does not compare it with
			// Min.
			ExcelNamespace.ReadXmlIntElement(partManager, ExcelNamespace.Max, out value);
		}
		#endregion //ReadMaxElement

		#region WriteMaxElement
		/// <summary>
		/// Writes an integer element
		/// </summary>
		public static void WriteMaxElement(XmlPartManagerBase partManager, int value)
		{
			ExcelNamespace.WriteXmlIntElement(partManager, ExcelNamespace.Max, ExcelNamespace._NamespacePrefix, value);
		}
		#endregion //WriteMaxElement

		#region ReadMinElement
		/// <summary>
		/// Reads an integer element
		/// </summary>
		public static void ReadMinElement(XmlPartManagerBase partManager, out int value)
		{
			// Min is read through the same integer helper as Max and is not checked against it
			// here.
			ExcelNamespace.ReadXmlIntElement(partManager, ExcelNamespace.Min, out value);
		}
		#endregion //ReadMinElement

		#region WriteMinElement
		/// <summary>
		/// Writes an integer element
		/// </summary>
		public static void WriteMinElement(XmlPartManagerBase partManager, int value)
		{
			ExcelNamespace.WriteXmlIntElement(partManager, ExcelNamespace.Min, ExcelNamespace._NamespacePrefix, value);
		}
		#endregion //WriteMinElement

		#region ReadMoveWithCellsElement
		public static void ReadMoveWithCellsElement(XmlPartManagerBase partManager, out bool value)
		{
			// MoveWithCells is read as a boolean; it is a different element from SizeWithCells,
			// which ends in '/SizeWithCells'.
			ExcelNamespace.ReadST_TrueFalseBlankElement(partManager, ExcelNamespace.MoveWithCells, out value);
		}
		#endregion //ReadMoveWithCellsElement

		#region WriteMoveWithCellsElement
		public static void WriteMoveWithCellsElement(XmlPartManagerBase partManager, bool value)
		{
			ExcelNamespace.WriteST_TrueFalseBlankElement(partManager, ExcelNamespace.MoveWithCells, ExcelNamespace._NamespacePrefix, value );
		}
		#endregion //WriteMoveWithCellsElement

		#region ReadMultiLineElement
		public static void ReadMultiLineElement(XmlPartManagerBase partManager, out bool value)
		{
			// MultiLine is parsed through the shared boolean reader.
			ExcelNamespace.ReadST_TrueFalseBlankElement(partManager, ExcelNamespace.MultiLine, out value);
		}
		#endregion //ReadMultiLineElement

		#region WriteMultiLineElement
		public static void WriteMultiLineElement(XmlPartManagerBase partManager, bool value)
		{
			ExcelNamespace.WriteST_TrueFalseBlankElement(partManager, ExcelNamespace.MultiLine, ExcelNamespace._NamespacePrefix, value );
		}
		#endregion //WriteMultiLineElement

		#region ReadNoThreeDElement
		public static void ReadNoThreeDElement(XmlPartManagerBase partManager, out bool value)
		{
			// NoThreeD is read as a boolean from its text.
			ExcelNamespace.ReadST_TrueFalseBlankElement(partManager, ExcelNamespace.NoThreeD, out value);
		}
		#endregion //ReadNoThreeDElement

		#region WriteNoThreeDElement
		public static void WriteNoThreeDElement(XmlPartManagerBase partManager, bool value)
		{
			ExcelNamespace.WriteST_TrueFalseBlankElement(partManager, ExcelNamespace.NoThreeD, ExcelNamespace._NamespacePrefix, value );
		}
		#endregion //WriteNoThreeDElement

		#region ReadNoThreeD2Element
		public static void ReadNoThreeD2Element(XmlPartManagerBase partManager, out bool value)
		{
			// NoThreeD2 has its own name ending in '/NoThreeD2', so it is a separate element, not
			// a second reading of NoThreeD.
			ExcelNamespace.ReadST_TrueFalseBlankElement(partManager, ExcelNamespace.NoThreeD2, out value);
		}
		#endregion //ReadNoThreeD2Element

		#region WriteNoThreeD2Element
		public static void WriteNoThreeD2Element(XmlPartManagerBase partManager, bool value)
		{
			ExcelNamespace.WriteST_TrueFalseBlankElement(partManager, ExcelNamespace.NoThreeD2, ExcelNamespace._NamespacePrefix, value );
		}
		#endregion //WriteNoThreeD2Element

		#region ReadPageElement
		/// <summary>
		/// Reads an integer element
		/// </summary>
		public static void ReadPageElement(XmlPartManagerBase partManager, out int value)
		{
			// Page is read as an int through the integer helper.
			ExcelNamespace.ReadXmlIntElement(partManager, ExcelNamespace.Page, out value);
		}
		#endregion //ReadPageElement

		#region WritePageElement
		/// <summary>
		/// Writes an integer element
		/// </summary>
		public static void WritePageElement(XmlPartManagerBase partManager, int value)
		{
			ExcelNamespace.WriteXmlIntElement(partManager, ExcelNamespace.Page, ExcelNamespace._NamespacePrefix, value);
		}
		#endregion //WritePageElement

		#region ReadPrintObjectElement
		public static void ReadPrintObjectElement(XmlPartManagerBase partManager, out bool value)
		{
			// PrintObject is read as a boolean from the element text.
			ExcelNamespace.ReadST_TrueFalseBlankElement(partManager, ExcelNamespace.PrintObject, out value);
		}
		#endregion //ReadPrintObjectElement

		#region WritePrintObjectElement
		public static void WritePrintObjectElement(XmlPartManagerBase partManager, bool value)
		{
			ExcelNamespace.WriteST_TrueFalseBlankElement(partManager, ExcelNamespace.PrintObject, ExcelNamespace._NamespacePrefix, value );
		}
		#endregion //WritePrintObjectElement

		#region ReadRecalcAlwaysElement
		public static void ReadRecalcAlwaysElement(XmlPartManagerBase partManager, out bool value)
		{
			// RecalcAlways is parsed through the shared boolean reader.
			ExcelNamespace.ReadST_TrueFalseBlankElement(partManager, ExcelNamespace.RecalcAlways, out value);
		}
		#endregion //ReadRecalcAlwaysElement

		#region WriteRecalcAlwaysElement
		public static void WriteRecalcAlwaysElement(XmlPartManagerBase partManager, bool value)
		{
			ExcelNamespace.WriteST_TrueFalseBlankElement(partManager, ExcelNamespace.RecalcAlways, ExcelNamespace._NamespacePrefix, value );
		}
		#endregion //WriteRecalcAlwaysElement

		#region ReadRowElement
		/// <summary>
		/// Reads an integer element
		/// </summary>
		public static void ReadRowElement(XmlPartManagerBase partManager, out int value)
		{
			// Row is read as an int, by the same path as Column.
			ExcelNamespace.ReadXmlIntElement(partManager, ExcelNamespace.Row, out value);
		}
		#endregion //ReadRowElement

		#region WriteRowElement
		/// <summary>
		/// Writes an integer element
		/// </summary>
		public static void WriteRowElement(XmlPartManagerBase partManager, int value)
		{
			ExcelNamespace.WriteXmlIntElement(partManager, ExcelNamespace.Row, ExcelNamespace._NamespacePrefix, value);
		}
		#endregion //WriteRowElement

		#region ReadRowHiddenElement
		public static void ReadRowHiddenElement(XmlPartManagerBase partManager, out bool value)
		{
			// RowHidden is read as a boolean; it parallels ColHidden under its own name.
			ExcelNamespace.ReadST_TrueFalseBlankElement(partManager, ExcelNamespace.RowHidden, out value);
		}
		#endregion //ReadRowHiddenElement

		#region WriteRowHiddenElement
		public static void WriteRowHiddenElement(XmlPartManagerBase partManager, bool value)
		{
			ExcelNamespace.WriteST_TrueFalseBlankElement(partManager, ExcelNamespace.RowHidden, ExcelNamespace._NamespacePrefix, value );
		}
		#endregion //WriteRowHiddenElement

		#region ReadSecretEditElement
		public static void ReadSecretEditElement(XmlPartManagerBase partManager, out bool value)
		{
			// SecretEdit is read as a boolean from its element text.
			ExcelNamespace.ReadST_TrueFalseBlankElement(partManager, ExcelNamespace.SecretEdit, out value);
		}
		#endregion //ReadSecretEditElement

		#region WriteSecretEditElement
		public static void WriteSecretEditElement(XmlPartManagerBase partManager, bool value)
		{
			ExcelNamespace.WriteST_TrueFalseBlankElement(partManager, ExcelNamespace.SecretEdit, ExcelNamespace._NamespacePrefix, value );
		}
		#endregion //WriteSecretEditElement

		#region ReadSelElement
		/// <summary>
		/// Reads an integer element
		/// </summary>
		public static void ReadSelElement(XmlPartManagerBase partManager, out int value)
		{
			// Sel is an integer element, while SelType, whose name shares the same start, is read
			// as a string.
			ExcelNamespace.ReadXmlIntElement(partManager, ExcelNamespace.Sel, out value);
		}
		#endregion //ReadSelElement

		#region WriteSelElement
		/// <summary>
		/// Writes an integer element
		/// </summary>
		public static void WriteSelElement(XmlPartManagerBase partManager, int value)
		{
			ExcelNamespace.WriteXmlIntElement(partManager, ExcelNamespace.Sel, ExcelNamespace._NamespacePrefix, value);
		}
		#endregion //WriteSelElement

		#region ReadSelTypeElement
		public static void ReadSelTypeElement(XmlPartManagerBase partManager, out string value)
		{
			// SelType is read as free text, not mapped to an enum here.
			ExcelNamespace.ReadXmlStringElement(partManager, ExcelNamespace.SelType, out value, XmlNamespaceDefinitionBase.PreserveSpaceMode.None);
		}
		#endregion //ReadSelTypeElement

		#region WriteSelTypeElement
		public static void WriteSelTypeElement(XmlPartManagerBase partManager, string value)
		{
			ExcelNamespace.WriteXmlStringElement(partManager, ExcelNamespace.SelType, ExcelNamespace._NamespacePrefix, value, null, XmlNamespaceDefinitionBase.PreserveSpaceMode.None );
		}
		#endregion //WriteSelTypeElement

		#region ReadSizeWithCellsElement
		public static void ReadSizeWithCellsElement(XmlPartManagerBase partManager, out bool value)
		{
			// SizeWithCells is read as a boolean through the shared reader.
			ExcelNamespace.ReadST_TrueFalseBlankElement(partManager, ExcelNamespace.SizeWithCells, out value);
		}
		#endregion //ReadSizeWithCellsElement

		#region WriteSizeWithCellsElement
		public static void WriteSizeWithCellsElement(XmlPartManagerBase partManager, bool value)
		{
			ExcelNamespace.WriteST_TrueFalseBlankElement(partManager, ExcelNamespace.SizeWithCells, ExcelNamespace._NamespacePrefix, value );
		}
		#endregion //WriteSizeWithCellsElement

		#region ReadTextHAlignElement
		public static void ReadTextHAlignElement(XmlPartManagerBase partManager, out string value)
		{
			// TextHAlign is read as a string, so alignment values are not checked in this method.
			ExcelNamespace.ReadXmlStringElement(partManager, ExcelNamespace.TextHAlign, out value, XmlNamespaceDefinitionBase.PreserveSpaceMode.None);
		}
		#endregion //ReadTextHAlignElement

		#region WriteTextHAlignElement
		public static void WriteTextHAlignElement(XmlPartManagerBase partManager, string value)
		{
			ExcelNamespace.WriteXmlStringElement(partManager, ExcelNamespace.TextHAlign, ExcelNamespace._NamespacePrefix, value, null, XmlNamespaceDefinitionBase.PreserveSpaceMode.None );
		}
		#endregion //WriteTextHAlignElement

		#region ReadTextVAlignElement
		public static void ReadTextVAlignElement(XmlPartManagerBase partManager, out string value)
		{
			// TextVAlign follows the same string path as TextHAlign with PreserveSpaceMode.None.
			ExcelNamespace.ReadXmlStringElement(partManager, ExcelNamespace.TextVAlign, out value, XmlNamespaceDefinitionBase.PreserveSpaceMode.None);
		}
		#endregion //ReadTextVAlignElement

		#region WriteTextVAlignElement
		public static void WriteTextVAlignElement(XmlPartManagerBase partManager, string value)
		{
			ExcelNamespace.WriteXmlStringElement(partManager, ExcelNamespace.TextVAlign, ExcelNamespace._NamespacePrefix, value, null, XmlNamespaceDefinitionBase.PreserveSpaceMode.None );
		}
		#endregion //WriteTextVAlignElement

		#region ReadUIObjElement
		public static void ReadUIObjElement(XmlPartManagerBase partManager, out bool value)
		{
			// UIObj is read as a boolean from its element text.
			ExcelNamespace.ReadST_TrueFalseBlankElement(partManager, ExcelNamespace.UIObj, out value);
		}
		#endregion //ReadUIObjElement

		#region WriteUIObjElement
		public static void WriteUIObjElement(XmlPartManagerBase partManager, bool value)
		{
			ExcelNamespace.WriteST_TrueFalseBlankElement(partManager, ExcelNamespace.UIObj, ExcelNamespace._NamespacePrefix, value );
		}
		#endregion //WriteUIObjElement

		#region ReadVScrollElement
		public static void ReadVScrollElement(XmlPartManagerBase partManager, out bool value)
		{
			// VScroll is parsed through the shared boolean reader.
			ExcelNamespace.ReadST_TrueFalseBlankElement(partManager, ExcelNamespace.VScroll, out value);
		}
		#endregion //ReadVScrollElement

		#region WriteVScrollElement
		public static void WriteVScrollElement(XmlPartManagerBase partManager, bool value)
		{
			ExcelNamespace.WriteST_TrueFalseBlankElement(partManager, ExcelNamespace.VScroll, ExcelNamespace._NamespacePrefix, value );
		}
		#endregion //WriteVScrollElement

		#region ReadValidIdsElement
		public static void ReadValidIdsElement(XmlPartManagerBase partManager, out bool value)
		{
			// ValidIds is read as a boolean even though its name is plural; only the element text
			// decides the value.
			ExcelNamespace.ReadST_TrueFalseBlankElement(partManager, ExcelNamespace.ValidIds, out value);
		}
		#endregion //ReadValidIdsElement

		#region WriteValidIdsElement
		public static void WriteValidIdsElement(XmlPartManagerBase partManager, bool value)
		{
			ExcelNamespace.WriteST_TrueFalseBlankElement(partManager, ExcelNamespace.ValidIds, ExcelNamespace._NamespacePrefix, value );
		}
		#endregion //WriteValidIdsElement

		#region ReadValElement
		/// <summary>
		/// Reads an integer element
		/// </summary>
		public static void ReadValElement(XmlPartManagerBase partManager, out int value)
		{
			// Val is read as an int through the integer helper.
			ExcelNamespace.ReadXmlIntElement(partManager, ExcelNamespace.Val, out value);
		}
		#endregion //ReadValElement

		#region WriteValElement
		/// <summary>
		/// Writes an integer element
		/// </summary>
		public static void WriteValElement(XmlPartManagerBase partManager, int value)
		{
			// Writes Val through the integer helper; the int is not range-checked here.
			ExcelNamespace.WriteXmlIntElement(partManager, ExcelNamespace.Val, ExcelNamespace._NamespacePrefix, value);
		}
		#endregion //WriteValElement

		#region ReadVisibleElement
		public static void ReadVisibleElement(XmlPartManagerBase partManager, out bool value)
		{
			// Visible is read as a boolean from its text, so an empty Visible element yields
			// whatever ST_TrueFalseBlank.ParseBool gives for blank text.
			ExcelNamespace.ReadST_TrueFalseBlankElement(partManager, ExcelNamespace.Visible, out value);
		}
		#endregion //ReadVisibleElement

		#region WriteVisibleElement
		public static void WriteVisibleElement(XmlPartManagerBase partManager, bool value)
		{
			// Writes Visible through the shared boolean writer, which opens the element and leaves
			// it open when it returns.
			ExcelNamespace.WriteST_TrueFalseBlankElement(partManager, ExcelNamespace.Visible, ExcelNamespace._NamespacePrefix, value );
		}
		#endregion //WriteVisibleElement



		#endregion // Public Methods

        #endregion // Public Methods
        #region Properties - Singleton

        /// <summary>
        /// SingleTon instance of this namespace
        /// </summary>
        public static readonly ExcelNamespace Instance = new ExcelNamespace();

        #endregion // Properties - Singleton
    }
}
