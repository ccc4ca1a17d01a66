/*
 * Represents the data label extension inside a chart extension list. TryCreate creates it only
 * when an extension's URI matches its own. It receives leader line, shape, text and layout values
 * through SetProperty. Save writes back the extension identifier, a layout element, and the leader
 * line settings, the last only when saving for a data label collection. It then writes the data
 * labels range flag when that flag is true.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.CellReferences;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.RelationshipDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.DataStructures;
using System;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
    internal class CT_Extension_DataLabels : CT_Extension, ISupportSetProperty {

        /// <summary>
        /// TryCreate matches this identifier ignoring case, and Save writes it as the extension's
        /// identifier.
        /// </summary>
        public const string ExtensionUri = "{CE6537A1-D6FC-4f65-9D91-7224C49458BB}";
        /// <summary>
        /// Returns a new instance when uri equals ExtensionUri ignoring case, and null otherwise. A
        /// null uri also yields null. On a match the instance keeps the caller's spelling, so the
        /// same identifier in lower case still matches and is stored as given.
        /// </summary>
        public static CT_Extension_DataLabels TryCreate(string uri)
        {
            if (String.Equals(uri, ExtensionUri, StringComparison.InvariantCultureIgnoreCase))
                return new CT_Extension_DataLabels { Uri = uri };
            else
                return null;
        }
        void ISupportSetProperty.SetProperty(ElementPropertyIds propId, object value) {
            switch (propId) {
                case ElementPropertyIds.showLeaderLines:
                    ShowLeaderLines = value as CT_Boolean;
                    break;
                // Both ids set the same property, so whichever arrives last wins.
                case ElementPropertyIds.showLeaderLines1:
                    ShowLeaderLines = value as CT_Boolean;
                    break;
                case ElementPropertyIds.leaderLines:
                    LeaderLines = value as CT_ChartLines;
                    break;
                case ElementPropertyIds.spPr:
                    SpPr = value as CT_ShapeProperties_DML;
                    break;
                case ElementPropertyIds.tx:
                    Tx = value as CT_Tx;
                    break;
                case ElementPropertyIds.layout:
                    this.Layout = value as CT_Layout;
                    break;
            }
        }
        public CT_Boolean ShowLeaderLines {get;set;}
        /// <summary>
        /// SetProperty has no case for this property, so only code that assigns it directly gives
        /// it a value.
        /// </summary>
        public CT_Boolean ShowDataLabelsRange { get; set; }
        public CT_ChartLines LeaderLines { get; set; }
        public CT_ShapeProperties_DML SpPr { get; set; }
        public CT_Tx Tx { get; set; }
        public CT_Layout Layout { get; set; }
        public override void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, Type context) {
            string uri = "http://purl.oclc.org/ooxml/drawingml/chart/ext";
            CT_Extension.Write(partManager, uri, ExtensionUri);
            writer.WriteNamespaceDeclaration(DrawingMLChart2012.Instance, false);
            // Leader lines are written only when the caller passes CT_DLbls as the context. For
            // any other context they are left out.
            bool isDLbls = context == typeof(CT_DLbls);
            // The layout element is always written, and it is empty when there is no manual
            // layout. It is closed before the leader line elements, so they become its siblings.
            writer.WriteStartElement("http://schemas.microsoft.com/office/drawing/2012/chart/layout", "c15");
            if (Layout != null && Layout.ManualLayout != null)
                DMLChartExtensions.Save(Layout.ManualLayout, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/manualLayout");
            writer.WriteEndElement();

            if (isDLbls) {
                // Writes a showLeaderLines flag with the converted ShowLeaderLines value, then the
                // leader lines element when LeaderLines exists. Example: with LeaderLines set and
                // ShowLeaderLines false, showLeaderLines is still written with val false, followed
                // by the leaderLines element.
                if (LeaderLines != null || (bool)ShowLeaderLines) {
                    CT_Boolean leaderLines = new CT_Boolean(ElementNamespaceContext.Chart);
                    leaderLines.Val = (bool)ShowLeaderLines;
                    leaderLines.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chart/showLeaderLines", "c15");
                    if (LeaderLines != null)
                        DMLChartExtensions.Save(LeaderLines, partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chart/leaderLines");
                }
            }
            // The range flag is written only when it is true, and then always with val true.
            if ((bool)ShowDataLabelsRange) {
                CT_Boolean showDataLabelsRange = new CT_Boolean(ElementNamespaceContext.Chart);
                showDataLabelsRange.Val = true;
                showDataLabelsRange.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chart/showDataLabelsRange", "c15");
            }

            // No start element for this end appears in the method. It closes an element that was
            // opened before the children were written, so it must stay last.
            writer.WriteEndElement();
        }
    }
}
