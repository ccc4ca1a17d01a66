/*
 * Represents the container of data-validation rules in the 2009 spreadsheet extension schema and
 * converts its attributes to and from XML. The rules themselves are kept in a list of the
 * base-schema CT_DataValidation type. The container's own attributes, which are disablePrompts,
 * the window position and count, are read into out parameters by Read and written from arguments
 * by Write. Write opens the element and leaves it open, so the rule children and the end tag are
 * not written there.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;
using System.Collections.Generic;
using System.Globalization;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    #region CT_DataValidations_SML2009

    internal class CT_DataValidations_SML2009
    {
        internal const bool DefaultDisablePrompts = false;


        #region Member Variables

        /// <summary>
        /// Rules in document order, typed as the base-schema CT_DataValidation rather than
        /// CT_DataValidation_SML2009.
        /// </summary>
        private System.Collections.Generic.List<global::Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.CT_DataValidation> dataValidationField;

        private System.Nullable<bool> disablePromptsField;

        private System.Nullable<uint> xWindowField;

        private System.Nullable<uint> yWindowField;

        /// <summary>
        /// Count is stored separately from the list and is not derived from it here. Write takes
        /// count as its own argument rather than counting the rules.
        /// </summary>
        private System.Nullable<uint> countField;

        #endregion // Member Variables

        #region Constructor

        public CT_DataValidations_SML2009()
        {
        }

        #endregion // Constructor

        #region Properties

        #region DataValidation
        public System.Collections.Generic.List<global::Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.CT_DataValidation> DataValidation
        {
            get
            {
                return this.dataValidationField;
            }
            set
            {
                this.dataValidationField = value;
            }
        }
        #endregion //DataValidation

        #region DisablePrompts
        public System.Nullable<bool> DisablePrompts
        {
            get
            {
                return this.disablePromptsField;
            }
            set
            {
                this.disablePromptsField = value;
            }
        }
        #endregion //DisablePrompts

        #region XWindow
        public System.Nullable<uint> XWindow
        {
            get
            {
                return this.xWindowField;
            }
            set
            {
                this.xWindowField = value;
            }
        }
        #endregion //XWindow

        #region YWindow
        public System.Nullable<uint> YWindow
        {
            get
            {
                return this.yWindowField;
            }
            set
            {
                this.yWindowField = value;
            }
        }
        #endregion //YWindow

        #region Count
        public System.Nullable<uint> Count
        {
            get
            {
                return this.countField;
            }
            set
            {
                this.countField = value;
            }
        }
        #endregion //Count
        #endregion //Properties

        #region Methods
        #region Read

        /// <summary>
        /// Numbers are parsed with the invariant culture, so "1200" reads the same under every
        /// system locale. uint.Parse throws on bad input: "-1" or "4294967296" raises
        /// OverflowException and "abc" raises FormatException, and the exception leaves Read.
        /// </summary>
        internal static void Read(XmlPartManagerBase partManager, out Nullable<bool> disablePrompts, out Nullable<uint> xWindow, out Nullable<uint> yWindow, out Nullable<uint> count)
        {
            // Outputs start null so that absent attributes read back as null.
            disablePrompts = null;
            xWindow = null;
            yWindow = null;
            count = null;

            foreach (var attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attrName = attr.AttributeName;

                switch (attrName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    // A present flag is converted by ST_OnOff.ParseBool; the three numeric
                    // attributes below use uint.Parse instead.
                    case "disablePrompts":
                        {
                            disablePrompts = ST_OnOff.ParseBool(attr.Value);
                            break;
                        }
                    case "xWindow":
                        {
                            xWindow = uint.Parse(attr.Value, System.Globalization.CultureInfo.InvariantCulture);
                            break;
                        }
                    case "yWindow":
                        {
                            yWindow = uint.Parse(attr.Value, System.Globalization.CultureInfo.InvariantCulture);
                            break;
                        }
                    case "count":
                        {
                            count = uint.Parse(attr.Value, System.Globalization.CultureInfo.InvariantCulture);
                            break;
                        }
                    // Unknown attribute names are ignored.
                    default:
                        break;
                }
            }
        }
        #endregion //Read

        #region Write

        /// <summary>
        /// Writes count, disablePrompts, xWindow and yWindow in that order, each only when
        /// non-null. For example, count=3 with the rest null produces just count="3".
        /// </summary>
        internal static void Write(XmlPartManagerBase partManager, string elementName, System.Nullable<uint> count = null, System.Nullable<bool> disablePrompts = null, System.Nullable<uint> xWindow = null, System.Nullable<uint> yWindow = null)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName);
            string attrValue;
            string attrName;

            if (count != null)
            {
                attrName = "count";
                // Invariant formatting mirrors the invariant parse in Read, so a written number
                // reads back unchanged.
                attrValue = count.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            if (disablePrompts != null)
            {
                attrName = "disablePrompts";
                attrValue = ST_OnOff.ToString(disablePrompts.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            if (xWindow != null)
            {
                attrName = "xWindow";
                attrValue = xWindow.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            if (yWindow != null)
            {
                attrName = "yWindow";
                attrValue = yWindow.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }
        }
        #endregion //Write
        #endregion //Methods
    }
    #endregion // CT_DataValidations_SML2009
}
