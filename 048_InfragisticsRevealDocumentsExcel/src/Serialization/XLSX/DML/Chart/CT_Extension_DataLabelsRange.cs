/*
 * Represents the data labels range extension inside a chart extension list. TryCreate builds it
 * only for its own URI, and SetProperty stores the parsed range. GetDataLabelsRangeExtension finds
 * it again in an extension list. Save writes the extension identifier, then the range element when
 * one is present.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart2012;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
    internal class CT_Extension_DataLabelsRange : CT_Extension, ISupportSetProperty
    {
        public const string ExtensionUri = "{02D57815-91ED-43cb-92C2-25804820EDAC}";
        /// <summary>
        /// The comparison ignores case and is culture-invariant. On a match the instance keeps the
        /// caller's URI text; otherwise null is returned.
        /// </summary>
        public static CT_Extension_DataLabelsRange TryCreate(string uri)
        {
            if (String.Equals(uri, ExtensionUri, StringComparison.InvariantCultureIgnoreCase))
                return new CT_Extension_DataLabelsRange { Uri = uri };
            else
                return null;
        }
        void ISupportSetProperty.SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.dLblRange:
                    this.DataLabelsRange = value as CT_SeriesDataLabelsRange;
                    break;
            }
        }

        public CT_SeriesDataLabelsRange DataLabelsRange { get; set; }

        /// <summary>
        /// A null list, a null inner list or an empty list each give null. Otherwise the first
        /// CT_Extension_DataLabelsRange found is returned, or null if there is none.
        /// </summary>
        public static CT_Extension_DataLabelsRange GetDataLabelsRangeExtension(CT_ExtensionList extLst)
        {
            if (extLst == null || extLst.List == null || extLst.List.Count == 0)
                return null;

            CT_Extension_DataLabelsRange dataLabels = null;

            foreach (CT_Extension ext in extLst.List)
            {
                dataLabels = ext as CT_Extension_DataLabelsRange;
                if (dataLabels != null)
                    break;
            }

            return dataLabels;

        }
        public override void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, Type context)
        {
            string uri = "http://purl.oclc.org/ooxml/drawingml/chart/ext";
            CT_Extension.Write(partManager, uri, ExtensionUri);

            writer.WriteNamespaceDeclaration(DrawingMLChart2012.Instance, false);

            // Without a range, only the identifier and the closing end element are written, so the
            // extension has no range child.
            if (DataLabelsRange != null)
                DMLChartExtensions.Save(DataLabelsRange, partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chart/datalabelsRange");

            // Closes an element opened before this method's own writes, so it must remain the
            // final call.
            writer.WriteEndElement();
        }
    }
}
