/*
 * Reads and writes one data-validation element of the spreadsheet XML and holds its values. The
 * static Read walks the current element's attributes and returns each one through an out
 * parameter, leaving absent ones null. The static Write opens an element and emits only the
 * attributes that are non-null. It writes no end tag itself, so child content can follow. The two
 * formula child elements arrive separately through SetProperty, one per property id, and are kept
 * in Formula1 and Formula2.
 */
using System;
using System.Diagnostics.CodeAnalysis;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007;
using Infragistics.Reveal.Documents.OfficeOpenXml;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;


namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
    /// <summary>
    /// Instances carry parsed values. Read and Write are static and exchange values through
    /// parameters, never through these properties.
    /// </summary>
    class CT_DataValidation : ISupportSetProperty
    {
        #region Member Variables

        /// <summary>
        /// Read and Write in this class never use this or the other Default constants. A null
        /// result from Read means the attribute was absent, and a caller that needs a concrete
        /// value must choose one itself.
        /// </summary>
        internal const Boolean DefaultShowErrorMessage = false;

        internal const Boolean DefaultShowInputMessage = false;

        internal const Boolean DefaultShowDropDown = false;

        internal const Boolean DefaultAllowBlank = false;

        #endregion Member Variables

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="CT_DataValidation"/> class.
        /// </summary>
        public CT_DataValidation()
        {
            
        }

        #endregion Constructor

        #region Public Properties

        /// <summary>
        /// Formula
        /// </summary>
        public String Formula1
        { 
            // Filled only by SetProperty with the Formula1 id. Read and Write do not touch it.
            get;
            set; 
        } 

        /// <summary>
        /// SecondFormula
        /// </summary>
        public String Formula2
        { 
            // Filled only by SetProperty with the Formula2 id. It stays null when the element has
            // no second formula.
            get;
            set; 
        } 

        /// <summary>
        /// DataValidation Type
        /// </summary>
        public ST_DataValidationType? Type
        { 
            get;
            set; 
        } 

        /// <summary>
        /// Error Style of DataValidation
        /// </summary>
        public ST_DataValidationErrorStyle? ErrorStyle
        { 
            get;
            set; 
        } 

        /// <summary>
        /// Ime Mode
        /// </summary>
        public ST_DataValidationImeMode? ImeMode
        { 
            get;
            set; 
        } 

        /// <summary>
        /// Comparison Operator
        /// </summary>
        public ST_DataValidationOperator? Operator
        { 
            get;
            set; 
        } 

        /// <summary>
        /// Allow Blank Cells
        /// </summary>
        public Boolean? AllowBlank
        { 
            get;
            set; 
        } 

        /// <summary>
        /// ShowDrop Down
        /// </summary>
        public Boolean? ShowDropDown
        { 
            get;
            set; 
        } 

        /// <summary>
        /// ShowInput Message
        /// </summary>
        public Boolean? ShowInputMessage
        { 
            get;
            set; 
        } 

        /// <summary>
        /// Show ErrorMessage
        /// </summary>
        public Boolean? ShowErrorMessage
        { 
            get;
            set; 
        } 

        /// <summary>
        /// Gets or sets the ErrorTitle
        /// </summary>
        public String ErrorTitle
        { 
            get;
            set; 
        } 

        /// <summary>
        /// Gets or sets the Error
        /// </summary>
        public String Error
        { 
            get;
            set; 
        } 

        /// <summary>
        /// Gets or sets the PromptTitle
        /// </summary>
        public String PromptTitle
        { 
            get;
            set; 
        } 

        /// <summary>
        /// Gets or sets the Prompt
        /// </summary>
        public String Prompt
        { 
            get;
            set; 
        } 
 
        /// <summary>
        /// Sqref
        /// </summary>
        public ST_Sqref Sqref
        { 
            // Kept as a parsed ST_Sqref. Write turns it back into text with ToXLSX.
            get;
            set; 
        } 

        #endregion Public Properties

        #region Static Methods
        #region Internal Methods

        /// <summary>
        /// Reads the specified part manager.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <param name="type">Data Validation Type</param>
        /// <param name="errorStyle">Error Style</param>
        /// <param name="imeMode">Ime Mode</param>
        /// <param name="operator">Comparison Operator</param>
        /// <param name="allowBlank">Allow Blank Cells</param>
        /// <param name="showDropDown">Show Drop Down</param>
        /// <param name="showInputMessage">Show Input Message</param>
        /// <param name="showErrorMessage">Show Error MEssage</param>
        /// <param name="errorTitle">Error Title Message</param>
        /// <param name="error">Error Message</param>
        /// <param name="promptTitle">Prompt Title Message</param>
        /// <param name="prompt">Prompt Message</param>
        /// <param name="sqref">Sqref Address List</param>
        internal static void Read( XmlPartManagerBase partManager,
            out ST_DataValidationType? type,
            out ST_DataValidationErrorStyle? errorStyle,
            out ST_DataValidationImeMode? imeMode,
            out ST_DataValidationOperator? @operator,
            out Boolean? allowBlank,
            out Boolean? showDropDown,
            out Boolean? showInputMessage,
            out Boolean? showErrorMessage,
            out String errorTitle,
            out String error,
            out String promptTitle,
            out String prompt,
            out ST_Sqref sqref)
        {
            // Every out parameter is cleared before the loop. Any attribute that does not occur on
            // the element therefore comes back as null, and a caller can tell "absent" from
            // "present with some value".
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
            sqref = null;

            // Attributes are visited in document order. If a name repeats, the later value
            // overwrites the earlier one.
            foreach (AttributeValue a in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedName = a.AttributeName;
                // Matching uses the strict qualified name resolved against the document manager.
                // Attributes whose names match no case, including unknown extensions, are skipped
                // without error.
                switch (qualifiedName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case "type":
                        // The result is non-null whenever a type attribute is present, whatever
                        // its text. The same holds for errorStyle, imeMode and operator below.
                        type = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_DataValidationType>( a.Value, default(ST_DataValidationType) );
                        break;
                    case "errorStyle":
                        errorStyle = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_DataValidationErrorStyle>( a.Value, default(ST_DataValidationErrorStyle) );
                        break;
                    case "imeMode":
                        imeMode = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_DataValidationImeMode>( a.Value, default(ST_DataValidationImeMode) );
                        break;
                    case "operator":
                        @operator = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_DataValidationOperator>( a.Value, default(ST_DataValidationOperator) );
                        break;
                    case "allowBlank":
                        // Boolean attributes go through ST_OnOff.ParseBool, the counterpart of
                        // ST_OnOff.ToString in Write.
                        allowBlank = ST_OnOff.ParseBool( a.Value );
                        break;
                    case "showDropDown":
                        showDropDown = ST_OnOff.ParseBool( a.Value );
                        break;
                    case "showInputMessage":
                        showInputMessage = ST_OnOff.ParseBool( a.Value );
                        break;
                    case "showErrorMessage":
                        showErrorMessage = ST_OnOff.ParseBool( a.Value );
                        break;
                    case "errorTitle":
                        // Text attributes are stored as read. An empty attribute yields an empty
                        // string, not null.
                        errorTitle = a.Value;
                        break;
                    case "error":
                        error = a.Value;
                        break;
                    case "promptTitle":
                        promptTitle = a.Value;
                        break;
                    case "prompt":
                        prompt = a.Value;
                        break;
                    case "sqref":
                        // The whole sqref text is handed to ST_Sqref.Parse in one call.
                        sqref = ST_Sqref.Parse( a.Value );
                        break;
                }
            }
        }

        /// <summary>
        /// Writes the specified part manager.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <param name="elementName">Name of the element.</param>
        /// <param name="operator">Comparison Operator</param>
        /// <param name="allowBlank">Allow Blank Cells.</param>
        /// <param name="error">Error</param>
        /// <param name="errorStyle">Error Style</param>
        /// <param name="errorTitle">Error Title Message</param>
        /// <param name="imeMode">Ime Mode</param>
        /// <param name="prompt">Prompt Message</param>
        /// <param name="promptTitle">Prompt Title Message</param>
        /// <param name="showDropDown">Show Drop Down</param>
        /// <param name="showErrorMessage">Show Error MEssage</param>
        /// <param name="showInputMessage">Show Input Message</param>
        /// <param name="type">Data Validation Type</param>
        /// <param name="sqref">Sqref Address List</param>
        [SuppressMessage( "Microsoft.Design", "CA1055:UriReturnValuesShouldNotBeStrings" )]
        [SuppressMessage( "Microsoft.Design", "CA1062:ValidateArgumentsOfPublicMethods" )]
        internal static void Write(XmlPartManagerBase partManager,
            String elementName,
            ST_DataValidationOperator? @operator,
            Boolean? allowBlank,
            String error,
            ST_DataValidationErrorStyle? errorStyle,
            String errorTitle,
            ST_DataValidationImeMode? imeMode,
            String prompt,
            String promptTitle,
            Boolean? showDropDown, Boolean? showErrorMessage, Boolean? showInputMessage,
            ST_DataValidationType? type,
            ST_Sqref sqref)
        {
            // Starts the element but writes no end tag. Everything after this only adds attributes
            // to it.
            partManager.XmlWriteManager.WriteStartElement( elementName );

            // name and value are scratch variables reused by every block. Each block sets both
            // just before its WriteAttribute call.
            String value = null;
            String name = null;

            // Each attribute is optional and is written only when its argument is non-null. Unlike
            // the conditional-format rule writer, nothing here is required: with every argument
            // null, only the bare element is produced.
            if (@operator != null)
            {
                name = "operator";
                value = XmlNamespaceDefinitionBase.GetEnumAttributeString( @operator.Value );
                partManager.XmlWriteManager.WriteAttribute( name, value );
            }

            // Booleans are written through ST_OnOff.ToString, so Read's ParseBool accepts what is
            // produced here.
            if (allowBlank != null)
            {
                name = "allowBlank";
                value = ST_OnOff.ToString( allowBlank.Value );
                partManager.XmlWriteManager.WriteAttribute( name, value );
            }

            // Strings are passed through unchanged, so an empty string is still written as an
            // empty attribute. Only null suppresses it.
            if (error != null)
            {
                name = "error";
                value = error;
                partManager.XmlWriteManager.WriteAttribute( name, value );
            }

            if (errorStyle != null)
            {
                name = "errorStyle";
                value = XmlNamespaceDefinitionBase.GetEnumAttributeString( errorStyle.Value );
                partManager.XmlWriteManager.WriteAttribute( name, value );
            }

            if (errorTitle != null)
            {
                name = "errorTitle";
                value = errorTitle;
                partManager.XmlWriteManager.WriteAttribute( name, value );
            }

            if (imeMode != null)
            {
                name = "imeMode";
                value = XmlNamespaceDefinitionBase.GetEnumAttributeString( imeMode.Value );
                partManager.XmlWriteManager.WriteAttribute( name, value );
            }

            if (prompt != null)
            {
                name = "prompt";
                value = prompt;
                partManager.XmlWriteManager.WriteAttribute( name, value );
            }

            if (promptTitle != null)
            {
                name = "promptTitle";
                value = promptTitle;
                partManager.XmlWriteManager.WriteAttribute( name, value );
            }

            if (showDropDown != null)
            {
                name = "showDropDown";
                value = ST_OnOff.ToString( showDropDown.Value );
                partManager.XmlWriteManager.WriteAttribute( name, value );
            }

            if (showErrorMessage != null)
            {
                name = "showErrorMessage";
                value = ST_OnOff.ToString( showErrorMessage.Value );
                partManager.XmlWriteManager.WriteAttribute( name, value );
            }

            if (showInputMessage != null)
            {
                name = "showInputMessage";
                value = ST_OnOff.ToString( showInputMessage.Value );
                partManager.XmlWriteManager.WriteAttribute( name, value );
            }

            // Attributes come out in a fixed order: operator, allowBlank, error, errorStyle,
            // errorTitle, imeMode, prompt, promptTitle, showDropDown, showErrorMessage,
            // showInputMessage, type, sqref. This differs from Read's parameter order. For
            // example, allowBlank=true and a type value with all else null writes allowBlank
            // first, then type.
            if (type != null)
            {
                name = "type";
                value = XmlNamespaceDefinitionBase.GetEnumAttributeString( type.Value );
                partManager.XmlWriteManager.WriteAttribute( name, value );
            }

            if (sqref != null)
            {
                // sqref is a reference object rather than a nullable value type, so the null check
                // above tests the reference. ToXLSX supplies the attribute text.
                name = "sqref";
                value = sqref.ToXLSX();
                partManager.XmlWriteManager.WriteAttribute( name, value );
            }
        }

        #endregion Internal Methods
        #endregion Static Methods

        #region ISupportSetProperty Members

        /// <summary>
        /// Properties not required for the generated code
        /// </summary>
        /// <param name="propId"></param>
        /// <param name="value"></param>
        public void SetProperty( Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, Object value )
        {
            // Called once per child element with a property id. Only the two formula ids are
            // handled, and any other id is ignored.
            switch (propId)
            {
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Formula1:
                    // The as cast turns a non-string value into null rather than throwing. A
                    // second Formula1 call replaces the first value rather than adding to it.
                    this.Formula1 = value as String;
                    break;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Formula2:
                    this.Formula2 = value as String;
                    break;
            }
        }

        #endregion ISupportSetProperty Members

        #region ToString



        /// <summary>
        /// Returns a String that represents the current Object.
        /// </summary>
        /// <returns></returns>
        public override String ToString()
        {
            // Returns the runtime type's short name, so an instance prints as "CT_DataValidation"
            // (or a subclass name) instead of its property values.
            Type type = GetType();
            if (type != null)
            {
                return type.Name;
            }
            else
            {
                return base.ToString();
            }
        }
        #endregion ToString
    }
}
