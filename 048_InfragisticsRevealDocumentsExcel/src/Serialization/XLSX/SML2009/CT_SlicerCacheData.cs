/*
 * Holds the data of a slicer cache as a single choice item typed as object, so the item may be any
 * of several element types and callers must check its runtime type before using it. The class has
 * no Read or Write of its own and is plain storage.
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


namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    internal class CT_SlicerCacheData
    {
        /// <summary>
        /// Null until assigned; the setter accepts any object and does no type check.
        /// </summary>
        private object itemField;

        /// <summary>
        ///Gets or sets the item.
        ///</summary>
        public object Item
        {
            get
            {
                return this.itemField;
            }
            set
            {
                this.itemField = value;
            }
        }

        /// <remarks/>
        public CT_SlicerCacheData()
        {
        }
    }
}
