/*
 * Holds one data-validation rule of the 2009 spreadsheet extension schema and converts its
 * attributes to and from XML. Read takes the attributes of the element the read manager is
 * positioned on and returns them through out parameters, leaving absent ones null. Write opens an
 * element under a caller-chosen name and emits only the non-null attributes it is given. Both
 * methods are static and work on arguments rather than on an instance, so the caller fills or
 * consumes the properties. Neither method handles the formulas or sqref, and Write leaves the
 * element open.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Excel2006;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    #region CT_DataValidation_SML2009

    internal class CT_DataValidation_SML2009
    {
        /// <summary>
        /// Read and Write never substitute these values: an absent flag stays null on read and is
        /// omitted on write.
        /// </summary>
        internal const bool DefaultShowErrorMessage = false;
        internal const bool DefaultShowInputMessage = false;
        internal const bool DefaultShowDropDown = false;
        internal const bool DefaultAllowBlank = false;

        #region Member Variables

        /// <summary>
        /// First and second formulas of the rule; Read does not set them and Write does not write
        /// them.
        /// </summary>
        private CT_DataValidationFormula formula1Field;

        private CT_DataValidationFormula formula2Field;

        /// <summary>
        /// Cell ranges the rule applies to; like the formulas, they lie outside the attribute
        /// handling of Read and Write.
        /// </summary>
        private CT_Sqref sqrefField;

        /// <summary>
        /// Each nullable field uses null for an absent attribute, which matches what Read returns
        /// and what Write skips.
        /// </summary>
        private System.Nullable<ST_DataValidationType> typeField;

        private System.Nullable<ST_DataValidationErrorStyle> errorStyleField;

        private System.Nullable<ST_DataValidationImeMode> imeModeField;

        private System.Nullable<ST_DataValidationOperator> operatorField;

        private System.Nullable<bool> allowBlankField;

        private System.Nullable<bool> showDropDownField;

        private System.Nullable<bool> showInputMessageField;

        private System.Nullable<bool> showErrorMessageField;

        /// <summary>
        /// Message texts are kept exactly as given. An empty string is a real value, distinct from
        /// null, and Write emits it as an empty attribute.
        /// </summary>
        private string errorTitleField;

        private string errorField;

        private string promptTitleField;

        private string promptField;

        #endregion // Member Variables

        #region Constructor

        public CT_DataValidation_SML2009()
        {
        }

        #endregion // Constructor

        #region Properties

        #region Formula1
        public CT_DataValidationFormula Formula1
        {
            get
            {
                return this.formula1Field;
            }
            set
            {
                this.formula1Field = value;
            }
        }
        #endregion //Formula1

        #region Formula2
        public CT_DataValidationFormula Formula2
        {
            get
            {
                return this.formula2Field;
            }
            set
            {
                this.formula2Field = value;
            }
        }
        #endregion //Formula2

        #region Sqref
        public CT_Sqref Sqref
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
        #endregion //Sqref

        #region Type
        public System.Nullable<ST_DataValidationType> Type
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
        #endregion //Type

        #region ErrorStyle
        public System.Nullable<ST_DataValidationErrorStyle> ErrorStyle
        {
            get
            {
                return this.errorStyleField;
            }
            set
            {
                this.errorStyleField = value;
            }
        }
        #endregion //ErrorStyle

        #region ImeMode
        public System.Nullable<ST_DataValidationImeMode> ImeMode
        {
            get
            {
                return this.imeModeField;
            }
            set
            {
                this.imeModeField = value;
            }
        }
        #endregion //ImeMode

        #region Operator
        public System.Nullable<ST_DataValidationOperator> Operator
        {
            get
            {
                return this.operatorField;
            }
            set
            {
                this.operatorField = value;
            }
        }
        #endregion //Operator

        #region AllowBlank
        public System.Nullable<bool> AllowBlank
        {
            get
            {
                return this.allowBlankField;
            }
            set
            {
                this.allowBlankField = value;
            }
        }
        #endregion //AllowBlank

        #region ShowDropDown
        public System.Nullable<bool> ShowDropDown
        {
            get
            {
                return this.showDropDownField;
            }
            set
            {
                this.showDropDownField = value;
            }
        }
        #endregion //ShowDropDown

        #region ShowInputMessage
        public System.Nullable<bool> ShowInputMessage
        {
            get
            {
                return this.showInputMessageField;
            }
            set
            {
                this.showInputMessageField = value;
            }
        }
        #endregion //ShowInputMessage

        #region ShowErrorMessage
        public System.Nullable<bool> ShowErrorMessage
        {
            get
            {
                return this.showErrorMessageField;
            }
            set
            {
                this.showErrorMessageField = value;
            }
        }
        #endregion //ShowErrorMessage

        #region ErrorTitle
        public string ErrorTitle
        {
            get
            {
                return this.errorTitleField;
            }
            set
            {
                this.errorTitleField = value;
            }
        }
        #endregion //ErrorTitle

        #region Error
        public string Error
        {
            get
            {
                return this.errorField;
            }
            set
            {
                this.errorField = value;
            }
        }
        #endregion //Error

        #region PromptTitle
        public string PromptTitle
        {
            get
            {
                return this.promptTitleField;
            }
            set
            {
                this.promptTitleField = value;
            }
        }
        #endregion //PromptTitle

        #region Prompt
        public string Prompt
        {
            get
            {
                return this.promptField;
            }
            set
            {
                this.promptField = value;
            }
        }
        #endregion //Prompt
        #endregion //Properties

        #region Methods

        #region Read
        /// <summary>
        /// Scans the current element's attributes once and maps each known name to its out
        /// parameter, so the attributes may come in any order.
        /// </summary>
        internal static void Read(XmlPartManagerBase partManager,
         out Nullable<ST_DataValidationType> type,
         out Nullable<ST_DataValidationErrorStyle> errorStyle,
         out Nullable<ST_DataValidationImeMode> imeMode,
         out Nullable<ST_DataValidationOperator> @operator,
         out Nullable<bool> allowBlank,
         out Nullable<bool> showDropDown,
         out Nullable<bool> showInputMessage,
         out Nullable<bool> showErrorMessage,
         out string errorTitle,
         out string error,
         out string promptTitle,
         out string prompt)
        {
            // C# requires every out parameter to be assigned. Setting all of them to null first
            // also means any attribute missing from the element comes back null. For example, an
            // element with only type and operator leaves the other ten outputs null.
            type = null;
            errorStyle = null;
            imeMode = null;
            @operator = null;
            allowBlank = null;
            showDropDown = null;
            showInputMessage = null;
            showErrorMessage = null;
            errorTitle = null;
            error = null;
            promptTitle = null;
            prompt = null;

            foreach (var attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attrName = attr.AttributeName;

                // The switch compares the name returned by GetStrictQualifiedName with the plain
                // names below. A name that matches none of them falls to default and is ignored.
                switch (attrName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case "type":
                    {
                        // Passes the enum's default value as the second argument to the parser,
                        // the same pattern used for errorStyle, imeMode and operator.
                        type = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_DataValidationType>(attr.Value, default(ST_DataValidationType));
                        break;
                    }
                    case "errorStyle":
                    {
                        errorStyle = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_DataValidationErrorStyle>(attr.Value, default(ST_DataValidationErrorStyle));
                        break;
                    }
                    case "imeMode":
                    {
                        imeMode = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_DataValidationImeMode>(attr.Value, default(ST_DataValidationImeMode));
                        break;
                    }
                    case "operator":
                    {
                        @operator = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_DataValidationOperator>(attr.Value, default(ST_DataValidationOperator));
                        break;
                    }
                    case "allowBlank":
                    {
                        // The four flags go through ST_OnOff.ParseBool. Write converts them back
                        // with ST_OnOff.ToString, so one helper pair handles both directions.
                        allowBlank = ST_OnOff.ParseBool(attr.Value);
                        break;
                    }
                    case "showDropDown":
                    {
                        showDropDown = ST_OnOff.ParseBool(attr.Value);
                        break;
                    }
                    case "showInputMessage":
                    {
                        showInputMessage = ST_OnOff.ParseBool(attr.Value);
                        break;
                    }
                    case "showErrorMessage":
                    {
                        showErrorMessage = ST_OnOff.ParseBool(attr.Value);
                        break;
                    }
                    case "errorTitle":
                    {
                        // Text attributes are stored unchanged, with no trimming or conversion.
                        errorTitle = attr.Value;
                        break;
                    }
                    case "error":
                    {
                        error = attr.Value;
                        break;
                    }
                    case "promptTitle":
                    {
                        promptTitle = attr.Value;
                        break;
                    }
                    case "prompt":
                    {
                        prompt = attr.Value;
                        break;
                    }
                    // Unrecognised attributes are skipped, so extra attributes do not stop the
                    // read.
                    default:
                        break;
                }
            }
        }
        #endregion //Read

        #region Write
        /// <summary>
        /// Every attribute is an optional parameter that defaults to null, so callers pass only
        /// what they have, usually by name, e.g. Write(pm, name, type: t, allowBlank: true). The
        /// output order is fixed, operator first and then the rest alphabetically, whatever order
        /// the arguments are given in.
        /// </summary>
        internal static void Write(XmlPartManagerBase partManager,
         string elementName,
         System.Nullable<ST_DataValidationOperator> @operator = null,
         System.Nullable<bool> allowBlank = null,
         string error = null,
         System.Nullable<ST_DataValidationErrorStyle> errorStyle = null,
         string errorTitle = null,
         System.Nullable<ST_DataValidationImeMode> imeMode = null,
         string prompt = null,
         string promptTitle = null,
         System.Nullable<bool> showDropDown = null,
         System.Nullable<bool> showErrorMessage = null,
         System.Nullable<bool> showInputMessage = null,
         System.Nullable<ST_DataValidationType> type = null)
        {
            // Only the start tag is written here. Any formula or sqref children and the end tag
            // are not written by this method.
            partManager.XmlWriteManager.WriteStartElement(elementName);
            string attrValue;
            string attrName;

            // Each block below writes its attribute only when the argument is non-null, so null
            // and absent mean the same on output.
            if (@operator != null)
            {
                attrName = "operator";
                attrValue = XmlNamespaceDefinitionBase.GetEnumAttributeString(@operator.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            if (allowBlank != null)
            {
                attrName = "allowBlank";
                attrValue = ST_OnOff.ToString(allowBlank.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // Strings are tested only against null: error "" is written as an empty attribute,
            // while error null writes nothing.
            if (error != null)
            {
                attrName = "error";
                attrValue = error;
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            if (errorStyle != null)
            {
                attrName = "errorStyle";
                attrValue = XmlNamespaceDefinitionBase.GetEnumAttributeString(errorStyle.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            if (errorTitle != null)
            {
                attrName = "errorTitle";
                attrValue = errorTitle;
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            if (imeMode != null)
            {
                attrName = "imeMode";
                attrValue = XmlNamespaceDefinitionBase.GetEnumAttributeString(imeMode.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            if (prompt != null)
            {
                attrName = "prompt";
                attrValue = prompt;
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            if (promptTitle != null)
            {
                attrName = "promptTitle";
                attrValue = promptTitle;
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // Flags are written even when false. For example, showDropDown=false still produces
            // the attribute, which differs from passing null.
            if (showDropDown != null)
            {
                attrName = "showDropDown";
                attrValue = ST_OnOff.ToString(showDropDown.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            if (showErrorMessage != null)
            {
                attrName = "showErrorMessage";
                attrValue = ST_OnOff.ToString(showErrorMessage.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            if (showInputMessage != null)
            {
                attrName = "showInputMessage";
                attrValue = ST_OnOff.ToString(showInputMessage.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // type is written last although Read handles it first; attribute order does not matter
            // to Read.
            if (type != null)
            {
                attrName = "type";
                attrValue = XmlNamespaceDefinitionBase.GetEnumAttributeString(type.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }
        }
        #endregion //Write
        #endregion //Methods
    }
    #endregion // CT_DataValidation_SML2009
}
