/*
 * Carries the nine on/off error-suppression flags and the range reference of an ignored-error
 * element, and converts the flags to and from XML attributes. Read walks the current element's
 * attributes once and routes each known name through a switch to the matching out parameter. Any
 * name it does not recognise leaves its output null. Write starts an element and emits one
 * attribute per flag that has a value, in a fixed alphabetical order. Neither method reads or sets
 * the instance properties, and the Sqref range is handled by neither of them.
 */
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    /// <summary>
    ///<para>XML Path = '{SML-2006-3412EXT}ext/{SML-2006-2881MAIN}ignoredErrors/{SML-2006-2881MAIN}ignoredError'</para>
    /// </summary>
    internal class CT_IgnoredError_SML2009
    {

        /// <summary>
        /// All nine Default constants equal false. Read does not apply them, so an absent attribute
        /// comes back null rather than false. Code that needs the effective value can combine the
        /// two, for example EvalError ?? DefaultEvalError.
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
        /// Range reference the flags apply to; neither Read nor Write has any attribute handling
        /// for it.
        /// </summary>
        private Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Excel2006.CT_Sqref sqrefField;

        /// <summary>
        /// Each flag is nullable so that an absent attribute (null) stays distinct from an explicit
        /// false. Write skips null flags but still writes a false one.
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

        public CT_IgnoredError_SML2009()
        {
        }

        public Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Excel2006.CT_Sqref Sqref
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

        /// <summary>
        /// The properties are plain pass-throughs with no validation. Setting one to null marks
        /// that flag as absent.
        /// </summary>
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

		#region Serializtion-specific Code

		/// <summary>
		/// The out parameters follow the property order, which differs from Write's parameter
		/// order. Check the argument lists when forwarding values between the two methods.
		/// </summary>
		internal static void Read(Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out System.Nullable<bool> evalError, out System.Nullable<bool> twoDigitTextYear, out System.Nullable<bool> numberStoredAsText, out System.Nullable<bool> formula, out System.Nullable<bool> formulaRange, out System.Nullable<bool> unlockedFormula, out System.Nullable<bool> emptyCellReference, out System.Nullable<bool> listDataValidation, out System.Nullable<bool> calculatedColumn)
		{
			// Every output is set to null first, because an out parameter must be assigned on
			// every path and any attribute missing from the element should read as absent.
			evalError = default(System.Nullable<bool>);
			twoDigitTextYear = default(System.Nullable<bool>);
			numberStoredAsText = default(System.Nullable<bool>);
			formula = default(System.Nullable<bool>);
			formulaRange = default(System.Nullable<bool>);
			unlockedFormula = default(System.Nullable<bool>);
			emptyCellReference = default(System.Nullable<bool>);
			listDataValidation = default(System.Nullable<bool>);
			calculatedColumn = default(System.Nullable<bool>);
			foreach (Documents.OfficeOpenXml.Core.AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				Documents.OfficeOpenXml.Core.QualifiedNameInfo name_ = attributeValue.AttributeName;
				// The switch compares names ordinally and case-sensitively against plain local
				// names. Unknown names fall through with no effect, and a repeated attribute
				// overwrites the earlier value, so the last one wins.
				switch (name_.GetStrictQualifiedName(partManager.DocumentManager))
				{
					// Each case converts the attribute text with ST_OnOff.ParseBool and stores the
					// result in the out parameter of the same name.
					case "evalError":  
						evalError = Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(attributeValue.Value);
						break;
					case "twoDigitTextYear":  
						twoDigitTextYear = Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(attributeValue.Value);
						break;
					case "numberStoredAsText":  
						numberStoredAsText = Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(attributeValue.Value);
						break;
					case "formula":  
						formula = Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(attributeValue.Value);
						break;
					case "formulaRange":  
						formulaRange = Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(attributeValue.Value);
						break;
					case "unlockedFormula":  
						unlockedFormula = Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(attributeValue.Value);
						break;
					case "emptyCellReference":  
						emptyCellReference = Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(attributeValue.Value);
						break;
					case "listDataValidation":  
						listDataValidation = Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(attributeValue.Value);
						break;
					case "calculatedColumn":  
						calculatedColumn = Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(attributeValue.Value);
						break;
				}
			}
		}

		/// <summary>
		/// All flags default to null, so a caller can name only the ones it sets. For example,
		/// Write(pm, "ignoredError", numberStoredAsText: true) starts the element and writes just
		/// numberStoredAsText, with whatever text ST_OnOff.ToString(true) produces.
		/// </summary>
		internal static void Write(Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, System.Nullable<bool> calculatedColumn = default, System.Nullable<bool> emptyCellReference = default, System.Nullable<bool> evalError = default, System.Nullable<bool> formula = default, System.Nullable<bool> formulaRange = default, System.Nullable<bool> listDataValidation = default, System.Nullable<bool> numberStoredAsText = default, System.Nullable<bool> twoDigitTextYear = default, System.Nullable<bool> unlockedFormula = default)
		{
			// The element is started and not ended in this method.
			partManager.XmlWriteManager.WriteStartElement(elementName, null);
			// These two locals are reused for each attribute and only carry values into
			// WriteAttribute.
			string stringValue = null;
			string xmlName = null;
			// Attributes are written in alphabetical order of their names, whatever the argument
			// order. A null flag is skipped, while an explicit false is still written.
			if (calculatedColumn.HasValue == true)
			{
				xmlName = "calculatedColumn";
				stringValue = Documents.OfficeOpenXml.Core.ST_OnOff.ToString(calculatedColumn.Value);
				partManager.XmlWriteManager.WriteAttribute(xmlName, stringValue);
			}
			if (emptyCellReference.HasValue == true)
			{
				xmlName = "emptyCellReference";
				stringValue = Documents.OfficeOpenXml.Core.ST_OnOff.ToString(emptyCellReference.Value);
				partManager.XmlWriteManager.WriteAttribute(xmlName, stringValue);
			}
			if (evalError.HasValue == true)
			{
				xmlName = "evalError";
				stringValue = Documents.OfficeOpenXml.Core.ST_OnOff.ToString(evalError.Value);
				partManager.XmlWriteManager.WriteAttribute(xmlName, stringValue);
			}
			if (formula.HasValue == true)
			{
				xmlName = "formula";
				stringValue = Documents.OfficeOpenXml.Core.ST_OnOff.ToString(formula.Value);
				partManager.XmlWriteManager.WriteAttribute(xmlName, stringValue);
			}
			if (formulaRange.HasValue == true)
			{
				xmlName = "formulaRange";
				stringValue = Documents.OfficeOpenXml.Core.ST_OnOff.ToString(formulaRange.Value);
				partManager.XmlWriteManager.WriteAttribute(xmlName, stringValue);
			}
			if (listDataValidation.HasValue == true)
			{
				xmlName = "listDataValidation";
				stringValue = Documents.OfficeOpenXml.Core.ST_OnOff.ToString(listDataValidation.Value);
				partManager.XmlWriteManager.WriteAttribute(xmlName, stringValue);
			}
			if (numberStoredAsText.HasValue == true)
			{
				xmlName = "numberStoredAsText";
				stringValue = Documents.OfficeOpenXml.Core.ST_OnOff.ToString(numberStoredAsText.Value);
				partManager.XmlWriteManager.WriteAttribute(xmlName, stringValue);
			}
			if (twoDigitTextYear.HasValue == true)
			{
				xmlName = "twoDigitTextYear";
				stringValue = Documents.OfficeOpenXml.Core.ST_OnOff.ToString(twoDigitTextYear.Value);
				partManager.XmlWriteManager.WriteAttribute(xmlName, stringValue);
			}
			if (unlockedFormula.HasValue == true)
			{
				xmlName = "unlockedFormula";
				stringValue = Documents.OfficeOpenXml.Core.ST_OnOff.ToString(unlockedFormula.Value);
				partManager.XmlWriteManager.WriteAttribute(xmlName, stringValue);
			}
		}

		#endregion  //Serializtion-specific Code
	}

}
