/*
 * Reads and writes elements of the DrawingML spreadsheet-drawing namespace (prefix xdr) used in
 * worksheet drawing parts, through one shared Instance. Element names are constants built on the
 * strict namespace URI, and the constructor passes both the strict and the transitional URI to the
 * base. Each Write method opens an element through the part manager's XmlWriteManager and writes
 * no end tag, so callers nest the calls in document order: wsDr, then an anchor, then from with
 * col, colOff, row and rowOff. Read methods take values from the element the XmlReadManager is
 * currently on and fill in schema defaults when an attribute is absent.
 */
using System.Linq;

using System.Diagnostics;

using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions
{
	/// <summary>
	///	Namespace: 	http://schemas.openxmlformats.org/drawingml/2006/spreadsheetDrawing
	///			http://purl.oclc.org/ooxml/drawingml/spreadsheetDrawing
	/// </summary>
	internal sealed class DrawingMLSpreadsheetDrawing : DrawingNamespaceDefinitionBase
	{
		#region Constants
		private const string _NamespaceTransitional = "http://schemas.openxmlformats.org/drawingml/2006/spreadsheetDrawing";
		private const string _NamespaceStrict = "http://purl.oclc.org/ooxml/drawingml/spreadsheetDrawing";
		internal const string _NamespacePrefix			= "xdr";

		/// <summary>
		/// Element identifiers join the strict URI, a slash and the local name, so from is the
		/// strict URI followed by /from; the write methods pass these full strings along with the
		/// xdr prefix.
		/// </summary>
		public const string absoluteAnchor				= _NamespaceStrict + "/absoluteAnchor";
		public const string clientData					= _NamespaceStrict + "/clientData";
		public const string col							= _NamespaceStrict + "/col";
		public const string colOff						= _NamespaceStrict + "/colOff";
		public const string ext							= _NamespaceStrict + "/ext";
		public const string from						= _NamespaceStrict + "/from";
		public const string oneCellAnchor				= _NamespaceStrict + "/oneCellAnchor";
		public const string pos							= _NamespaceStrict + "/pos";
		public const string row							= _NamespaceStrict + "/row";
		public const string rowOff						= _NamespaceStrict + "/rowOff";
		public const string to							= _NamespaceStrict + "/to";
		public const string twoCellAnchor				= _NamespaceStrict + "/twoCellAnchor";
		public const string wsDr						= _NamespaceStrict + "/wsDr";

		public const string cxnSp = _NamespaceStrict + "/cxnSp";
		public const string graphicFrame = _NamespaceStrict + "/graphicFrame";
		public const string grpSp = _NamespaceStrict + "/grpSp";
		public const string pic = _NamespaceStrict + "/pic";
		public const string sp = _NamespaceStrict + "/sp";

		public const string nvSpPr = _NamespaceStrict + "/nvSpPr";
		public const string cNvPr = _NamespaceStrict + "/cNvPr";
		public const string cNvSpPr = _NamespaceStrict + "/cNvSpPr";
		public const string spPr = _NamespaceStrict + "/spPr";
		public const string txBody = _NamespaceStrict + "/txBody";

		/// <summary>
		/// Attribute names stay bare, without the namespace URI. The readers compare them with the
		/// string GetStrictQualifiedName returns, and the writers pass them unchanged to
		/// WriteAttribute.
		/// </summary>
		private const string editAs_Attribute = "editAs";
		private const string fLocksWithSheet_Attribute = "fLocksWithSheet";
		private const string fPrintsWithSheet_Attribute = "fPrintsWithSheet";

		/// <summary>
		/// These are bare names too, not prefixed with the namespace URI like the element
		/// constants.
		/// </summary>
		public const string macro = "macro";
		public const string textlink = "textlink";
		
		public const string id = "id";
		public const string name = "name";
		#endregion Constants

		#region Constructor
		/// <summary>
		/// The constructor is private, so Instance is the only object of this class; it hands the
		/// base the strict URI first and the transitional URI second.
		/// </summary>
		private DrawingMLSpreadsheetDrawing()
			: base(_NamespaceStrict, _NamespaceTransitional)
		{
		} 
		#endregion Constructor

		#region NamespacePrefix
		/// <summary>
		/// Returns the same xdr constant that the static write methods pass explicitly.
		/// </summary>
		public override string NamespacePrefix
		{
			get { return _NamespacePrefix; }
		} 
		#endregion NamespacePrefix

		#region ReadCT_MarkerElement
		/// <summary>
		/// Because of Conditional("DEBUG"), the compiler removes calls to this method from builds
		/// where DEBUG is not defined. It hands nothing back to the caller.
		/// </summary>
		[Conditional("DEBUG")]
		private static void ReadCT_MarkerElement(XmlPartManagerBase partManager, string elementName)
		{
			foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedNameInfo = attribute.AttributeName;
				string localName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
			}
		}
		#endregion ReadCT_MarkerElement

		#region WriteCT_MarkerElement
		/// <summary>
		/// Writes only the start tag of a from or to marker with the xdr prefix. Under the
		/// DrawingML schema, the caller then writes col, colOff, row and rowOff in that order
		/// inside it.
		/// </summary>
		private static void WriteCT_MarkerElement(XmlPartManagerBase partManager, string elementName)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, _NamespacePrefix);
		} // WriteCT_MarkerElement 
		#endregion WriteCT_MarkerElement

		#region ReadST_CoordinateElement
		/// <summary>
		/// The value comes from the element the read manager is on now, so callers invoke this only
		/// once positioned on a colOff or rowOff element. Attributes are walked but nothing from
		/// them is stored.
		/// </summary>
		private static void ReadST_CoordinateElement(XmlPartManagerBase partManager, string elementName,
			out ST_Coordinate value)
		{
			foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedNameInfo = attribute.AttributeName;
				string localName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
			}

			value = ST_Coordinate.Parse(partManager.XmlReadManager.CurrentElementValue);
		}
		#endregion ReadST_CoordinateElement

		#region WriteST_CoordinateElement
		/// <summary>
		/// Opens the element and writes value.ToString() as its text, which is the form
		/// ReadST_CoordinateElement later passes to ST_Coordinate.Parse. The end tag is left to the
		/// caller.
		/// </summary>
		private static void WriteST_CoordinateElement(XmlPartManagerBase partManager, string elementName,
		ST_Coordinate value)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, _NamespacePrefix);
			partManager.XmlWriteManager.WriteValue(value.ToString());
		} // WriteST_CoordinateElement 
		#endregion WriteST_CoordinateElement

		#region ReadAbsoluteAnchorElement
		/// <summary>
		/// This is debug-only like ReadCT_MarkerElement, and the anchor yields no value to the
		/// caller here.
		/// </summary>
		[Conditional("DEBUG")]
		public static void ReadAbsoluteAnchorElement(XmlPartManagerBase partManager)
		{
			foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedNameInfo = attribute.AttributeName;
				string localName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
			}
		}
		#endregion ReadAbsoluteAnchorElement

		#region WriteAbsoluteAnchorElement
		/// <summary>
		/// Opens absoluteAnchor; its pos and ext children are then written with WritePosElement and
		/// WriteExtElement.
		/// </summary>
		public static void WriteAbsoluteAnchorElement(XmlPartManagerBase partManager)
		{
			partManager.XmlWriteManager.WriteStartElement(absoluteAnchor, _NamespacePrefix);
		} // WriteAbsoluteAnchorElement 
		#endregion WriteAbsoluteAnchorElement

		#region ReadClientDataElement
		/// <summary>
		/// Both flags start at true, the value used when the attribute is absent, and change only
		/// when a matching attribute is found. Unrecognized attributes reach the default case and
		/// are skipped, and a repeated name leaves the last value. Example: fPrintsWithSheet="0"
		/// goes through ST_OnOff.ParseBool to set fPrintsWithSheetValue to false, while
		/// fLocksWithSheetValue stays true.
		/// </summary>
		public static void ReadClientDataElement(XmlPartManagerBase partManager, out bool fLocksWithSheetValue,
			out bool fPrintsWithSheetValue)
		{
			fLocksWithSheetValue = true;
			fPrintsWithSheetValue = true;

			foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedNameInfo = attribute.AttributeName;
				string localName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
				switch (localName)
				{
					case fLocksWithSheet_Attribute:
						fLocksWithSheetValue = ST_OnOff.ParseBool(attribute.Value);
						break;
					case fPrintsWithSheet_Attribute:
						fPrintsWithSheetValue = ST_OnOff.ParseBool(attribute.Value);
						break;
					default:	// unknown attribute
						break;
				}
			} // foreach(attribute)
		}
		#endregion ReadClientDataElement

		#region WriteClientDataElement
		/// <summary>
		/// An attribute is written only for a false flag. The default of true for both gives a bare
		/// clientData element, which ReadClientDataElement reads back as true, true.
		/// </summary>
		public static void WriteClientDataElement(XmlPartManagerBase partManager,
			bool fLocksWithSheetValue = true, bool fPrintsWithSheetValue = true)
		{
			partManager.XmlWriteManager.WriteStartElement(clientData, _NamespacePrefix);

			string attributeValue;
			if (!fLocksWithSheetValue)
			{
				attributeValue = ST_OnOff.ToString(fLocksWithSheetValue);
				partManager.XmlWriteManager.WriteAttribute(fLocksWithSheet_Attribute, attributeValue);
			}
			if (!fPrintsWithSheetValue)
			{
				attributeValue = ST_OnOff.ToString(fPrintsWithSheetValue);
				partManager.XmlWriteManager.WriteAttribute(fPrintsWithSheet_Attribute, attributeValue);
			}
		}
		#endregion WriteClientDataElement

		#region ReadColElement
		/// <summary>
		/// The column index is read as an integer from the element text by the shared base helper.
		/// </summary>
		public static void ReadColElement(XmlPartManagerBase partManager, out int value)
		{
			XmlNamespaceDefinitionBase.ReadXmlIntElement(partManager, col, out value);
		} // ReadColElement 
		#endregion ReadColElement

		#region WriteColElement
		public static void WriteColElement(XmlPartManagerBase partManager, int value)
		{
			XmlNamespaceDefinitionBase.WriteXmlIntElement(partManager, col, _NamespacePrefix, value);
		} // WriteColElement 
		#endregion WriteColElement

		#region ReadColOffElement
		/// <summary>
		/// This is the colOff counterpart of ReadColElement; the offset is parsed as an
		/// ST_Coordinate, not an int.
		/// </summary>
		public static void ReadColOffElement(XmlPartManagerBase partManager, out ST_Coordinate value)
		{
			ReadST_CoordinateElement(partManager, colOff, out value);
		} // ReadColOffElement 
		#endregion ReadColOffElement

		#region WriteColOffElement
		public static void WriteColOffElement(XmlPartManagerBase partManager, ST_Coordinate value)
		{
			WriteST_CoordinateElement(partManager, colOff, value);
		} // WriteColOffElement 
		#endregion WriteColOffElement

		#region ReadExtElement
		/// <summary>
		/// Delegates to DrawingMLMain's positive-size reader under the xdr ext name and returns cx
		/// and cy.
		/// </summary>
		public static void ReadExtElement(XmlPartManagerBase partManager,
			out ST_PositiveCoordinate cxValue, out ST_PositiveCoordinate cyValue)
		{
			DrawingMLMain.ReadCT_PositiveSize2DElement(partManager, ext, out cxValue, out cyValue);
		} // ReadExtElement 
		#endregion ReadExtElement

		#region WriteExtElement
		public static void WriteExtElement(XmlPartManagerBase partManager,
			ST_PositiveCoordinate cxValue, ST_PositiveCoordinate cyValue)
		{
			DrawingMLMain.WriteCT_PositiveSize2DElement(partManager, ext, cxValue, cyValue);
		} // WriteExtElement 
		#endregion WriteExtElement

		#region ReadFromElement
		/// <summary>
		/// This is debug-only and empty. A marker has no attributes read here, and its col, colOff,
		/// row and rowOff children have their own readers.
		/// </summary>
		[Conditional("DEBUG")]
		public static void ReadFromElement(XmlPartManagerBase partManager)
		{
		} // ReadFromElement 
		#endregion ReadFromElement

		#region WriteFromElement
		public static void WriteFromElement(XmlPartManagerBase partManager)
		{
			WriteCT_MarkerElement(partManager, from);
		} // WriteFromElement 
		#endregion WriteFromElement

		#region ReadOneCellAnchorElement
		[Conditional("DEBUG")]
		public static void ReadOneCellAnchorElement(XmlPartManagerBase partManager)
		{
			foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedNameInfo = attribute.AttributeName;
				string localName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
			}
		}
		#endregion ReadOneCellAnchorElement

		#region WriteOneCellAnchorElement
		public static void WriteOneCellAnchorElement(XmlPartManagerBase partManager)
		{
			partManager.XmlWriteManager.WriteStartElement(oneCellAnchor, _NamespacePrefix);
		} // WriteOneCellAnchorElement 
		#endregion WriteOneCellAnchorElement

		#region ReadPosElement
		/// <summary>
		/// Reads a point under the xdr pos name through DrawingMLMain and returns x and y as
		/// coordinates.
		/// </summary>
		public static void ReadPosElement(XmlPartManagerBase partManager,
			out ST_Coordinate xValue, out ST_Coordinate yValue)
		{
			DrawingMLMain.ReadCT_Point2DElement(partManager, pos, out xValue, out yValue);
		} // ReadPosElement 
		#endregion ReadPosElement

		#region WritePosElement
		public static void WritePosElement(XmlPartManagerBase partManager,
			ST_Coordinate xValue, ST_Coordinate yValue)
		{
			DrawingMLMain.WriteCT_Point2DElement(partManager, pos, xValue, yValue);
		} // WritePosElement 
		#endregion WritePosElement

		#region ReadRowElement
		/// <summary>
		/// Uses the same integer helper as ReadColElement, here for the row index.
		/// </summary>
		public static void ReadRowElement(XmlPartManagerBase partManager, out int value)
		{
			XmlNamespaceDefinitionBase.ReadXmlIntElement(partManager, row, out value);
		} // ReadRowElement 
		#endregion ReadRowElement

		#region WriteRowElement
		public static void WriteRowElement(XmlPartManagerBase partManager, int value)
		{
			XmlNamespaceDefinitionBase.WriteXmlIntElement(partManager, row, _NamespacePrefix, value);
		} // WriteRowElement 
		#endregion WriteRowElement

		#region ReadRowOffElement
		public static void ReadRowOffElement(XmlPartManagerBase partManager, out ST_Coordinate value)
		{
			ReadST_CoordinateElement(partManager, rowOff, out value);
		} // ReadRowOffElement 
		#endregion ReadRowOffElement

		#region WriteRowOffElement
		public static void WriteRowOffElement(XmlPartManagerBase partManager, ST_Coordinate value)
		{
			WriteST_CoordinateElement(partManager, rowOff, value);
		} // WriteRowOffElement 
		#endregion WriteRowOffElement

		#region ReadToElement
		[Conditional("DEBUG")]
		public static void ReadToElement(XmlPartManagerBase partManager)
		{
		}
		#endregion ReadToElement

		#region WriteToElement
		public static void WriteToElement(XmlPartManagerBase partManager)
		{
			WriteCT_MarkerElement(partManager, to);
		}
		#endregion WriteToElement

		#region ReadTwoCellAnchorElement
		/// <summary>
		/// editAs starts at twoCell and changes only if an editAs attribute is present.
		/// ParseAttributeEnumValue receives the attribute text together with the current value, and
		/// all other attributes are ignored.
		/// </summary>
		public static void ReadTwoCellAnchorElement(XmlPartManagerBase partManager, out ST_EditAs editAsValue)
		{
			editAsValue = ST_EditAs.twoCell;

			foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedNameInfo = attribute.AttributeName;
				string localName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
				switch (localName)
				{
					case editAs_Attribute:
						editAsValue = ParseAttributeEnumValue(attribute.Value, editAsValue);
						break;
					default:
						break;
				}
			} // foreach(attribute)
		} 
		#endregion ReadTwoCellAnchorElement

		#region WriteTwoCellAnchorElement
		/// <summary>
		/// editAs is omitted when it equals twoCell, the default that ReadTwoCellAnchorElement
		/// assumes, so an anchor written with the default reads back as twoCell.
		/// </summary>
		public static void WriteTwoCellAnchorElement(XmlPartManagerBase partManager,
			ST_EditAs editAsValue = ST_EditAs.twoCell)
		{
			partManager.XmlWriteManager.WriteStartElement(twoCellAnchor, _NamespacePrefix);
			if (editAsValue != ST_EditAs.twoCell)
			{
				string stringValue;
				stringValue = GetEnumAttributeString(editAsValue);
				partManager.XmlWriteManager.WriteAttribute(editAs_Attribute, stringValue);
			}
		} // WriteTwoCellAnchorElement 
		#endregion WriteTwoCellAnchorElement

		#region ReadWsDrElement
		/// <summary>
		/// This is debug-only; the root wsDr element yields no values to the caller.
		/// </summary>
		[Conditional("DEBUG")]
		public static void ReadWsDrElement(XmlPartManagerBase partManager)
		{
			foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedNameInfo = attribute.AttributeName;
				string localName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
			}
		} 
		#endregion ReadWsDrElement

		#region WriteWsDrElement
		/// <summary>
		/// Opens the root wsDr element, then declares the DrawingML main namespace and this
		/// namespace. The declarations must come after WriteStartElement so they attach to wsDr and
		/// cover the nested elements written afterwards.
		/// </summary>
		public static void WriteWsDrElement(XmlPartManagerBase partManager)
		{
			partManager.XmlWriteManager.WriteStartElement(wsDr, _NamespacePrefix);
			ST_ConformanceClass conformance = partManager.DocumentManager.Conformance;
			partManager.XmlWriteManager.WriteNamespaceDeclaration(DrawingMLMain.Instance, false);
			partManager.XmlWriteManager.WriteNamespaceDeclaration(DrawingMLSpreadsheetDrawing.Instance, false);
		} // WriteWsDrElement 
		#endregion WriteWsDrElement

		#region Instance
		/// <summary>
		/// Singleton instance
		/// </summary>
		public static readonly DrawingMLSpreadsheetDrawing Instance = new DrawingMLSpreadsheetDrawing(); 
		#endregion Instance
	}
}
