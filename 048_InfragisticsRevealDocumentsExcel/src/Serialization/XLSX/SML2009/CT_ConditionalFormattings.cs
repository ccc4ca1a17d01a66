/*
 * Models a container element whose only content is a list of conditional formatting children; the
 * element has no attributes of its own. The list property is a plain get/set over its backing
 * field, so it stays null until a caller assigns a list, and assigning one does no copying or
 * checking. The static Read and Write entry points match the shape of the other element classes,
 * but both refuse to run, so attribute handling for this element must not be routed through them.
 */
using Infragistics.Reveal.Documents.Excel.Documents;
using Infragistics.Reveal.Documents.Excel.Serialization.ECMA;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Helpers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Namespaces;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.ConditionalFormatting;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.PivotTable;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.Workbook;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.Worksheet;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.WML;
using Infragistics.Reveal.Documents.Excel.Utilities;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;
using System.Collections.Generic;


namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    internal class CT_ConditionalFormattings
    {
        /// <summary>
        /// Null until assigned; code that adds entries must create the list first.
        /// </summary>
        private List<CT_ConditionalFormatting> conditionalFormattingField;

        /// <remarks/>
        public CT_ConditionalFormattings()
        {
        }

        /// <summary>
        ///Gets or sets the ConditionalFormatting element value.
        ///</summary>
        public List<CT_ConditionalFormatting> ConditionalFormatting
        {
            get
            {
                return this.conditionalFormattingField;
            }
            set
            {
                this.conditionalFormattingField = value;
            }
        }
        /// <summary>
        /// Throws NotSupportedException on every call, so reading code must go straight to the
        /// child elements instead of calling this.
        /// </summary>
        internal static void Read(XmlPartManagerBase partManager)
        {
            throw new NotSupportedException("The corresponding XML element for this class has no attributes, so there is nothing to read.");
        }
        /// <summary>
        /// Like Read, this always throws; writing code has to emit the start element itself and
        /// must not depend on this method.
        /// </summary>
        internal static void Write(XmlPartManagerBase partManager, string elementName)
        {
            throw new NotSupportedException("The corresponding XML element for this class has no attributes, so there is nothing to write.");
        }


    }
}
