/*
 * Represents a pivot area: an optional references child and an extension list set through
 * SetProperty, plus attributes that locate the area (field, axis, fieldPosition, offset, type) and
 * on/off switches. The static Read parses the current element's attributes into out values,
 * starting from the class defaults. The static Write emits a start tag from arguments. Most
 * switches here are plain bools, so Write always emits them, while field, axis, fieldPosition and
 * offset appear only when set.
 */
using System;
using System.IO.Compression;
using System.Xml.Serialization;

using DocumentTypesCore = Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using DocumentTypesPartManagers = Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using DocumentTypesNamespaces = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using DocumentTypesMath = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NumericalExtensions;
using GeometryTypesDrawing = Infragistics.Reveal.Documents.Excel.Graphics.Types;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
	 internal class CT_PivotArea : Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty
		{
			/// <summary>
			/// Two defaults are true (Outline and DataOnly) and the rest are false. Read starts
			/// from these values but the constructor does not, so a new instance has DataOnly and
			/// Outline false until they are set.
			/// </summary>
			internal const bool DefaultCollapsedLevelsAreSubtotals = false;
	internal const bool DefaultOutline = true;
	internal const bool DefaultCacheIndex = false;
	internal const bool DefaultGrandCol = false;
	internal const bool DefaultGrandRow = false;
	internal const bool DefaultLabelOnly = false;
	internal const bool DefaultDataOnly = true;
	internal const ST_PivotAreaType DefaultType = ST_PivotAreaType.normal;
	
/// <summary>
/// Set by SetProperty when a references child arrives; null otherwise.
/// </summary>
private CT_PivotAreaReferences referencesField;

/// <summary>
/// Set by SetProperty for an extLst child; null if none was seen.
/// </summary>
private CT_ExtensionList extLstField;

/// <summary>
/// Nullable because the field attribute is optional; Write omits it when the value passed is null.
/// </summary>
private System.Nullable<int> fieldField;

/// <summary>
/// Not nullable: Write always emits a type attribute, even when it equals DefaultType.
/// </summary>
private ST_PivotAreaType typeField;

private bool dataOnlyField;

private bool labelOnlyField;

private bool grandRowField;

private bool grandColField;

private bool cacheIndexField;

private bool outlineField;

/// <summary>
/// Kept as raw text; Read does not parse it, and Write skips it when the value passed is null.
/// </summary>
private string offsetField;

private bool collapsedLevelsAreSubtotalsField;

private System.Nullable<ST_Axis> axisField;

private System.Nullable<uint> fieldPositionField;

/// <summary>
/// Fields keep their C# defaults here, not the Default constants: booleans are false, and nullables
/// and references are null.
/// </summary>
public CT_PivotArea()
			{
			}
		
							public CT_PivotAreaReferences References
							{
								get
								{
									return this.referencesField;
								}
								set
								{
									this.referencesField = value;
								}
							}
						
							public CT_ExtensionList ExtLst
							{
								get
								{
									return this.extLstField;
								}
								set
								{
									this.extLstField = value;
								}
							}
						
							public System.Nullable<int> Field
							{
								get
								{
									return this.fieldField;
								}
								set
								{
									this.fieldField = value;
								}
							}
						
							public ST_PivotAreaType Type
							{
								get
								{
									return this.typeField;
								}
								set
								{
									this.typeField = value;
								}
							}
						
							public bool DataOnly
							{
								get
								{
									return this.dataOnlyField;
								}
								set
								{
									this.dataOnlyField = value;
								}
							}
						
							public bool LabelOnly
							{
								get
								{
									return this.labelOnlyField;
								}
								set
								{
									this.labelOnlyField = value;
								}
							}
						
							public bool GrandRow
							{
								get
								{
									return this.grandRowField;
								}
								set
								{
									this.grandRowField = value;
								}
							}
						
							public bool GrandCol
							{
								get
								{
									return this.grandColField;
								}
								set
								{
									this.grandColField = value;
								}
							}
						
							public bool CacheIndex
							{
								get
								{
									return this.cacheIndexField;
								}
								set
								{
									this.cacheIndexField = value;
								}
							}
						
							public bool Outline
							{
								get
								{
									return this.outlineField;
								}
								set
								{
									this.outlineField = value;
								}
							}
						
							public string Offset
							{
								get
								{
									return this.offsetField;
								}
								set
								{
									this.offsetField = value;
								}
							}
						
							public bool CollapsedLevelsAreSubtotals
							{
								get
								{
									return this.collapsedLevelsAreSubtotalsField;
								}
								set
								{
									this.collapsedLevelsAreSubtotalsField = value;
								}
							}
						
							public System.Nullable<ST_Axis> Axis
							{
								get
								{
									return this.axisField;
								}
								set
								{
									this.axisField = value;
								}
							}
						
							public System.Nullable<uint> FieldPosition
							{
								get
								{
									return this.fieldPositionField;
								}
								set
								{
									this.fieldPositionField = value;
								}
							}
						
	/// <summary>
	/// The initial values match the Default constants, so an element that leaves these
	/// attributes out is read with their default values.
	/// </summary>
	internal static void Read(
	DocumentTypesPartManagers.XmlPartManagerBase partManager, out System.Nullable<int> field, out ST_PivotAreaType type, out bool dataOnly, out bool labelOnly, out bool grandRow, out bool grandCol, out bool cacheIndex, out bool outline, out string offset, out bool collapsedLevelsAreSubtotals, out System.Nullable<ST_Axis> axis, out System.Nullable<uint> fieldPosition)
	{
		// field, offset, axis and fieldPosition start null, marking them as absent unless the
		// element supplies them.
		field = default(System.Nullable<int>);
		type = DefaultType;
		dataOnly = DefaultDataOnly;
		labelOnly = false;
		grandRow = false;
		grandCol = false;
		cacheIndex = false;
		outline = DefaultOutline;
		offset = null;
		collapsedLevelsAreSubtotals = false;
		axis = default(System.Nullable<ST_Axis>);
		fieldPosition = default(System.Nullable<uint>);
		
		// STAGE 2. PARSE THE ATTRIBUTES
		foreach (DocumentTypesCore.AttributeValue xmlRdrAttr in partManager.XmlReadManager.CurrentElementAttributes)
		{
			DocumentTypesCore.QualifiedNameInfo qualifiedNameInfo = xmlRdrAttr.AttributeName;
			switch (qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager))
			{
				case "field":
				// int.Parse accepts negative values such as "-2", which fieldPosition's uint.Parse
				// would reject; both throw on non-numeric text.
				field = int.Parse(xmlRdrAttr.Value, System.Globalization.CultureInfo.InvariantCulture);
				break;

				case "type":
				// An absent type attribute leaves DefaultType (normal) in place; only a present
				// one reaches the enum parser.
				type = DocumentTypesNamespaces.XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_PivotAreaType>(xmlRdrAttr.Value, ST_PivotAreaType.none);
				break;

				case "dataOnly":
				// ParseBool replaces a starting default only when the attribute exists, so a
				// missing dataOnly stays true and a missing labelOnly stays false.
				dataOnly = DocumentTypesCore.ST_OnOff.ParseBool(xmlRdrAttr.Value);
				break;

				case "labelOnly":
				labelOnly = DocumentTypesCore.ST_OnOff.ParseBool(xmlRdrAttr.Value);
				break;

				case "grandRow":
				grandRow = DocumentTypesCore.ST_OnOff.ParseBool(xmlRdrAttr.Value);
				break;

				case "grandCol":
				grandCol = DocumentTypesCore.ST_OnOff.ParseBool(xmlRdrAttr.Value);
				break;

				case "cacheIndex":
				cacheIndex = DocumentTypesCore.ST_OnOff.ParseBool(xmlRdrAttr.Value);
				break;

				case "outline":
				outline = DocumentTypesCore.ST_OnOff.ParseBool(xmlRdrAttr.Value);
				break;

				case "offset":
				offset = xmlRdrAttr.Value;
				break;

				case "collapsedLevelsAreSubtotals":
				collapsedLevelsAreSubtotals = DocumentTypesCore.ST_OnOff.ParseBool(xmlRdrAttr.Value);
				break;

				case "axis":
				// axis stays null unless the attribute is present, unlike type, which always ends
				// with a value.
				axis = DocumentTypesNamespaces.XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_Axis>(xmlRdrAttr.Value, ST_Axis.axisRow);
				break;

				case "fieldPosition":
				// uint.Parse throws on negative or non-numeric text, for example "-1".
				fieldPosition = uint.Parse(xmlRdrAttr.Value, System.Globalization.CultureInfo.InvariantCulture);
				break;

				default:
				break;
			}
		} 
	}
	
	/// <summary>
	/// The parameters follow alphabetical attribute names rather than Read's order, and every bool
	/// is required, so the caller supplies a value for each switch.
	/// </summary>
	internal static void Write( DocumentTypesPartManagers.XmlPartManagerBase partManager, string elementName, System.Nullable<ST_Axis> axis, System.Nullable<int> field, System.Nullable<uint> fieldPosition, bool cacheIndex, bool collapsedLevelsAreSubtotals, bool dataOnly, bool grandCol, bool grandRow, bool labelOnly, string offset, bool outline, ST_PivotAreaType type )
	{
		partManager.XmlWriteManager.WriteStartElement(elementName);
		
		// STAGE 2. WRITE THE ELEMENTS' ATTRIBUTES
		string attributeValue = null;
		string qualifiedName = null;
		// Nullable and reference values are written only when set; the six bool switches below are
		// written unconditionally.
		if (axis.HasValue)
		{
			qualifiedName = "axis";
			attributeValue = DocumentTypesNamespaces.XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_Axis>(axis.Value);
			partManager.XmlWriteManager.WriteAttribute(qualifiedName, attributeValue);
		}
		
		if (field.HasValue)
		{
			qualifiedName = "field";
			attributeValue = field.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(qualifiedName, attributeValue);
		}
		
		if (fieldPosition.HasValue)
		{
			qualifiedName = "fieldPosition";
			attributeValue = fieldPosition.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(qualifiedName, attributeValue);
		}
		
		// These attributes are emitted even when they equal their defaults; for instance, a
		// cacheIndex of false is still written.
		qualifiedName = "cacheIndex";
		attributeValue = DocumentTypesCore.ST_OnOff.ToString(cacheIndex);
		partManager.XmlWriteManager.WriteAttribute(qualifiedName, attributeValue);
		qualifiedName = "collapsedLevelsAreSubtotals";
		attributeValue = DocumentTypesCore.ST_OnOff.ToString(collapsedLevelsAreSubtotals);
		partManager.XmlWriteManager.WriteAttribute(qualifiedName, attributeValue);
		qualifiedName = "dataOnly";
		attributeValue = DocumentTypesCore.ST_OnOff.ToString(dataOnly);
		partManager.XmlWriteManager.WriteAttribute(qualifiedName, attributeValue);
		qualifiedName = "grandCol";
		attributeValue = DocumentTypesCore.ST_OnOff.ToString(grandCol);
		partManager.XmlWriteManager.WriteAttribute(qualifiedName, attributeValue);
		qualifiedName = "grandRow";
		attributeValue = DocumentTypesCore.ST_OnOff.ToString(grandRow);
		partManager.XmlWriteManager.WriteAttribute(qualifiedName, attributeValue);
		qualifiedName = "labelOnly";
		attributeValue = DocumentTypesCore.ST_OnOff.ToString(labelOnly);
		partManager.XmlWriteManager.WriteAttribute(qualifiedName, attributeValue);
		
		if (offset != null)
		{
			qualifiedName = "offset";
			attributeValue = offset;
			partManager.XmlWriteManager.WriteAttribute(qualifiedName, attributeValue);
		}
		
		// outline and type come after offset, continuing the alphabetical attribute order, and
		// both are always written.
		qualifiedName = "outline";
		attributeValue = DocumentTypesCore.ST_OnOff.ToString(outline);
		partManager.XmlWriteManager.WriteAttribute(qualifiedName, attributeValue);
		qualifiedName = "type";
		attributeValue = DocumentTypesNamespaces.XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_PivotAreaType>(type);
		partManager.XmlWriteManager.WriteAttribute(qualifiedName, attributeValue);
	}
	
		public void SetProperty(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, object value)
		{
			
switch (propId)
{
	case DocumentTypesCore.ElementPropertyIds.extLst:
	// The as cast yields null for a value of another type. A second extLst replaces the first, and
	// a second references child does the same below.
	this.ExtLst = value as CT_ExtensionList;
	break;

	case DocumentTypesCore.ElementPropertyIds.references:
	this.References = value as CT_PivotAreaReferences;
	break;

	default:
	break;
}
}
public override string ToString()
{
	// Returns the runtime type name, CT_PivotArea.
	Type type = this.GetType();
	if (type != null)
	{
		return type.Name;
	}
	return base.ToString();
}


}
}
