/*
 * Carries one ignored-error entry: a cell-range list (sqref) and nine optional on/off flags named
 * after error kinds. The static Read walks the current element's attributes and returns each value
 * through an out parameter. The static Write opens an element and emits only the attributes that
 * have values. The caller moves values between these methods and the instance properties. The
 * flags are nullable so that an attribute missing from the XML stays distinguishable from an
 * explicit false.
 */
using System;
using System.IO.Compression;
using System.Xml.Serialization;

using DocumentTypesCore = Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using DocumentTypesPartManagers = Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using DocumentTypesNamespaces = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
	 internal class CT_IgnoredError
		{
			/// <summary>
			/// All nine defaults are false, but Read does not apply them: an absent flag comes back
			/// null, so code that needs a plain bool must fall back to these constants itself.
			/// </summary>
			internal const bool DefaultCalculatedColumn = false;
	internal const bool DefaultListDataValidation = false;
	internal const bool DefaultEmptyCellReference = false;
	internal const bool DefaultUnlockedFormula = false;
	internal const bool DefaultFormulaRange = false;
	internal const bool DefaultFormula = false;
	internal const bool DefaultNumberStoredAsText = false;
	internal const bool DefaultTwoDigitTextYear = false;
	internal const bool DefaultEvalError = false;
	
/// <summary>
/// Null until assigned; Write skips the sqref attribute when the value passed to it is null.
/// </summary>
private ST_Sqref sqrefField;

/// <summary>
/// Each nullable flag field below backs the property of the same name; null means no value was
/// given.
/// </summary>
private System.Nullable<bool> evalErrorField;

private System.Nullable<bool> twoDigitTextYearField;

private System.Nullable<bool> numberStoredAsTextField;

private System.Nullable<bool> formulaField;

private System.Nullable<bool> formulaRangeField;

private System.Nullable<bool> unlockedFormulaField;

private System.Nullable<bool> emptyCellReferenceField;

private System.Nullable<bool> listDataValidationField;

private System.Nullable<bool> calculatedColumnField;

/// <summary>
/// The constructor sets nothing, so every flag and Sqref start out null.
/// </summary>
public CT_IgnoredError()
			{
			}
		
							public ST_Sqref Sqref
							{
								get
								{
									return this.sqrefField;
								}
								set
								{
									this.sqrefField = value;
								}
							}
						
							public System.Nullable<bool> EvalError
							{
								get
								{
									return this.evalErrorField;
								}
								set
								{
									this.evalErrorField = value;
								}
							}
						
							public System.Nullable<bool> TwoDigitTextYear
							{
								get
								{
									return this.twoDigitTextYearField;
								}
								set
								{
									this.twoDigitTextYearField = value;
								}
							}
						
							public System.Nullable<bool> NumberStoredAsText
							{
								get
								{
									return this.numberStoredAsTextField;
								}
								set
								{
									this.numberStoredAsTextField = value;
								}
							}
						
							public System.Nullable<bool> Formula
							{
								get
								{
									return this.formulaField;
								}
								set
								{
									this.formulaField = value;
								}
							}
						
							public System.Nullable<bool> FormulaRange
							{
								get
								{
									return this.formulaRangeField;
								}
								set
								{
									this.formulaRangeField = value;
								}
							}
						
							public System.Nullable<bool> UnlockedFormula
							{
								get
								{
									return this.unlockedFormulaField;
								}
								set
								{
									this.unlockedFormulaField = value;
								}
							}
						
							public System.Nullable<bool> EmptyCellReference
							{
								get
								{
									return this.emptyCellReferenceField;
								}
								set
								{
									this.emptyCellReferenceField = value;
								}
							}
						
							public System.Nullable<bool> ListDataValidation
							{
								get
								{
									return this.listDataValidationField;
								}
								set
								{
									this.listDataValidationField = value;
								}
							}
						
							public System.Nullable<bool> CalculatedColumn
							{
								get
								{
									return this.calculatedColumnField;
								}
								set
								{
									this.calculatedColumnField = value;
								}
							}
						
	internal static void Read(
	DocumentTypesPartManagers.XmlPartManagerBase partManager, out ST_Sqref sqref, out System.Nullable<bool> evalError, out System.Nullable<bool> twoDigitTextYear, out System.Nullable<bool> numberStoredAsText, out System.Nullable<bool> formula, out System.Nullable<bool> formulaRange, out System.Nullable<bool> unlockedFormula, out System.Nullable<bool> emptyCellReference, out System.Nullable<bool> listDataValidation, out System.Nullable<bool> calculatedColumn)
	{
		// Every out value starts null, so attributes absent from the element come back unset; C#
		// also requires each out parameter to be assigned before the method returns.
		sqref = null;
		evalError = default(System.Nullable<bool>);
		twoDigitTextYear = default(System.Nullable<bool>);
		numberStoredAsText = default(System.Nullable<bool>);
		formula = default(System.Nullable<bool>);
		formulaRange = default(System.Nullable<bool>);
		unlockedFormula = default(System.Nullable<bool>);
		emptyCellReference = default(System.Nullable<bool>);
		listDataValidation = default(System.Nullable<bool>);
		calculatedColumn = default(System.Nullable<bool>);
		
		// STAGE 2. PARSE THE ATTRIBUTES
		foreach (DocumentTypesCore.AttributeValue xmlRdrAttr in partManager.XmlReadManager.CurrentElementAttributes)
		{
			DocumentTypesCore.QualifiedNameInfo qualifiedNameInfo = xmlRdrAttr.AttributeName;
			// Matching is by exact, case-sensitive attribute name. Unknown attributes fall to the
			// default case and are skipped, and a repeated attribute overwrites the earlier value.
			switch (qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager))
			{
				case "sqref":
				// The whole attribute text is handed to ST_Sqref, which stores each list item as a
				// plain string.
				sqref = ST_Sqref.Parse(xmlRdrAttr.Value);
				break;

				case "evalError":
				// ST_OnOff.ParseBool converts the attribute text to a bool; the same conversion is
				// used for each of the nine flags.
				evalError = DocumentTypesCore.ST_OnOff.ParseBool(xmlRdrAttr.Value);
				break;

				case "twoDigitTextYear":
				twoDigitTextYear = DocumentTypesCore.ST_OnOff.ParseBool(xmlRdrAttr.Value);
				break;

				case "numberStoredAsText":
				numberStoredAsText = DocumentTypesCore.ST_OnOff.ParseBool(xmlRdrAttr.Value);
				break;

				case "formula":
				formula = DocumentTypesCore.ST_OnOff.ParseBool(xmlRdrAttr.Value);
				break;

				case "formulaRange":
				formulaRange = DocumentTypesCore.ST_OnOff.ParseBool(xmlRdrAttr.Value);
				break;

				case "unlockedFormula":
				unlockedFormula = DocumentTypesCore.ST_OnOff.ParseBool(xmlRdrAttr.Value);
				break;

				case "emptyCellReference":
				emptyCellReference = DocumentTypesCore.ST_OnOff.ParseBool(xmlRdrAttr.Value);
				break;

				case "listDataValidation":
				listDataValidation = DocumentTypesCore.ST_OnOff.ParseBool(xmlRdrAttr.Value);
				break;

				case "calculatedColumn":
				calculatedColumn = DocumentTypesCore.ST_OnOff.ParseBool(xmlRdrAttr.Value);
				break;

				default:
				break;
			}
		} 
	}
	
	/// <summary>
	/// The argument order here is alphabetical by attribute name and differs from Read's
	/// out-parameter order, with sqref last, so callers must line up arguments with care.
	/// </summary>
	internal static void Write( DocumentTypesPartManagers.XmlPartManagerBase partManager, string elementName, System.Nullable<bool> calculatedColumn, System.Nullable<bool> emptyCellReference, System.Nullable<bool> evalError, System.Nullable<bool> formula, System.Nullable<bool> formulaRange, System.Nullable<bool> listDataValidation, System.Nullable<bool> numberStoredAsText, System.Nullable<bool> twoDigitTextYear, System.Nullable<bool> unlockedFormula, ST_Sqref sqref )
	{
		// Only the start tag and attributes are written; content and the end tag are not written
		// here.
		partManager.XmlWriteManager.WriteStartElement(elementName);
		
		// STAGE 2. WRITE THE ELEMENTS' ATTRIBUTES
		string attributeValue = null;
		string qualifiedName = null;
		// Each flag is written only when it has a value, in alphabetical attribute order, so an
		// explicit false is still written while null is omitted.
		if (calculatedColumn.HasValue)
		{
			qualifiedName = "calculatedColumn";
			attributeValue = DocumentTypesCore.ST_OnOff.ToString(calculatedColumn.Value);
			partManager.XmlWriteManager.WriteAttribute(qualifiedName, attributeValue);
		}
		
		if (emptyCellReference.HasValue)
		{
			qualifiedName = "emptyCellReference";
			attributeValue = DocumentTypesCore.ST_OnOff.ToString(emptyCellReference.Value);
			partManager.XmlWriteManager.WriteAttribute(qualifiedName, attributeValue);
		}
		
		if (evalError.HasValue)
		{
			qualifiedName = "evalError";
			attributeValue = DocumentTypesCore.ST_OnOff.ToString(evalError.Value);
			partManager.XmlWriteManager.WriteAttribute(qualifiedName, attributeValue);
		}
		
		if (formula.HasValue)
		{
			qualifiedName = "formula";
			attributeValue = DocumentTypesCore.ST_OnOff.ToString(formula.Value);
			partManager.XmlWriteManager.WriteAttribute(qualifiedName, attributeValue);
		}
		
		if (formulaRange.HasValue)
		{
			qualifiedName = "formulaRange";
			attributeValue = DocumentTypesCore.ST_OnOff.ToString(formulaRange.Value);
			partManager.XmlWriteManager.WriteAttribute(qualifiedName, attributeValue);
		}
		
		if (listDataValidation.HasValue)
		{
			qualifiedName = "listDataValidation";
			attributeValue = DocumentTypesCore.ST_OnOff.ToString(listDataValidation.Value);
			partManager.XmlWriteManager.WriteAttribute(qualifiedName, attributeValue);
		}
		
		if (numberStoredAsText.HasValue)
		{
			qualifiedName = "numberStoredAsText";
			attributeValue = DocumentTypesCore.ST_OnOff.ToString(numberStoredAsText.Value);
			partManager.XmlWriteManager.WriteAttribute(qualifiedName, attributeValue);
		}
		
		if (twoDigitTextYear.HasValue)
		{
			qualifiedName = "twoDigitTextYear";
			attributeValue = DocumentTypesCore.ST_OnOff.ToString(twoDigitTextYear.Value);
			partManager.XmlWriteManager.WriteAttribute(qualifiedName, attributeValue);
		}
		
		if (unlockedFormula.HasValue)
		{
			qualifiedName = "unlockedFormula";
			attributeValue = DocumentTypesCore.ST_OnOff.ToString(unlockedFormula.Value);
			partManager.XmlWriteManager.WriteAttribute(qualifiedName, attributeValue);
		}
		
		// sqref is written last; ToXLSX joins its items with single spaces, so the items "A1" and
		// "C3:D5" become "A1 C3:D5".
		if (sqref != null)
		{
			qualifiedName = "sqref";
			attributeValue = sqref.ToXLSX();
			partManager.XmlWriteManager.WriteAttribute(qualifiedName, attributeValue);
		}
	}
public override string ToString()
{
	// Returns the runtime type name, CT_IgnoredError.
	Type type = this.GetType();
	if (type != null)
	{
		return type.Name;
	}
	return base.ToString();
}


}
}
