/*
 * Reads and writes the attributes of a run of SpreadsheetML elements, from gradientFill through
 * oleItems, against a part manager's XML read and write managers. Each reader starts its out
 * values at their defaults and scans the current element's attributes, matching each one's strict
 * qualified name against the attribute constants. Unknown attributes are skipped, and a repeated
 * attribute leaves its last value. Writers open the element with WriteStartElement and mostly
 * write an attribute only when it differs from its default; almost all leave the element open for
 * the caller to fill and close with WriteEndElement. Several pairs hand off to shared CT_ helpers,
 * passing only the element name.
 */
using System;
using System.Diagnostics;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions
{
	#region SpreadsheetMLMain

	internal sealed partial class SpreadsheetMLMain
		: Core.NamespaceDefinitions.XmlNamespaceDefinitionBase
	{
		#region Methods

		#region WriteGradientFillElement

		/// <summary>
		/// Writes a gradientFill start tag. Each attribute is written only when it differs from its
		/// default (linear, or 0.0), and the element is left open so the caller can add children
		/// and then call WriteEndElement. Doubles use the "R" round-trip format with the invariant
		/// culture, so 45.5 is always written as "45.5" and never "45,5", whatever the thread
		/// culture.
		/// </summary>
		public static void WriteGradientFillElement(
			Core.PartManagers.XmlPartManagerBase partManager
			, ST_GradientType typeValue = ST_GradientType.linear
			, double degreeValue = 0.0
			, double leftValue = 0.0, double rightValue = 0.0
			, double topValue = 0.0, double bottomValue = 0.0
			)
		{
			// These checks run only in DEBUG builds and are removed from release builds.
			Debug.Assert(!System.Double.IsNaN(degreeValue));
			Debug.Assert(!System.Double.IsNaN(leftValue));
			Debug.Assert(!System.Double.IsNaN(rightValue));
			Debug.Assert(!System.Double.IsNaN(topValue));
			Debug.Assert(!System.Double.IsNaN(bottomValue));

			partManager.XmlWriteManager.WriteStartElement(gradientFill);

			// A linear gradient writes no type attribute; only the other enum values go through
			// GetEnumAttributeString.
			if (typeValue != ST_GradientType.linear)
			{
				string attrValue = GetEnumAttributeString(typeValue);
				partManager.XmlWriteManager.WriteAttribute(type_Attribute, attrValue);
			}

			// Because -0.0 == 0.0 is true, a negative zero is also omitted.
			if (degreeValue != 0.0)
			{
				string attrValue = degreeValue.ToString("R", System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(degree_Attribute, attrValue);
			}

			if (leftValue != 0.0)
			{
				string attrValue = leftValue.ToString("R", System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(left_Attribute, attrValue);
			}

			if (rightValue != 0.0)
			{
				string attrValue = rightValue.ToString("R", System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(right_Attribute, attrValue);
			}

			if (topValue != 0.0)
			{
				string attrValue = topValue.ToString("R", System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(top_Attribute, attrValue);
			}

			if (bottomValue != 0.0)
			{
				string attrValue = bottomValue.ToString("R", System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(bottom_Attribute, attrValue);
			}
		}

		#endregion // WriteGradientFillElement

		#region ReadHeaderFooterElement

		/// <summary>
		/// Reads headerFooter flags. The start values mirror the defaults of
		/// WriteHeaderFooterElement, so an element written with defaults and read back gives the
		/// same four values.
		/// </summary>
		public static void ReadHeaderFooterElement(
			Core.PartManagers.XmlPartManagerBase partManager
			, out bool differentOddEvenValue
			, out bool differentFirstValue
			, out bool scaleWithDocValue
			, out bool alignWithMarginsValue
			)
		{
			differentOddEvenValue = false;
			differentFirstValue = false;
			// scaleWithDoc and alignWithMargins default to true when absent; the other two default
			// to false.
			scaleWithDocValue = true;
			alignWithMarginsValue = true;

			foreach (Core.AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				Core.QualifiedNameInfo attrName = attrValue.AttributeName;
				// The name is resolved through the document manager before it is compared, so
				// matching is done on the strict qualified form, not on the raw prefix in the
				// file.
				switch (attrName.GetStrictQualifiedName(partManager.DocumentManager))
				{
					case differentOddEven_Attribute:
						// Core.ST_OnOff.ParseBool turns the attribute's on/off text into a bool.
						differentOddEvenValue = Core.ST_OnOff.ParseBool(attrValue.Value);
						break;
					case differentFirst_Attribute:
						differentFirstValue = Core.ST_OnOff.ParseBool(attrValue.Value);
						break;
					case scaleWithDoc_Attribute:
						scaleWithDocValue = Core.ST_OnOff.ParseBool(attrValue.Value);
						break;
					case alignWithMargins_Attribute:
						alignWithMarginsValue = Core.ST_OnOff.ParseBool(attrValue.Value);
						break;
				}
			}
		}

		#endregion // ReadHeaderFooterElement

		#region WriteHeaderFooterElement

		/// <summary>
		/// Writes a headerFooter start tag, adding each flag only when it differs from its default:
		/// the first two only when true, the last two only when false. The element stays open for
		/// its header and footer children.
		/// </summary>
		public static void WriteHeaderFooterElement(
			Core.PartManagers.XmlPartManagerBase partManager
			, bool differentOddEvenValue = false
			, bool differentFirstValue = false
			, bool scaleWithDocValue = true
			, bool alignWithMarginsValue = true
			)
		{
			partManager.XmlWriteManager.WriteStartElement(headerFooter);

			if (differentOddEvenValue != false)
			{
				string attrValue = Core.ST_OnOff.ToString(differentOddEvenValue);
				partManager.XmlWriteManager.WriteAttribute(differentOddEven_Attribute, attrValue);
			}

			if (differentFirstValue != false)
			{
				string attrValue = Core.ST_OnOff.ToString(differentFirstValue);
				partManager.XmlWriteManager.WriteAttribute(differentFirst_Attribute, attrValue);
			}

			if (scaleWithDocValue != true)
			{
				string attrValue = Core.ST_OnOff.ToString(scaleWithDocValue);
				partManager.XmlWriteManager.WriteAttribute(scaleWithDoc_Attribute, attrValue);
			}

			if (alignWithMarginsValue != true)
			{
				string attrValue = Core.ST_OnOff.ToString(alignWithMarginsValue);
				partManager.XmlWriteManager.WriteAttribute(alignWithMargins_Attribute, attrValue);
			}
		}

		#endregion // WriteHeaderFooterElement

		#region ReadHorizontalElement

		/// <summary>
		/// Border edge helper for the horizontal element; the style is read by
		/// ReadCT_BorderPrElement.
		/// </summary>
		public static void ReadHorizontalElement(Core.PartManagers.XmlPartManagerBase partManager, out ST_BorderStyle styleValue)
		{
			ReadCT_BorderPrElement(partManager, horizontal, out styleValue);
		}

		#endregion // ReadHorizontalElement

		#region WriteHorizontalElement

		/// <summary>
		/// Writes a horizontal border edge through WriteCT_BorderPrElement, with style none by
		/// default.
		/// </summary>
		public static void WriteHorizontalElement(Core.PartManagers.XmlPartManagerBase partManager, ST_BorderStyle styleValue = ST_BorderStyle.none)
		{
			WriteCT_BorderPrElement(partManager, horizontal, styleValue);
		}

		#endregion // WriteHorizontalElement

		#region ReadHyperlinkElement

		/// <summary>
		/// Reads hyperlink attributes into five strings. Each stays null when its attribute is
		/// absent.
		/// </summary>
		public static void ReadHyperlinkElement(
			Core.PartManagers.XmlPartManagerBase partManager
			, out string refValue
			, out string idValue
			, out string locationValue
			, out string tooltipValue
			, out string displayValue
			)
		{
			refValue = null;
			idValue = null;
			locationValue = null;
			tooltipValue = null;
			displayValue = null;

			foreach (Core.AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				Core.QualifiedNameInfo attrName = attrValue.AttributeName;
				switch (attrName.GetStrictQualifiedName(partManager.DocumentManager))
				{
					case ref_Attribute:
						refValue = attrValue.Value;
						break;
					// The relationship id is matched by its full namespace-qualified name written
					// out here, not by a constant of this class.
					case "http://purl.oclc.org/ooxml/officeDocument/relationships/id":
						idValue = attrValue.Value;
						break;
					case location_Attribute:
						locationValue = attrValue.Value;
						break;
					case tooltip_Attribute:
						tooltipValue = attrValue.Value;
						break;
					case display_Attribute:
						displayValue = attrValue.Value;
						break;
				}
			}
		}

		#endregion // ReadHyperlinkElement

		#region WriteHyperlinkElement

		/// <summary>
		/// Writes a hyperlink start tag and passes all five attributes to WriteAttribute in a fixed
		/// order. This method does no null check of its own, so how a null value is handled is left
		/// to WriteAttribute.
		/// </summary>
		public static void WriteHyperlinkElement(
			Core.PartManagers.XmlPartManagerBase partManager
			, string refValue = null
			, string idValue = null
			, string locationValue = null
			, string tooltipValue = null
			, string displayValue = null
			)
		{
			partManager.XmlWriteManager.WriteStartElement(hyperlink);

			string attrValue = refValue;
			partManager.XmlWriteManager.WriteAttribute(ref_Attribute, attrValue);

			attrValue = idValue;
			partManager.XmlWriteManager.WriteAttribute("http://purl.oclc.org/ooxml/officeDocument/relationships/id", attrValue);

			attrValue = locationValue;
			partManager.XmlWriteManager.WriteAttribute(location_Attribute, attrValue);

			attrValue = tooltipValue;
			partManager.XmlWriteManager.WriteAttribute(tooltip_Attribute, attrValue);

			attrValue = displayValue;
			partManager.XmlWriteManager.WriteAttribute(display_Attribute, attrValue);
		}

		#endregion // WriteHyperlinkElement

		#region ReadHyperlinksElement

		/// <summary>
		/// Because of Conditional("DEBUG"), calls to this method are dropped from callers compiled
		/// without DEBUG. The switch has no cases, so no attribute is read into any value.
		/// </summary>
		[Conditional("DEBUG")]
		public static void ReadHyperlinksElement(Core.PartManagers.XmlPartManagerBase partManager)
		{
			foreach (Core.AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				Core.QualifiedNameInfo attrName = attrValue.AttributeName;
				switch (attrName.GetStrictQualifiedName(partManager.DocumentManager))
				{
				}
			}
		}

		#endregion // ReadHyperlinksElement

		#region WriteHyperlinksElement

		/// <summary>
		/// Only opens the hyperlinks container; the caller writes each hyperlink child and closes
		/// it.
		/// </summary>
		public static void WriteHyperlinksElement(Core.PartManagers.XmlPartManagerBase partManager)
		{
			partManager.XmlWriteManager.WriteStartElement(hyperlinks);
		}

		#endregion // WriteHyperlinksElement

		#region ReadIconFilterElement

		/// <summary>
		/// Reads iconFilter. The icon set starts at _3Arrows and iconId at null, and each stays
		/// that way when its attribute is absent.
		/// </summary>
		public static void ReadIconFilterElement(Core.PartManagers.XmlPartManagerBase partManager, out ST_IconSetType iconSetValue, out uint? iconIdValue)
		{
			iconSetValue = ST_IconSetType._3Arrows;
			iconIdValue = null;

			foreach (Core.AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				Core.QualifiedNameInfo attrName = attrValue.AttributeName;
				switch (attrName.GetStrictQualifiedName(partManager.DocumentManager))
				{
					case iconSet_Attribute:
						// The current value is passed as the second argument to
						// ParseAttributeEnumValue.
						iconSetValue = ParseAttributeEnumValue<ST_IconSetType>(attrValue.Value, iconSetValue);
						break;
					case iconId_Attribute:
						// UInt32.Parse throws on text that is not a non-negative integer or is too
						// large, for example "-1" or "4294967296".
						iconIdValue = UInt32.Parse(attrValue.Value, System.Globalization.CultureInfo.InvariantCulture);
						break;
				}
			}
		}

		#endregion // ReadIconFilterElement

		#region WriteIconFilterElement

		/// <summary>
		/// Writes an icon filter and, unlike most writers here, closes it too. Icon sets ordered up
		/// to _5Quarters go out as the plain iconFilter element. Any later value is wrapped in an
		/// alternate content block: its one choice writes the iconFilter of the 2009 spreadsheetml
		/// namespace, and its fallback writes a customFilters block.
		/// </summary>
		public static void WriteIconFilterElement(Core.PartManagers.XmlPartManagerBase partManager, ST_IconSetType iconSetValue, uint? iconIdValue = null)
		{
			// This test relies on the declaration order of ST_IconSetType: every member declared
			// after _5Quarters takes the alternate content path.
			if (iconSetValue <= ST_IconSetType._5Quarters)
			{
				WriteIconFilterElement(partManager, iconFilter, null, iconSetValue, iconIdValue);
			}
			else
			{
				#region // For Excel 2007 and earlier, write this extended condition as an AlternateContentBlock so it will fall back to a dummy CustomFilters element.

				// There is one choice, bound to SpreadsheetML2009Main.Instance, and its lambda
				// writes the element under the full 2009 namespace-qualified name through the
				// private overload.
				partManager.XmlWriteManager.WriteAlternateContentElement
				(
					new Core.AlternateContentChoice[]
					{
						new Core.AlternateContentChoice
						(
							SpreadsheetML2009Main.Instance
							, () =>
							{
								WriteIconFilterElement
								(
									partManager
									, "http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/iconFilter"
									, null
									, iconSetValue
									, iconIdValue
								);
							}
						)
					}
					, () =>
					{
						// Fallback content: a customFilters element holding two customFilter
						// children, equal to "" and not equal to " ". Each child is opened and
						// then closed with WriteEndElement before the outer customFilters is
						// closed, so starts and ends stay balanced.
						WriteCustomFiltersElement(partManager, false);
						{
							WriteCustomFilterElement(partManager, "", ST_FilterOperator.equal); // data doesn't matter
							partManager.XmlWriteManager.WriteEndElement();
							WriteCustomFilterElement(partManager, " ", ST_FilterOperator.notEqual); // data doesn't matter
							partManager.XmlWriteManager.WriteEndElement();
						}
						partManager.XmlWriteManager.WriteEndElement();
					}
					, true
				);

				#endregion // For Excel 2007 and earlier, write this extended condition as an AlternateContentBlock so it will fall back to a dummy CustomFilters element.
			}
		}

		/// <summary>
		/// Shared by both paths above. The caller picks the element name and prefix, so one body
		/// serves both namespaces. iconSet is always written, even at a default value, and iconId
		/// only when it has a value. Closes the element before returning.
		/// </summary>
		private static void WriteIconFilterElement(Core.PartManagers.XmlPartManagerBase partManager, string strictElementName, string defaultPrefix, ST_IconSetType iconSetValue, uint? iconIdValue = null)
		{
			partManager.XmlWriteManager.WriteStartElement(strictElementName, defaultPrefix);
			{
				string attrValue = GetEnumAttributeString(iconSetValue);
				partManager.XmlWriteManager.WriteAttribute(iconSet_Attribute, attrValue);

				if (iconIdValue != null)
				{
					attrValue = iconIdValue.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
					partManager.XmlWriteManager.WriteAttribute(iconId_Attribute, attrValue);
				}
			}
			partManager.XmlWriteManager.WriteEndElement();
		}

		#endregion // WriteIconFilterElement

		#region ReadIconSetElement

		/// <summary>
		/// Reads iconSet. The defaults are _3TrafficLights1, percent true, reverse false and custom
		/// false. showValue is a nullable bool, so it stays null when the attribute is absent and
		/// can be told apart from an explicit value.
		/// </summary>
		public static void ReadIconSetElement(
			Core.PartManagers.XmlPartManagerBase partManager
			, out ST_IconSetType iconSetValue
			, out bool percent
			, out bool reverse
			, out bool? showValue
			, out bool custom
			)
		{
			iconSetValue = ST_IconSetType._3TrafficLights1;
			percent = true;
			reverse = false;
			showValue = null;
			custom = false;

			foreach (Core.AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				Core.QualifiedNameInfo attrName = attrValue.AttributeName;
				switch (attrName.GetStrictQualifiedName(partManager.DocumentManager))
				{
					case iconSet_Attribute:
						// The current default is passed to ParseAttributeEnumValue as the second
						// argument.
						iconSetValue = ParseAttributeEnumValue<ST_IconSetType>(attrValue.Value, iconSetValue);
						break;
					case percent_Attribute:
						percent = Core.ST_OnOff.ParseBool(attrValue.Value);
						break;
					case reverse_Attribute:
						reverse = Core.ST_OnOff.ParseBool(attrValue.Value);
						break;
					case showValue_Attribute:
						showValue = Core.ST_OnOff.ParseBool(attrValue.Value);
						break;
					case custom_Attribute:
						custom = Core.ST_OnOff.ParseBool(attrValue.Value);
						break;
				}
			}
		}

		#endregion // ReadIconSetElement

		#region WriteIconSetElement

		/// <summary>
		/// Writes an icon set element under a name the caller passes in, and leaves it open. Each
		/// nullable argument writes nothing when null. A value is also skipped when it equals its
		/// default, so in practice percent and showValue are written only as false, and reverse and
		/// custom only as true.
		/// </summary>
		public static void WriteIconSetElement(
			Core.PartManagers.XmlPartManagerBase partManager
			, string strictElementName
			, ST_IconSetType? iconSetValue
			, bool? percent
			, bool? reverse
			, bool? showValue
			, bool? custom
			)
		{
			partManager.XmlWriteManager.WriteStartElement(strictElementName);

			// A _3TrafficLights1 value is omitted, just like null.
			if (iconSetValue != null && iconSetValue.Value != ST_IconSetType._3TrafficLights1)
			{
				string attrValue = GetEnumAttributeString(iconSetValue.Value);
				partManager.XmlWriteManager.WriteAttribute(iconSet_Attribute, attrValue);
			}

			if (percent != null && percent.Value != true)
			{
				string attrValue = Core.ST_OnOff.ToString(percent.Value);
				partManager.XmlWriteManager.WriteAttribute(percent_Attribute, attrValue);
			}

			if (reverse != null && reverse.Value != false)
			{
				string attrValue = Core.ST_OnOff.ToString(reverse.Value);
				partManager.XmlWriteManager.WriteAttribute(reverse_Attribute, attrValue);
			}

			if (showValue != null && showValue.Value != true)
			{
				string attrValue = Core.ST_OnOff.ToString(showValue.Value);
				partManager.XmlWriteManager.WriteAttribute(showValue_Attribute, attrValue);
			}

			if (custom != null && custom.Value != false)
			{
				string attrValue = Core.ST_OnOff.ToString(custom.Value);
				partManager.XmlWriteManager.WriteAttribute(custom_Attribute, attrValue);
			}
		}

		#endregion // WriteIconSetElement

		#region ReadIElement

		/// <summary>
		/// Reads the i element's boolean val through the shared boolean property helper.
		/// </summary>
		public static void ReadIElement(Core.PartManagers.XmlPartManagerBase partManager, out bool valValue)
		{
			ReadCT_BooleanPropertyElement(partManager, i, out valValue);
		}

		#endregion // ReadIElement

		#region WriteIElement

		/// <summary>
		/// Writes the i element through WriteCT_BooleanPropertyElement; valValue defaults to true.
		/// </summary>
		public static void WriteIElement(Core.PartManagers.XmlPartManagerBase partManager, bool valValue = true)
		{
			WriteCT_BooleanPropertyElement(partManager, i, valValue);
		}

		#endregion // WriteIElement

		#region ReadIndexedColorsElement

		/// <summary>
		/// This is DEBUG-only like ReadHyperlinksElement: calls are dropped without DEBUG, and no
		/// attribute is matched.
		/// </summary>
		[Conditional("DEBUG")]
		public static void ReadIndexedColorsElement(Core.PartManagers.XmlPartManagerBase partManager)
		{
			foreach (Core.AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				Core.QualifiedNameInfo attrName = attrValue.AttributeName;
				switch (attrName.GetStrictQualifiedName(partManager.DocumentManager))
				{
				}
			}
		}

		#endregion // ReadIndexedColorsElement

		#region WriteIndexedColorsElement

		/// <summary>
		/// Only opens indexedColors; the caller writes its children and closes it.
		/// </summary>
		public static void WriteIndexedColorsElement(Core.PartManagers.XmlPartManagerBase partManager)
		{
			partManager.XmlWriteManager.WriteStartElement(indexedColors);
		}

		#endregion // WriteIndexedColorsElement

		#region ReadIsElement

		/// <summary>
		/// This is DEBUG-only, and its empty switch matches no attribute.
		/// </summary>
		[Conditional("DEBUG")]
		public static void ReadIsElement(Core.PartManagers.XmlPartManagerBase partManager)
		{
			foreach (Core.AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				Core.QualifiedNameInfo attrName = attrValue.AttributeName;
				switch (attrName.GetStrictQualifiedName(partManager.DocumentManager))
				{
				}
			}
		}

		#endregion // ReadIsElement

		#region WriteIsElement

		/// <summary>
		/// Opens the is element; its content and closing are left to the caller.
		/// </summary>
		public static void WriteIsElement(Core.PartManagers.XmlPartManagerBase partManager)
		{
			partManager.XmlWriteManager.WriteStartElement(_is);
		}

		#endregion // WriteIsElement

		#region ReadLeftElement

		/// <summary>
		/// Reads the left border edge style through ReadCT_BorderPrElement.
		/// </summary>
		public static void ReadLeftElement(Core.PartManagers.XmlPartManagerBase partManager, out ST_BorderStyle styleValue)
		{
			ReadCT_BorderPrElement(partManager, left, out styleValue);
		}

		#endregion // ReadLeftElement

		#region WriteLeftElement

		/// <summary>
		/// Writes the left border edge, with style none by default.
		/// </summary>
		public static void WriteLeftElement(Core.PartManagers.XmlPartManagerBase partManager, ST_BorderStyle styleValue = ST_BorderStyle.none)
		{
			WriteCT_BorderPrElement(partManager, left, styleValue);
		}

		#endregion // WriteLeftElement

		#region ReadLegacyDrawingElement

		/// <summary>
		/// Reads only the relationship id of legacyDrawing, matched by its full qualified name. It
		/// stays null when absent, and the last match wins.
		/// </summary>
		public static void ReadLegacyDrawingElement(Core.PartManagers.XmlPartManagerBase partManager, out string idValue)
		{
			idValue = null;

			foreach (Core.AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				Core.QualifiedNameInfo attrName = attrValue.AttributeName;
				string attrQualifiedName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
				if (attrQualifiedName == "http://purl.oclc.org/ooxml/officeDocument/relationships/id")
				{
					idValue = attrValue.Value;
				}
			}
		}

		#endregion // ReadLegacyDrawingElement

		#region WriteLegacyDrawingElement

		/// <summary>
		/// Opens legacyDrawing and always passes the relationship id to WriteAttribute; the element
		/// is left open.
		/// </summary>
		public static void WriteLegacyDrawingElement(Core.PartManagers.XmlPartManagerBase partManager, string idValue)
		{
			partManager.XmlWriteManager.WriteStartElement(legacyDrawing);

			string attrValue = idValue;
			partManager.XmlWriteManager.WriteAttribute("http://purl.oclc.org/ooxml/officeDocument/relationships/id", attrValue);
		}

		#endregion // WriteLegacyDrawingElement

		#region ReadLegacyDrawingHFElement

		/// <summary>
		/// Works the same way as ReadLegacyDrawingElement, but for legacyDrawingHF.
		/// </summary>
		public static void ReadLegacyDrawingHFElement(Core.PartManagers.XmlPartManagerBase partManager, out string idValue)
		{
			idValue = null;

			foreach (Core.AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				Core.QualifiedNameInfo attrName = attrValue.AttributeName;
				string attrQualifiedName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
				if (attrQualifiedName == "http://purl.oclc.org/ooxml/officeDocument/relationships/id")
				{
					idValue = attrValue.Value;
				}
			}
		}

		#endregion // ReadLegacyDrawingHFElement

		#region WriteLegacyDrawingHFElement

		/// <summary>
		/// Opens legacyDrawingHF with its relationship id; the caller closes it.
		/// </summary>
		public static void WriteLegacyDrawingHFElement(Core.PartManagers.XmlPartManagerBase partManager, string idValue)
		{
			partManager.XmlWriteManager.WriteStartElement(legacyDrawingHF);

			string attrValue = idValue;
			partManager.XmlWriteManager.WriteAttribute("http://purl.oclc.org/ooxml/officeDocument/relationships/id", attrValue);
		}

		#endregion // WriteLegacyDrawingHFElement

		#region ReadMergeCellElement

		/// <summary>
		/// Reads the ref attribute of mergeCell, which stays null when absent.
		/// </summary>
		public static void ReadMergeCellElement(Core.PartManagers.XmlPartManagerBase partManager, out string refValue)
		{
			refValue = null;

			foreach (Core.AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				Core.QualifiedNameInfo attrName = attrValue.AttributeName;
				string attrQualifiedName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
				if (attrQualifiedName == ref_Attribute)
				{
					refValue = attrValue.Value;
				}
			}
		}

		#endregion // ReadMergeCellElement

		#region WriteMergeCellElement

		/// <summary>
		/// Opens mergeCell and always writes ref; the caller closes it.
		/// </summary>
		public static void WriteMergeCellElement(Core.PartManagers.XmlPartManagerBase partManager, string refValue)
		{
			partManager.XmlWriteManager.WriteStartElement(mergeCell);

			string attrValue = refValue;
			partManager.XmlWriteManager.WriteAttribute(ref_Attribute, attrValue);
		}

		#endregion // WriteMergeCellElement

		#region ReadMergeCellsElement

		/// <summary>
		/// The count stays null when absent. A value that is not a valid uint makes UInt32.Parse
		/// throw.
		/// </summary>
		public static void ReadMergeCellsElement(Core.PartManagers.XmlPartManagerBase partManager, out uint? countValue)
		{
			countValue = null;

			foreach (Core.AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				Core.QualifiedNameInfo attrName = attrValue.AttributeName;
				string attrQualifiedName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
				if (attrQualifiedName == count_Attribute)
				{
					countValue = UInt32.Parse(attrValue.Value, System.Globalization.CultureInfo.InvariantCulture);
				}
			}
		}

		#endregion // ReadMergeCellsElement

		#region WriteMergeCellsElement

		/// <summary>
		/// Writes count only when given, as an invariant-culture integer; for example, 3 becomes
		/// "3".
		/// </summary>
		public static void WriteMergeCellsElement(Core.PartManagers.XmlPartManagerBase partManager, uint? countValue = null)
		{
			partManager.XmlWriteManager.WriteStartElement(mergeCells);

			if (countValue != null)
			{
				string attrValue = countValue.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(count_Attribute, attrValue);
			}
		}

		#endregion // WriteMergeCellsElement
		
		#region ReadNameElement

		/// <summary>
		/// Reads val from a name element, which stays null when absent.
		/// </summary>
		public static void ReadNameElement(Core.PartManagers.XmlPartManagerBase partManager, out string valValue)
		{
			valValue = null;

			foreach (Core.AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				Core.QualifiedNameInfo attrName = attrValue.AttributeName;
				string attrQualifiedName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
				if (attrQualifiedName == val_Attribute)
				{
					valValue = attrValue.Value;
				}
			}
		}

		#endregion // ReadNameElement

		#region WriteNameElement

		/// <summary>
		/// Opens name and always writes val; the caller closes it.
		/// </summary>
		public static void WriteNameElement(Core.PartManagers.XmlPartManagerBase partManager, string valValue)
		{
			partManager.XmlWriteManager.WriteStartElement(name);

			string attrValue = valValue;
			partManager.XmlWriteManager.WriteAttribute(val_Attribute, attrValue);
		}

		#endregion // WriteNameElement
		
		#region ReadNumFmtElement

		/// <summary>
		/// numFmtId falls back to 0 when absent, and formatCode to null. A non-numeric id makes
		/// UInt32.Parse throw.
		/// </summary>
		public static void ReadNumFmtElement(Core.PartManagers.XmlPartManagerBase partManager, out uint numFmtIdValue, out string formatCodeValue)
		{
			numFmtIdValue = 0;
			formatCodeValue = null;

			foreach (Core.AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				Core.QualifiedNameInfo attrName = attrValue.AttributeName;
				switch (attrName.GetStrictQualifiedName(partManager.DocumentManager))
				{
					case numFmtId_Attribute:
						numFmtIdValue = UInt32.Parse(attrValue.Value, System.Globalization.CultureInfo.InvariantCulture);
						break;
					case formatCode_Attribute:
						formatCodeValue = attrValue.Value;
						break;
				}
			}
		}

		#endregion // ReadNumFmtElement

		#region WriteNumFmtElement

		/// <summary>
		/// Both attributes are always written, the id first; the element is left open.
		/// </summary>
		public static void WriteNumFmtElement(Core.PartManagers.XmlPartManagerBase partManager, uint numFmtIdValue, string formatCodeValue)
		{
			partManager.XmlWriteManager.WriteStartElement(numFmt);

			string attrValue = numFmtIdValue.ToString(System.Globalization.CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(numFmtId_Attribute, attrValue);

			attrValue = formatCodeValue;
			partManager.XmlWriteManager.WriteAttribute(formatCode_Attribute, attrValue);
		}

		#endregion // WriteNumFmtElement
		
		#region ReadNumFmtsElement

		/// <summary>
		/// Works the same way as ReadMergeCellsElement, but for numFmts.
		/// </summary>
		public static void ReadNumFmtsElement(Core.PartManagers.XmlPartManagerBase partManager, out uint? countValue)
		{
			countValue = null;

			foreach (Core.AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				Core.QualifiedNameInfo attrName = attrValue.AttributeName;
				string attrQualifiedName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
				if (attrQualifiedName == count_Attribute)
				{
					countValue = UInt32.Parse(attrValue.Value, System.Globalization.CultureInfo.InvariantCulture);
				}
			}
		}

		#endregion // ReadNumFmtsElement

		#region WriteNumFmtsElement

		/// <summary>
		/// Opens numFmts and writes count only when it is non-null.
		/// </summary>
		public static void WriteNumFmtsElement(Core.PartManagers.XmlPartManagerBase partManager, uint? countValue = null)
		{
			partManager.XmlWriteManager.WriteStartElement(numFmts);

			if (countValue != null)
			{
				string attrValue = countValue.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(count_Attribute, attrValue);
			}
		}

		#endregion // WriteNumFmtsElement

		#region ReadOddFooterElement

		/// <summary>
		/// The footer text is the element's content, read through ReadXmlStringElement with
		/// PreserveSpaceMode.None.
		/// </summary>
		public static void ReadOddFooterElement(Core.PartManagers.XmlPartManagerBase partManager, out string value)
		{
			ReadXmlStringElement(partManager, oddFooter, out value, PreserveSpaceMode.None);
		}

		#endregion // ReadOddFooterElement

		#region WriteOddFooterElement

		/// <summary>
		/// Writes oddFooter text content through WriteXmlStringElement, with null passed for its
		/// prefix and its other optional argument.
		/// </summary>
		public static void WriteOddFooterElement(Core.PartManagers.XmlPartManagerBase partManager, string value)
		{
			WriteXmlStringElement(partManager, oddFooter, null, value, null, PreserveSpaceMode.None);
		}

		#endregion // WriteOddFooterElement

		#region ReadOddHeaderElement

		/// <summary>
		/// Reads oddHeader text in the same way as ReadOddFooterElement.
		/// </summary>
		public static void ReadOddHeaderElement(Core.PartManagers.XmlPartManagerBase partManager, out string value)
		{
			ReadXmlStringElement(partManager, oddHeader, out value, PreserveSpaceMode.None);
		}

		#endregion // ReadOddHeaderElement

		#region WriteOddHeaderElement

		/// <summary>
		/// Writes oddHeader text in the same way as WriteOddFooterElement.
		/// </summary>
		public static void WriteOddHeaderElement(Core.PartManagers.XmlPartManagerBase partManager, string value)
		{
			WriteXmlStringElement(partManager, oddHeader, null, value, null, PreserveSpaceMode.None);
		}

		#endregion // WriteOddHeaderElement
		
		#region ReadOleItemElement

		/// <summary>
		/// Reads oleItem. The name starts as null and the three flags as false, and each stays that
		/// way when its attribute is absent.
		/// </summary>
		public static void ReadOleItemElement(
			Core.PartManagers.XmlPartManagerBase partManager
			, out string nameValue
			, out bool iconValue
			, out bool adviseValue
			, out bool preferPicValue
			)
		{
			nameValue = null;
			iconValue = false;
			adviseValue = false;
			preferPicValue = false;

			foreach (Core.AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				Core.QualifiedNameInfo attrName = attrValue.AttributeName;
				switch (attrName.GetStrictQualifiedName(partManager.DocumentManager))
				{
					case name_Attribute:
						nameValue = attrValue.Value;
						break;
					case icon_Attribute:
						iconValue = Core.ST_OnOff.ParseBool(attrValue.Value);
						break;
					case advise_Attribute:
						adviseValue = Core.ST_OnOff.ParseBool(attrValue.Value);
						break;
					case preferPic_Attribute:
						preferPicValue = Core.ST_OnOff.ParseBool(attrValue.Value);
						break;
				}
			}
		}

		#endregion // ReadOleItemElement

		#region WriteOleItemElement

		/// <summary>
		/// Opens oleItem. The name is always passed to WriteAttribute, while each flag is written
		/// only when true. The element is left open.
		/// </summary>
		public static void WriteOleItemElement(
			Core.PartManagers.XmlPartManagerBase partManager
			, string nameValue = null
			, bool iconValue = false
			, bool adviseValue = false
			, bool preferPicValue = false
			)
		{
			partManager.XmlWriteManager.WriteStartElement(oleItem);

			string attrValue = nameValue;
			partManager.XmlWriteManager.WriteAttribute(name_Attribute, attrValue);

			if (iconValue != false)
			{
				attrValue = Core.ST_OnOff.ToString(iconValue);
				partManager.XmlWriteManager.WriteAttribute(icon_Attribute, attrValue);
			}

			if (adviseValue != false)
			{
				attrValue = Core.ST_OnOff.ToString(adviseValue);
				partManager.XmlWriteManager.WriteAttribute(advise_Attribute, attrValue);
			}

			if (preferPicValue != false)
			{
				attrValue = Core.ST_OnOff.ToString(preferPicValue);
				partManager.XmlWriteManager.WriteAttribute(preferPic_Attribute, attrValue);
			}
		}

		#endregion // WriteOleItemElement
		
		#region ReadOleItemsElement

		/// <summary>
		/// This is DEBUG-only: calls are dropped without DEBUG, and the empty switch reads no
		/// attribute.
		/// </summary>
		[Conditional("DEBUG")]
		public static void ReadOleItemsElement(Core.PartManagers.XmlPartManagerBase partManager)
		{
			foreach (Core.AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				Core.QualifiedNameInfo attrName = attrValue.AttributeName;
				switch (attrName.GetStrictQualifiedName(partManager.DocumentManager))
				{
				}
			}
		}

		#endregion // ReadOleItemsElement
		
		#endregion // Methods
	}

	#endregion // SpreadsheetMLMain
}
