/*
 * Part of the namespace definition that writes xf and xmlColumnPr elements and reads xmlColumnPr
 * attributes. The write helpers start the element through the part manager's XmlWriteManager, then
 * add only the attributes the caller supplies or sets to true. They return with the element still
 * open. The read helper scans the current element's attributes from XmlReadManager and fills its
 * out values, leaving defaults for any attribute that is absent.
 */
#region Using directives.....
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.XsdDataTypes;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System.Globalization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.SS.NonGeneratedPartsItems;
using Infragistics.Reveal.Documents.Excel;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.SS;
#endregion
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions
{
    internal sealed partial class SpreadsheetMLMain : XmlNamespaceDefinitionBase
	{
		/// <summary>
		/// One shared instance is kept.
		/// </summary>
		public static readonly SpreadsheetMLMain Instance = new SpreadsheetMLMain();

		#region Public Methods

		/// <summary>
		/// Every parameter after the part manager is optional. The nullable ids and apply flags are
		/// written only when they hold a value. quotePrefix and pivotButton are written only when
		/// true. For example, a call with numFmtIdValue 14 and applyNumberFormatValue true writes
		/// numFmtId="14" and applyNumberFormat and nothing else.
		/// </summary>
		public static void WriteXfElement(XmlPartManagerBase partManager, uint? numFmtIdValue = null, uint? fontIdValue = null, uint? fillIdValue = null, uint? borderIdValue = null, uint? xfIdValue = null, bool quotePrefixValue = false, bool pivotButtonValue = false, bool? applyNumberFormatValue = null, bool? applyFontValue = null, bool? applyFillValue = null, bool? applyBorderValue = null, bool? applyAlignmentValue = null, bool? applyProtectionValue = null)
		{
			partManager.XmlWriteManager.WriteStartElement(SpreadsheetMLMain.xf, null);

			string attrValueText;
			if (numFmtIdValue != null)
			{
				// Invariant culture keeps the id as plain digits whatever the thread's culture.
				attrValueText = numFmtIdValue.Value.ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.numFmtId_Attribute, attrValueText);
			}

			if (fontIdValue != null)
			{
				attrValueText = fontIdValue.Value.ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.fontId_Attribute, attrValueText);
			}

			if (fillIdValue != null)
			{
				attrValueText = fillIdValue.Value.ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.fillId_Attribute, attrValueText);
			}

			if (borderIdValue != null)
			{
				attrValueText = borderIdValue.Value.ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.borderId_Attribute, attrValueText);
			}

			if (xfIdValue != null)
			{
				attrValueText = xfIdValue.Value.ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.xfId_Attribute, attrValueText);
			}

			// A false value is not written, so false and absent look the same in the output.
			if (quotePrefixValue != false)
			{
				attrValueText = ST_OnOff.ToString(quotePrefixValue);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.quotePrefix_Attribute, attrValueText);
			}

			if (pivotButtonValue != false)
			{
				attrValueText = ST_OnOff.ToString(pivotButtonValue);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.pivotButton_Attribute, attrValueText);
			}

			// Because this flag is nullable, an explicit false is still written, unlike
			// quotePrefix and pivotButton.
			if (applyNumberFormatValue != null)
			{
				attrValueText = ST_OnOff.ToString(applyNumberFormatValue.Value);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.applyNumberFormat_Attribute, attrValueText);
			}

			if (applyFontValue != null)
			{
				attrValueText = ST_OnOff.ToString(applyFontValue.Value);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.applyFont_Attribute, attrValueText);
			}

			if (applyFillValue != null)
			{
				attrValueText = ST_OnOff.ToString(applyFillValue.Value);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.applyFill_Attribute, attrValueText);
			}

			if (applyBorderValue != null)
			{
				attrValueText = ST_OnOff.ToString(applyBorderValue.Value);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.applyBorder_Attribute, attrValueText);
			}

			if (applyAlignmentValue != null)
			{
				attrValueText = ST_OnOff.ToString(applyAlignmentValue.Value);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.applyAlignment_Attribute, attrValueText);
			}

			if (applyProtectionValue != null)
			{
				attrValueText = ST_OnOff.ToString(applyProtectionValue.Value);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.applyProtection_Attribute, attrValueText);
			}
		}

		public static void ReadXmlColumnPrElement(XmlPartManagerBase partManager, out uint mapIdValue, out string xpathValue, out string xmlDataTypeValue, out bool denormalizedValue)
		{
			// Defaults are set first, so any attribute missing from the element leaves its out
			// value at 0, null or false.
			mapIdValue = 0;
			xpathValue = null;
			denormalizedValue = false;
			xmlDataTypeValue = null;

			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedName = attributeValue.AttributeName;
				// Attributes are matched by the name GetStrictQualifiedName returns for the
				// document manager. Names that match none of the four cases are skipped.
				switch (qualifiedName.GetStrictQualifiedName(partManager.DocumentManager))
				{
					case SpreadsheetMLMain.mapId_Attribute:
						// uint.Parse throws for text that is not an integer within uint range,
						// which stops the read partway through the attributes.
						mapIdValue = uint.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
						break;
					case SpreadsheetMLMain.xpath_Attribute:
						xpathValue = attributeValue.Value;
						break;
					case SpreadsheetMLMain.denormalized_Attribute:
						denormalizedValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;
					case SpreadsheetMLMain.xmlDataType_Attribute:
						xmlDataTypeValue = attributeValue.Value;
						break;
				}
			}
		}

		/// <summary>
		/// mapId, xpath and xmlDataType are written on every call, in that order, with denormalized
		/// written between xpath and xmlDataType only when it is true.
		/// </summary>
		public static void WriteXmlColumnPrElement(XmlPartManagerBase partManager, uint mapIdValue, string xpathValue, string xmlDataTypeValue, bool denormalizedValue = false)
		{
			partManager.XmlWriteManager.WriteStartElement(SpreadsheetMLMain.xmlColumnPr, null);

			string attrValueText;
			attrValueText = mapIdValue.ToString(CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.mapId_Attribute, attrValueText);

			attrValueText = xpathValue;
			partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.xpath_Attribute, attrValueText);

			// Leaving out a false value round-trips, because ReadXmlColumnPrElement gives false
			// when the attribute is absent.
			if (denormalizedValue != false)
			{
				attrValueText = ST_OnOff.ToString(denormalizedValue);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.denormalized_Attribute, attrValueText);
			}

			attrValueText = xmlDataTypeValue;
			partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.xmlDataType_Attribute, attrValueText);
		}

		#endregion //Public Methods
	}
}
