using Infragistics.Reveal.Documents.Excel.Charts;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Drawing;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.WorkbookPart;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
    /// <summary>
    /// Extension methods that write the extended-chart (cx) markup for each element type, convert
    /// enumerations between the chart model and the file format, and build CT_Axis objects from the
    /// chart model.
    /// </summary>
    internal static class ChartExExtensions
    {
        /// <summary>
        /// Every child element name below is built as this namespace plus "/" plus the local name,
        /// so the writer can resolve the namespace from the qualified name and emit it with
        /// ChartExPrefix.
        /// </summary>
        private const string ChartExNamespace = "http://schemas.microsoft.com/office/drawing/2014/chartex";
        private const string ChartExPrefix = "cx";

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_ChartSpaceEx instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            // Root element of the part. Children follow in the order the schema expects:
            // chartData, chart, spPr, txPr, clrMapOvr, fmtOvrs, printSettings, extLst. Reordering
            // them changes the output sequence.
            writer.WriteStartElement(elementName, ChartExPrefix);
            // Declared once on the root so nested DrawingML content (spPr, txPr and similar) can
            // use the DrawingML prefix without repeating the declaration.
            writer.WriteNamespaceDeclaration(DrawingMLMain.Instance, false);
            if (instance.ChartData != null)
                instance.ChartData.Save(partManager, saveManager, writer, ChartExNamespace + "/chartData");
            if (instance.Chart != null)
                instance.Chart.Save(partManager, saveManager, writer, ChartExNamespace + "/chart");
            if (instance.SpPr != null)
                instance.SpPr.Save(partManager, saveManager, writer, ChartExNamespace + "/spPr");
            if (instance.TxPr != null)
                instance.TxPr.Save(partManager, saveManager, writer, ChartExNamespace + "/txPr");
            if (instance.ClrMapOvr != null)
                instance.ClrMapOvr.Save(partManager, saveManager, writer, ChartExNamespace + "/clrMapOvr");
            if (instance.FmtOvrs != null)
                instance.FmtOvrs.Save(partManager, saveManager, writer, ChartExNamespace + "/fmtOvrs");
            if (instance.PrintSettings != null)
                instance.PrintSettings.Save(partManager, saveManager, writer, ChartExNamespace + "/printSettings");
            if (instance.ExtLst != null)
                instance.ExtLst.Save(partManager, saveManager, writer, ChartExNamespace + "/extLst");
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_ChartData instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            writer.WriteStartElement(elementName, ChartExPrefix);
            if (instance.ExternalData != null)
                instance.ExternalData.Save(partManager, saveManager, writer, ChartExNamespace + "/externalData");
            if (instance.Data != null)
                instance.Data.Save(partManager, saveManager, writer);
            if (instance.ExtLst != null)
                instance.ExtLst.Save(partManager, saveManager, writer, ChartExNamespace + "/extLst");
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_ChartEx instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            writer.WriteStartElement(elementName, ChartExPrefix);
            if (instance.Title != null)
                instance.Title.Save(partManager, saveManager, writer, ChartExNamespace + "/title");
            if (instance.PlotArea != null)
                instance.PlotArea.Save(partManager, saveManager, writer, ChartExNamespace + "/plotArea");
            if (instance.Legend != null)
                instance.Legend.Save(partManager, saveManager, writer, ChartExNamespace + "/legend");
            if (instance.ExtLst != null)
                instance.ExtLst.Save(partManager, saveManager, writer, ChartExNamespace + "/extLst");
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_FormatOverrides instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            writer.WriteStartElement(elementName, ChartExPrefix);
            if (instance.FmtOvr != null)
                instance.FmtOvr.Save(partManager, saveManager, writer, ChartExNamespace + "/fmtOvr");
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_PrintSettingsEx instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_ExternalDataEx instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			// The static Write call opens the element and writes its attributes, and this method
			// closes it further down. Children must be written between the two.
			DML.Chart.CT_ExternalData.Write(partManager, elementName, instance.Id);

            if (instance.AutoUpdate != null)
                instance.AutoUpdate.Save(partManager, saveManager, writer, ChartExNamespace + "/autoUpdate", ChartExPrefix);

            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_Data instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			// Write opens the data element with its id, and the WriteEndElement at the end closes
			// it.
			CT_Data.Write(partManager, elementName, instance.Id);

            // NumDim and StrDimColor are alternatives: when NumDim is set, StrDimColor is never
            // written. Both are emitted under the element name "strDim" only when there is no
            // numeric dimension.
            if (instance.NumDim != null)
                instance.NumDim.Save(partManager, saveManager, writer, ChartExNamespace + "/numDim");
            else if (instance.StrDimColor != null)
                instance.StrDimColor.Save(partManager, saveManager, writer, ChartExNamespace + "/strDim");
            // StrDim is written independently of the branch above, so a data element can carry a
            // numeric or colour dimension followed by a string dimension.
            if (instance.StrDim != null)
                instance.StrDim.Save(partManager, saveManager, writer, ChartExNamespace + "/strDim");
            if (instance.ExtLst != null)
                instance.ExtLst.Save(partManager, saveManager, writer, ChartExNamespace + "/extLst");

            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_NumericDimension instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			// Write opens the dimension element with its type attribute, and the closing
			// WriteEndElement sits after the children.
			CT_NumericDimension.Write(partManager, elementName, instance.Type);

            if (instance.F != null)
                instance.F.Save(partManager, saveManager, writer, ChartExNamespace + "/f");
            if (instance.Nf != null)
                instance.Nf.Save(partManager, saveManager, writer, ChartExNamespace + "/nf");
            if (instance.Lvl != null)
                instance.Lvl.Save(partManager, saveManager, writer);

            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_StringDimension instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_StringDimension.Write(partManager, elementName, instance.Type);

            if (instance.F != null)
                instance.F.Save(partManager, saveManager, writer, ChartExNamespace + "/f");
            if (instance.Nf != null)
                instance.Nf.Save(partManager, saveManager, writer, ChartExNamespace + "/nf");
            if (instance.Lvl != null)
                instance.Lvl.Save(partManager, saveManager, writer);

            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_Formula instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			// Write opens the formula element with its dir attribute. The formula text becomes the
			// element content.
			CT_Formula.Write(partManager, instance.Dir, elementName);
            writer.WriteValue(instance.Value);
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_StringValue instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_StringValue.Write(partManager, instance.Idx, elementName);
            writer.WriteValue(instance.Value);
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_NumericValue instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_NumericValue.Write(partManager, instance.Idx, elementName);
            // Formatted with the invariant culture so the decimal separator is always '.',
            // whatever the machine culture. For example, 1.5 stays "1.5" rather than "1,5".
            writer.WriteValue(instance.Value.ToString(CultureInfo.InvariantCulture));
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_NumericLevel instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			// Write opens lvl with formatCode, name and ptCount. Each point is then written as a
			// pt child.
			CT_NumericLevel.Write(partManager, elementName, instance.FormatCode, instance.Name, instance.PtCount);

            if (instance.Pt != null)
                foreach(var item in instance.Pt)
				    item.Save(partManager, saveManager, writer, ChartExNamespace + "/pt");

            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_ChartTitle instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_ChartTitle.Write(partManager, elementName, instance.Align, instance.Overlay, instance.Pos);

            if (instance.Tx != null)
                instance.Tx.Save(partManager, saveManager, writer, ChartExNamespace + "/tx");
            if (instance.SpPr != null)
                instance.SpPr.Save(partManager, saveManager, writer, ChartExNamespace + "/spPr");
            if (instance.TxPr != null)
                instance.TxPr.Save(partManager, saveManager, writer, ChartExNamespace + "/txPr");
            if (instance.ExtLst != null)
                instance.ExtLst.Save(partManager, saveManager, writer, ChartExNamespace + "/extLst");

            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_PlotAreaEx instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            writer.WriteStartElement(elementName, ChartExPrefix);
            if (instance.PlotAreaRegion != null)
                instance.PlotAreaRegion.Save(partManager, saveManager, writer, ChartExNamespace + "/plotAreaRegion");
            // Each axis is written as its own axis element. An empty or null list writes none.
            if (instance.Axes != null && instance.Axes.Count > 0)
                foreach (var item in instance.Axes)
                    item.Save(partManager, saveManager, writer, ChartExNamespace + "/axis");
            if (instance.SpPr != null)
                instance.SpPr.Save(partManager, saveManager, writer, ChartExNamespace + "/spPr");
            if (instance.ExtLst != null)
                instance.ExtLst.Save(partManager, saveManager, writer, ChartExNamespace + "/extLst");
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_LegendEx instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_LegendEx.Write(partManager, elementName, instance.Align, instance.Overlay, instance.Pos);

            if (instance.SpPr != null)
                instance.SpPr.Save(partManager, saveManager, writer, ChartExNamespace + "/spPr");
            if (instance.TxPr != null)
                instance.TxPr.Save(partManager, saveManager, writer, ChartExNamespace + "/txPr");
            if (instance.ExtLst != null)
                instance.ExtLst.Save(partManager, saveManager, writer, ChartExNamespace + "/extLst");

            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_Text instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            writer.WriteStartElement(elementName, ChartExPrefix);

            if (instance.TxData != null)
                instance.TxData.Save(partManager, saveManager, writer, ChartExNamespace + "/txData");
            if (instance.Rich != null)
                instance.Rich.Save(partManager, saveManager, writer, ChartExNamespace + "/rich");

            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_TextData instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            writer.WriteStartElement(elementName, ChartExPrefix);

            if (instance.F != null)
                instance.F.Save(partManager, saveManager, writer, ChartExNamespace + "/f");
            if (instance.V != null)
                instance.V.Save(partManager, saveManager, writer, ChartExNamespace + "/v");

            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_PlotAreaRegion instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            writer.WriteStartElement(elementName, ChartExPrefix);
            if (instance.PlotSurface != null)
                instance.PlotSurface.Save(partManager, saveManager, writer, ChartExNamespace + "/plotSurface");
            if (instance.Series != null)
                foreach(var item in instance.Series)
                    item.Save(partManager, saveManager, writer, ChartExNamespace + "/series");
            if (instance.ExtLst != null)
                instance.ExtLst.Save(partManager, saveManager, writer, ChartExNamespace + "/extLst");
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_Axis instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			// Child order follows the schema sequence: catScaling, valScaling, title, units,
			// gridlines, tick marks, tickLabels, numFmt, spPr, txPr, extLst.
			CT_Axis.Write(partManager, elementName, instance.Hidden, instance.Id);

            if (instance.CatScaling != null)
                instance.CatScaling.Save(partManager, saveManager, writer, ChartExNamespace + "/catScaling");
            if (instance.ValScaling != null)
                instance.ValScaling.Save(partManager, saveManager, writer, ChartExNamespace + "/valScaling");
            if (instance.Title != null)
                instance.Title.Save(partManager, saveManager, writer, ChartExNamespace + "/title");
            if (instance.Units != null)
                instance.Units.Save(partManager, saveManager, writer, ChartExNamespace + "/units");
            if (instance.MajorGridlines != null)
                instance.MajorGridlines.Save(partManager, saveManager, writer, ChartExNamespace + "/majorGridlines");
            if (instance.MinorGridlines != null)
                instance.MinorGridlines.Save(partManager, saveManager, writer, ChartExNamespace + "/minorGridlines");
            if (instance.MajorTickMarks != null)
                instance.MajorTickMarks.Save(partManager, saveManager, writer, ChartExNamespace + "/majorTickMarks");
            if (instance.MinorTickMarks != null)
                instance.MinorTickMarks.Save(partManager, saveManager, writer, ChartExNamespace + "/minorTickMarks");
            if (instance.TickLabels != null)
                instance.TickLabels.Save(partManager, saveManager, writer, ChartExNamespace + "/tickLabels");
            if (instance.NumFmt != null)
                instance.NumFmt.Save(partManager, saveManager, writer, ChartExNamespace + "/numFmt");
            if (instance.SpPr != null)
                instance.SpPr.Save(partManager, saveManager, writer, ChartExNamespace + "/spPr");
            if (instance.TxPr != null)
                instance.TxPr.Save(partManager, saveManager, writer, ChartExNamespace + "/txPr");
            if (instance.ExtLst != null)
                instance.ExtLst.Save(partManager, saveManager, writer, ChartExNamespace + "/extLst");

            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_AxisTitle instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            // This is the only element opened without ChartExPrefix. The prefix is then resolved
            // from the qualified name alone.
            writer.WriteStartElement(elementName);
            if (instance.Tx != null)
                instance.Tx.Save(partManager, saveManager, writer, ChartExNamespace + "/tx");
            if (instance.SpPr != null)
                instance.SpPr.Save(partManager, saveManager, writer, ChartExNamespace + "/spPr");
            if (instance.TxPr != null)
                instance.TxPr.Save(partManager, saveManager, writer, ChartExNamespace + "/txPr");
            if (instance.ExtLst != null)
                instance.ExtLst.Save(partManager, saveManager, writer, ChartExNamespace + "/extLst");
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_PlotSurface instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            writer.WriteStartElement(elementName, ChartExPrefix);
            if (instance.SpPr != null)
                instance.SpPr.Save(partManager, saveManager, writer, ChartExNamespace + "/spPr");
            if (instance.ExtLst != null)
                instance.ExtLst.Save(partManager, saveManager, writer, ChartExNamespace + "/extLst");
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_Series instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			// Write opens series with formatIdx, hidden, ownerIdx, uniqueId and layoutId. Children
			// follow in schema order, with axisId elements near the end.
			CT_Series.Write(partManager, elementName, instance.FormatIdx, instance.Hidden, instance.OwnerIdx, instance.UniqueId, instance.LayoutId);

            if (instance.Tx != null)
                instance.Tx.Save(partManager, saveManager, writer, ChartExNamespace + "/tx");
            if (instance.SpPr != null)
                instance.SpPr.Save(partManager, saveManager, writer, ChartExNamespace + "/spPr");
            if (instance.ValueColors != null)
                instance.ValueColors.Save(partManager, saveManager, writer, ChartExNamespace + "/valueColors");
            if (instance.ValueColorPositions != null)
                instance.ValueColorPositions.Save(partManager, saveManager, writer, ChartExNamespace + "/valueColorPositions");
            if (instance.DataPoints != null)
                foreach (var item in instance.DataPoints)
                    item.Save(partManager, saveManager, writer, ChartExNamespace + "/dataPt");
            if (instance.DataLabels != null)
                instance.DataLabels.Save(partManager, saveManager, writer, ChartExNamespace + "/dataLabels");
            if (instance.DataId != null)
                instance.DataId.Save(partManager, saveManager, writer, ChartExNamespace + "/dataId");
            if (instance.LayoutPr != null)
                instance.LayoutPr.Save(partManager, saveManager, writer, ChartExNamespace + "/layoutPr");
            if (instance.AxisIds != null)
                instance.AxisIds.Save(partManager, saveManager, writer);
            if (instance.ExtLst != null)
                instance.ExtLst.Save(partManager, saveManager, writer, ChartExNamespace + "/extLst");

            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_ValueColors instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            writer.WriteStartElement(elementName, ChartExPrefix);
            if (instance.MinColor != null)
                instance.MinColor.Save(partManager, saveManager, writer, ChartExNamespace + "/minColor");
            if (instance.MidColor != null)
                instance.MidColor.Save(partManager, saveManager, writer, ChartExNamespace + "/midColor");
            if (instance.MaxColor != null)
                instance.MaxColor.Save(partManager, saveManager, writer, ChartExNamespace + "/maxColor");
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_ValueColorPositions instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			// Write opens valueColorPositions with its count attribute. The min, mid and max
			// children follow.
			CT_ValueColorPositions.Write(partManager, elementName, instance.Count);

            if (instance.Min != null)
                instance.Min.Save(partManager, saveManager, writer, ChartExNamespace + "/min");
            if (instance.Mid != null)
                instance.Mid.Save(partManager, saveManager, writer, ChartExNamespace + "/mid");
            if (instance.Max != null)
                instance.Max.Save(partManager, saveManager, writer, ChartExNamespace + "/max");
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_DataPoint instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_DataPoint.Write(partManager, elementName, instance.Idx);

            if (instance.SpPr != null)
                instance.SpPr.Save(partManager, saveManager, writer, ChartExNamespace + "/spPr");
            if (instance.ExtLst != null)
                instance.ExtLst.Save(partManager, saveManager, writer, ChartExNamespace + "/extLst");

            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_DataLabels instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_DataLabels.Write(partManager, elementName, instance.Pos);

            if (instance.NumFmt != null)
                instance.NumFmt.Save(partManager, saveManager, writer, ChartExNamespace + "/numFmt");
            if (instance.SpPr != null)
                instance.SpPr.Save(partManager, saveManager, writer, ChartExNamespace + "/spPr");
            if (instance.TxPr != null)
                instance.TxPr.Save(partManager, saveManager, writer, ChartExNamespace + "/txPr");
            if (instance.Visibility != null)
                instance.Visibility.Save(partManager, saveManager, writer, ChartExNamespace + "/visibility");
            if (instance.Separator != null)
                instance.Separator.Save(partManager, saveManager, writer, ChartExNamespace + "/separator");
            // Individual labels come before hidden labels. Empty lists write no elements.
            if (instance.DataLabels != null && instance.DataLabels.Count > 0)
                foreach (var item in instance.DataLabels)
                    item.Save(partManager, saveManager, writer, ChartExNamespace + "/dataLabel");
            if (instance.HiddenDataLabels != null && instance.HiddenDataLabels.Count > 0)
                foreach (var item in instance.HiddenDataLabels)
                    item.Save(partManager, saveManager, writer, ChartExNamespace + "/dataLabelHidden");
            
            if (instance.ExtLst != null)
                instance.ExtLst.Save(partManager, saveManager, writer, ChartExNamespace + "/extLst");

            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_DataId instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_DataId.Write(partManager, elementName, instance.Val);
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_SeriesLayoutProperties instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            writer.WriteStartElement(elementName, ChartExPrefix);

            if (instance.ParentLabelLayout != null)
                instance.ParentLabelLayout.Save(partManager, saveManager, writer, ChartExNamespace + "/parentLabelLayout");
            if (instance.RegionLabelLayout != null)
                instance.RegionLabelLayout.Save(partManager, saveManager, writer, ChartExNamespace + "/regionLabelLayout");
            if (instance.Visibility != null)
                instance.Visibility.Save(partManager, saveManager, writer, ChartExNamespace + "/visibility");
            if (instance.Aggregation != null)
                instance.Aggregation.Save(partManager, saveManager, writer, ChartExNamespace + "/aggregation");
            if (instance.Binning != null)
                instance.Binning.Save(partManager, saveManager, writer, ChartExNamespace + "/binning");
            if (instance.Geography != null)
                instance.Geography.Save(partManager, saveManager, writer, ChartExNamespace + "/geography");
            if (instance.Statistics != null)
                instance.Statistics.Save(partManager, saveManager, writer, ChartExNamespace + "/statistics");
            if (instance.Subtotals != null)
                instance.Subtotals.Save(partManager, saveManager, writer, ChartExNamespace + "/subtotals");
            if (instance.ExtLst != null)
                instance.ExtLst.Save(partManager, saveManager, writer, ChartExNamespace + "/extLst");

            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_SeriesElementVisibilities instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_SeriesElementVisibilities.Write(partManager, elementName, instance.ConnectorLines, instance.MeanLine, instance.MeanMarker, instance.Nonoutliers, instance.Outliers);
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_ValueColorEndPosition instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            writer.WriteStartElement(elementName, ChartExPrefix);
            if (instance.ExtremeValue != null)
                instance.ExtremeValue.Save(partManager, saveManager, writer, ChartExNamespace + "/extremeValue");
            if (instance.Number != null)
                instance.Number.Save(partManager, saveManager, writer, ChartExNamespace + "/number");
            if (instance.Percent != null)
                instance.Percent.Save(partManager, saveManager, writer, ChartExNamespace + "/percent");
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_ValueColorMiddlePosition instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            writer.WriteStartElement(elementName, ChartExPrefix);
            if (instance.Number != null)
                instance.Number.Save(partManager, saveManager, writer, ChartExNamespace + "/number");
            if (instance.Percent != null)
                instance.Percent.Save(partManager, saveManager, writer, ChartExNamespace + "/percent");
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_ExtremeValueColorPosition instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            // Written as an empty marker element; the instance carries no content that is emitted.
            writer.WriteStartElement(elementName, ChartExPrefix);
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_NumberColorPosition instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_NumberColorPosition.Write(partManager, elementName, instance.Val);
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_PercentageColorPosition instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_PercentageColorPosition.Write(partManager, elementName, instance.Val);
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_NumberFormat instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_NumberFormat.Write(partManager, elementName, instance.SourceLinked, instance.FormatCode);
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_DataLabelVisibilities instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_DataLabelVisibilities.Write(partManager, elementName, instance.CategoryName, instance.SeriesName, instance.Value);
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this String instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            writer.WriteStartElement(elementName, ChartExPrefix);
            writer.WriteValue(instance);
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_DataLabel instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_DataLabel.Write(partManager, elementName, instance.Pos, instance.Idx);

            if (instance.NumFmt != null)
                instance.NumFmt.Save(partManager, saveManager, writer, ChartExNamespace + "/numFmt");
            if (instance.SpPr != null)
                instance.SpPr.Save(partManager, saveManager, writer, ChartExNamespace + "/spPr");
            if (instance.TxPr != null)
                instance.TxPr.Save(partManager, saveManager, writer, ChartExNamespace + "/txPr");
            if (instance.Visibility != null)
                instance.Visibility.Save(partManager, saveManager, writer, ChartExNamespace + "/visibility");
            if (instance.Separator != null)
                instance.Separator.Save(partManager, saveManager, writer, ChartExNamespace + "/separator");
            if (instance.ExtLst != null)
                instance.ExtLst.Save(partManager, saveManager, writer, ChartExNamespace + "/extLst");

            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_DataLabelHidden instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_DataLabelHidden.Write(partManager, elementName, instance.Idx);
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_ParentLabelLayout instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_ParentLabelLayout.Write(partManager, elementName, instance.Val);
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_RegionLabelLayout instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_RegionLabelLayout.Write(partManager, elementName, instance.Val);
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_Aggregation instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            writer.WriteStartElement(elementName, ChartExPrefix);
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_Binning instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_Binning.Write(partManager, elementName, instance.IntervalClosed, instance.Overflow, instance.Underflow);

			if (instance.BinSize != null)
				instance.BinSize.Save(partManager, saveManager, writer, ChartExNamespace + "/binSize", ChartExPrefix);
			if (instance.BinCount != null)
				instance.BinCount.Save(partManager, saveManager, writer, ChartExNamespace + "/binCount", ChartExPrefix);

			writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_Geography instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_Geography.Write(partManager, elementName, instance.ProjectionType, instance.ViewedRegionType, instance.Attribution, instance.CultureLanguage, instance.CultureRegion);

            if (instance.GeoCache != null)
                instance.GeoCache.Save(partManager, saveManager, writer, ChartExNamespace + "/geoCache");

            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_Statistics instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            CT_Statistics.Write(partManager, elementName, instance.QuartileMethod);
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_Subtotals instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            writer.WriteStartElement(elementName, ChartExPrefix);
            if (instance.Idx != null)
                foreach (var item in instance.Idx)
                {
                    // Each subtotal index is wrapped in a CT_UnsignedInt so it is written as its
                    // own idx element with a val attribute.
                    CT_UnsignedInt value = new CT_UnsignedInt() { Val = item };
                    value.Save(partManager, saveManager, writer, ChartExNamespace + "/idx", ChartExPrefix);
                }
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_GeoCache instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_GeoCache.Write(partManager, elementName, instance.Provider);
			
			if (instance.Binary != null)
				instance.Binary.Save(partManager, saveManager, writer, ChartExNamespace + "/binary");
			if (instance.Clear != null)
				instance.Clear.Save(partManager, saveManager, writer, ChartExNamespace + "/clear");

			writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_Clear instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            writer.WriteStartElement(elementName, ChartExPrefix);
            if (instance.GeoLocationQueryResults != null)
                instance.GeoLocationQueryResults.Save(partManager, saveManager, writer);
            if (instance.GeoDataEntityQueryResults != null)
                instance.GeoDataEntityQueryResults.Save(partManager, saveManager, writer);
            if (instance.GeoDataPointToEntityQueryResults != null)
                instance.GeoDataPointToEntityQueryResults.Save(partManager, saveManager, writer);
            if (instance.GeoChildEntitiesQueryResults != null)
                instance.GeoChildEntitiesQueryResults.Save(partManager, saveManager, writer);
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_GeoLocationQueryResults instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            writer.WriteStartElement(elementName, ChartExPrefix);
            if (instance.GeoLocationQueryResult != null)
                instance.GeoLocationQueryResult.Save(partManager, saveManager, writer);
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_GeoDataEntityQueryResults instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            writer.WriteStartElement(elementName, ChartExPrefix);
            if (instance.GeoDataEntityQueryResult != null)
                instance.GeoDataEntityQueryResult.Save(partManager, saveManager, writer);
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_GeoDataPointToEntityQueryResults instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            writer.WriteStartElement(elementName, ChartExPrefix);
            if (instance.GeoDataPointToEntityQueryResult != null)
                instance.GeoDataPointToEntityQueryResult.Save(partManager, saveManager, writer);
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_GeoChildEntitiesQueryResults instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            writer.WriteStartElement(elementName, ChartExPrefix);
            if (instance.GeoChildEntitiesQueryResult != null)
                instance.GeoChildEntitiesQueryResult.Save(partManager, saveManager, writer);
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_GeoLocationQueryResult instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            writer.WriteStartElement(elementName, ChartExPrefix);
            if (instance.GeoLocationQuery != null)
                instance.GeoLocationQuery.Save(partManager, saveManager, writer, ChartExNamespace + "/geoLocationQuery");
            if (instance.GeoLocations != null)
                instance.GeoLocations.Save(partManager, saveManager, writer, ChartExNamespace + "/geoLocations");
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_GeoLocationQuery instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_GeoLocationQuery.Write(partManager, elementName, instance.AdminDistrict1, instance.AdminDistrict2, instance.CountryRegion, instance.PostalCode, instance.EntityType);
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_GeoLocations instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            writer.WriteStartElement(elementName, ChartExPrefix);
            if (instance.GeoLocation != null)
                instance.GeoLocation.Save(partManager, saveManager, writer, ChartExNamespace + "/geoLocation");
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_GeoLocation instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            // Write opens geoLocation with its coordinate and entity attributes. The optional
            // address is nested inside it.
            CT_GeoLocation.Write(partManager, elementName, instance.Latitude, instance.Longitude, instance.EntityName, instance.EntityType);
            if (instance.Address != null)
                instance.Address.Save(partManager, saveManager, writer, ChartExNamespace + "/address");
            

            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_Address instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_Address.Write(partManager, elementName, instance.Address1, instance.AdminDistrict1, instance.AdminDistrict2, instance.CountryRegion, instance.IsoCountryCode, instance.Locality, instance.PostalCode);
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_GeoDataEntityQueryResult instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            writer.WriteStartElement(elementName, ChartExPrefix);
            if (instance.GeoDataEntityQuery != null)
                instance.GeoDataEntityQuery.Save(partManager, saveManager, writer, ChartExNamespace + "/geoDataEntityQuery");
            if (instance.GeoData != null)
                instance.GeoData.Save(partManager, saveManager, writer, ChartExNamespace + "/geoData");
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_GeoDataEntityQuery instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_GeoDataEntityQuery.Write(partManager, elementName, instance.EntityId, instance.EntityType);
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_GeoData instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_GeoData.Write(partManager, elementName, instance.East, instance.EntityId, instance.EntityName, instance.North, instance.South, instance.West);

            // The geoPolygons wrapper is written by the List<CT_GeoPolygon> overload, and only
            // when the list has at least one polygon.
            if (instance.GeoPolygons != null)
				instance.GeoPolygons.Save(partManager, saveManager, writer);

            if (instance.Copyrights != null)
                instance.Copyrights.Save(partManager, saveManager, writer, ChartExNamespace + "/copyright", ChartExNamespace + "/copyrights", ChartExPrefix);

            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_GeoPolygons instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName = ChartExNamespace + "/geoPolygons")
        {
            // No wrapper is written here. The list overload writes the geoPolygons element itself,
            // so an empty list produces no output at all.
            var list = instance.GeoPolygon;
            if (list != null && list.Count > 0)
                list.Save(partManager, saveManager, writer);
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_Copyrights instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            writer.WriteStartElement(elementName, ChartExPrefix);
            // Null for the list name means no extra wrapper is written; the enclosing element is
            // already open.
            if (instance.Copyright != null)
                instance.Copyright.Save(partManager, saveManager, writer, ChartExNamespace + "/copyright", null, null);
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_GeoPolygon instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_GeoPolygon.Write(partManager, elementName, instance.NumPoints, instance.PcaRings, instance.PolygonId);
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_GeoDataPointToEntityQueryResult instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            writer.WriteStartElement(elementName, ChartExPrefix);
            if (instance.GeoDataPointQuery != null)
                instance.GeoDataPointQuery.Save(partManager, saveManager, writer, ChartExNamespace + "/geoDataPointQuery");
            if (instance.GeoDataPointToEntityQuery != null)
                instance.GeoDataPointToEntityQuery.Save(partManager, saveManager, writer, ChartExNamespace + "/geoDataPointToEntityQuery");
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_GeoDataPointQuery instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_GeoDataPointQuery.Write(partManager, elementName, instance.EntityType, instance.Latitude, instance.Longitude);
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_GeoDataPointToEntityQuery instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_GeoDataPointToEntityQuery.Write(partManager, elementName, instance.EntityId, instance.EntityType);
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_GeoChildEntitiesQueryResult instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            writer.WriteStartElement(elementName, ChartExPrefix);
            if (instance.GeoChildEntitiesQuery != null)
                instance.GeoChildEntitiesQuery.Save(partManager, saveManager, writer, ChartExNamespace + "/geoChildEntitiesQuery");
            if (instance.GeoChildEntities != null)
                instance.GeoChildEntities.Save(partManager, saveManager, writer, ChartExNamespace + "/geoChildEntities", ChartExPrefix);
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_GeoChildEntitiesQuery instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_GeoChildEntitiesQuery.Write(partManager, elementName, instance.EntityId);
            if (instance.GeoChildTypes != null)
                foreach (var item in instance.GeoChildTypes)
                    item.Save(partManager, saveManager, writer, ChartExNamespace + "/entityType");
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_GeoChildEntities instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            writer.WriteStartElement(elementName, ChartExPrefix);
            if (instance.GeoHierarchyEntity != null)
                foreach (var item in instance.GeoHierarchyEntity)
                    item.Save(partManager, saveManager, writer, ChartExNamespace + "/geoHierarchyEntity");
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_GeoChildTypes instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            writer.WriteStartElement(elementName, ChartExPrefix);
            if (instance.EntityType != null)
                foreach (var item in instance.EntityType)
                    item.Save(partManager, saveManager, writer, ChartExNamespace + "/entityType");
            writer.WriteEndElement();

        }
        /// <summary>
        /// Writes the enum member name as the element text. Renaming an ST_EntityType member
        /// therefore changes the output.
        /// </summary>
        public static void Save(this ST_EntityType instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            writer.WriteStartElement(elementName, ChartExPrefix);
            writer.WriteValue(instance.ToString());
            writer.WriteEndElement();
        }
        public static void Save(this CT_GeoHierarchyEntity instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_GeoHierarchyEntity.Write(partManager, elementName, instance.EntityId, instance.EntityName, instance.EntityType);
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_CategoryAxisScaling instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_CategoryAxisScaling.Write(partManager, elementName, instance.GapWidth);
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_ValueAxisScaling instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_ValueAxisScaling.Write(partManager, elementName, instance.MajorUnit, instance.Max, instance.Min, instance.MinorUnit);
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_AxisUnits instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_AxisUnits.Write(partManager, elementName, instance.Unit);

            if (instance.UnitsLabel != null)
                instance.UnitsLabel.Save(partManager, saveManager, writer, ChartExNamespace + "/unitsLabel");
            if (instance.ExtLst != null)
                instance.ExtLst.Save(partManager, saveManager, writer, ChartExNamespace + "/extLst");

            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_Gridlines instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            writer.WriteStartElement(elementName, ChartExPrefix);
            if (instance.SpPr != null)
                instance.SpPr.Save(partManager, saveManager, writer, ChartExNamespace + "/spPr");
            if (instance.ExtLst != null)
                instance.ExtLst.Save(partManager, saveManager, writer, ChartExNamespace + "/extLst");

            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_TickMarks instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_TickMarks.Write(partManager, elementName, instance.Type);
            if (instance.ExtLst != null)
                instance.ExtLst.Save(partManager, saveManager, writer, ChartExNamespace + "/extLst");
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_TickLabels instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            writer.WriteStartElement(elementName, ChartExPrefix);
            if (instance.ExtLst != null)
                instance.ExtLst.Save(partManager, saveManager, writer, ChartExNamespace + "/extLst");
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_AxisUnitsLabel instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            writer.WriteStartElement(elementName, ChartExPrefix);
            if (instance.Tx != null)
                instance.Tx.Save(partManager, saveManager, writer, ChartExNamespace + "/tx");

            if (instance.SpPr != null)
                instance.SpPr.Save(partManager, saveManager, writer, ChartExNamespace + "/spPr");
            if (instance.TxPr != null)
                instance.TxPr.Save(partManager, saveManager, writer, ChartExNamespace + "/txPr");
            if (instance.ExtLst != null)
                instance.ExtLst.Save(partManager, saveManager, writer, ChartExNamespace + "/extLst");
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_FormatOverride instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_FormatOverride.Write(partManager, elementName, instance.Idx);

            if (instance.SpPr != null)
                instance.SpPr.Save(partManager, saveManager, writer, ChartExNamespace + "/spPr");
            if (instance.ExtLst != null)
                instance.ExtLst.Save(partManager, saveManager, writer, ChartExNamespace + "/extLst");

            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_HeaderFooter instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            CT_HeaderFooter.Write(partManager, elementName, instance.AlignWithMargins, instance.DifferentFirst, instance.DifferentOddEven);

            if (instance.OddHeader != null)
                instance.OddHeader.Save(partManager, saveManager, writer, ChartExNamespace + "/oddHeader");
            if (instance.OddFooter != null)
                instance.OddFooter.Save(partManager, saveManager, writer, ChartExNamespace + "/oddFooter");
            if (instance.EvenHeader != null)
                instance.EvenHeader.Save(partManager, saveManager, writer, ChartExNamespace + "/evenHeader");
            if (instance.EvenFooter != null)
                instance.EvenFooter.Save(partManager, saveManager, writer, ChartExNamespace + "/evenFooter");
            if (instance.FirstHeader != null)
                instance.FirstHeader.Save(partManager, saveManager, writer, ChartExNamespace + "/firstHeader");
            if (instance.FirstFooter != null)
                instance.FirstFooter.Save(partManager, saveManager, writer, ChartExNamespace + "/firstFooter");

            writer.WriteEndElement();

        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_PageMargins instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_PageMargins.Write(partManager, elementName, instance.B, instance.Footer, instance.Header, instance.L, instance.R, instance.T);
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_PageSetup instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_PageSetup.Write(partManager, elementName, instance.BlackAndWhite, instance.Copies, instance.Draft, instance.FirstPageNumber, instance.HorizontalDpi, instance.Orientation, instance.PaperSize, instance.UseFirstPageNumber, instance.VerticalDpi);
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_Extension instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			CT_Extension.Write(partManager, elementName, instance.Uri);
            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_StringLevel instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
            // A string level with no points is left out entirely, including its lvl element, not
            // written as an empty level.
            var pts = instance.Pt;
            if (pts == null || pts.Count == 0)
                return;

            // Written only after the emptiness check, so the element is never opened unless points
            // follow.
            CT_StringLevel.Write(partManager, elementName, instance.Name, instance.PtCount);

            foreach (var item in pts)
                item.Save(partManager, saveManager, writer, ChartExNamespace + "/pt");

            writer.WriteEndElement();
        }

        /// <summary>
        /// Save or write the corresponding object to part.
        /// </summary>
        /// <param name="instance">Current instance</param>
        /// <param name="partManager">The part manager that manages the part in which to write.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="writer">The XML writer with which to write-out the XML of the element.</param>
        /// <param name="elementName">This is the element name, and if <c>null</c> is passed in, the default value is used instead.</param>
        public static void Save(this CT_ColorMapping instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
        {
			// Attributes only. Its extension list uses the DrawingML main namespace, not the
			// chartex one.
			CT_ColorMapping.Write(partManager, elementName, instance.Accent1, instance.Accent2, instance.Accent3, instance.Accent4, instance.Accent5, instance.Accent6, instance.Bg1, instance.Bg2, instance.FolHlink, instance.Hlink, instance.Tx1, instance.Tx2);
            if (instance.ExtLst != null)
                instance.ExtLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/extLst");
            writer.WriteEndElement();
        }

        #region List<> Extension Methods
        /// <summary>
        /// Null or empty lists write nothing, not even an empty wrapper element.
        /// </summary>
        internal static void Save(this List<CT_FormatOverride> instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName = ChartExNamespace + "/fmtOvrs")
        {
            if (instance == null || instance.Count == 0)
                return;
            writer.WriteStartElement(elementName, ChartExPrefix);
            foreach (var item in instance)
                item.Save(partManager, saveManager, writer, ChartExNamespace + "/fmtOvr");
            writer.WriteEndElement();
        }

        internal static void Save(this List<CT_Extension> instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName = ChartExNamespace + "/extLst")
        {
            if (instance == null || instance.Count == 0)
                return;
            writer.WriteStartElement(elementName, ChartExPrefix);
            foreach (var item in instance)
                item.Save(partManager, saveManager, writer, ChartExNamespace + "/ext");
            writer.WriteEndElement();
        }

        /// <summary>
        /// No wrapper element. Each entry becomes a sibling data element under the current parent.
        /// </summary>
        internal static void Save(this List<CT_Data> instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer)
        {
            if (instance == null || instance.Count == 0)
                return;
            foreach (var item in instance)
                item.Save(partManager, saveManager, writer, ChartExNamespace + "/data");
        }

        /// <summary>
        /// Each level becomes a sibling lvl element; there is no wrapper element.
        /// </summary>
        internal static void Save(this List<CT_NumericLevel> instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer)
        {
            if (instance == null || instance.Count == 0)
                return;
            foreach (var item in instance)
                item.Save(partManager, saveManager, writer, ChartExNamespace + "/lvl");
        }

        internal static void Save(this List<CT_StringLevel> instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer)
        {
            if (instance == null || instance.Count == 0)
                return;
            foreach (var item in instance)
                item.Save(partManager, saveManager, writer, ChartExNamespace + "/lvl");
        }

        /// <summary>
        /// Each id becomes an axisId sibling; there is no wrapper element.
        /// </summary>
        internal static void Save(this List<ST_AxisId> instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer)
        {
            if (instance == null || instance.Count == 0)
                return;
            foreach (var item in instance)
                item.Save(partManager, saveManager, writer, ChartExNamespace + "/axisId");
        }

        internal static void Save(this List<CT_GeoLocationQueryResult> instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer)
        {
            if (instance == null || instance.Count == 0)
                return;
            writer.WriteStartElement(ChartExNamespace + "/geoLocationQueryResults", ChartExPrefix);
            foreach (var item in instance)
                item.Save(partManager, saveManager, writer, ChartExNamespace + "/geoLocationQueryResult");
            writer.WriteEndElement();
        }

        internal static void Save(this List<CT_GeoDataEntityQueryResult> instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer)
        {
            if (instance == null || instance.Count == 0)
                return;
            writer.WriteStartElement(ChartExNamespace + "/geoDataEntityQueryResults", ChartExPrefix);
            foreach (var item in instance)
                item.Save(partManager, saveManager, writer, ChartExNamespace + "/geoDataEntityQueryResult");
            writer.WriteEndElement();
        }

        internal static void Save(this List<CT_GeoDataPointToEntityQueryResult> instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer)
        {
            if (instance == null || instance.Count == 0)
                return;
            writer.WriteStartElement(ChartExNamespace + "/geoDataPointToEntityQueryResults", ChartExPrefix);
            foreach (var item in instance)
                item.Save(partManager, saveManager, writer, ChartExNamespace + "/geoDataPointToEntityQueryResult");
            writer.WriteEndElement();
        }

        internal static void Save(this List<CT_GeoChildEntitiesQueryResult> instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer)
        {
            if (instance == null || instance.Count == 0)
                return;
            writer.WriteStartElement(ChartExNamespace + "/geoChildEntitiesQueryResults", ChartExPrefix);
            foreach (var item in instance)
                item.Save(partManager, saveManager, writer, ChartExNamespace + "/geoChildEntitiesQueryResult");
            writer.WriteEndElement();
        }

        /// <summary>
        /// A null or empty listElementName writes the entities directly under the current parent,
        /// without a wrapper.
        /// </summary>
        internal static void Save(this List<CT_GeoHierarchyEntity> instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string listElementName, string nsPrefix)
        {
            if (instance == null || instance.Count == 0)
                return;

            bool hasList = !string.IsNullOrEmpty(listElementName);
            if (hasList)
                writer.WriteStartElement(listElementName, nsPrefix);

            foreach (var item in instance)
                item.Save(partManager, saveManager, writer, ChartExNamespace + "/geoHierarchyEntity");

            if (hasList)
                writer.WriteEndElement();
        }

        internal static void Save(this List<CT_GeoPolygon> instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer)
        {
            if (instance == null || instance.Count == 0)
                return;
            writer.WriteStartElement(ChartExNamespace + "/geoPolygons", ChartExPrefix);
            foreach (var item in instance)
                item.Save(partManager, saveManager, writer, ChartExNamespace + "/geoPolygon");
            writer.WriteEndElement();
        }

        /// <summary>
        /// The item name is passed through unchanged, and the wrapper is optional, as in the
        /// overload above.
        /// </summary>
        internal static void Save(this List<string> instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string itemElementName, string listElementname, string nsPrefix)
        {
            if (instance == null || instance.Count == 0)
                return;

            bool hasList = !string.IsNullOrEmpty(listElementname);
            if (hasList)
                writer.WriteStartElement(listElementname, nsPrefix);

            foreach (var item in instance)
                item.Save(partManager, saveManager, writer, itemElementName);

            if (hasList)
                writer.WriteEndElement();
        }
        #endregion // List<> Extension Methods

        #region To___
        #region ST_DataLabelPos
        public static DataLabelPosition ToDataLabelPosition(this ST_DataLabelPos instance)
        {
            switch (instance)
            {
                case ST_DataLabelPos.b: return DataLabelPosition.Below;
                case ST_DataLabelPos.bestFit: return DataLabelPosition.BestFit;
                case ST_DataLabelPos.ctr: return DataLabelPosition.Center;
                case ST_DataLabelPos.inBase: return DataLabelPosition.InsideBase;
                case ST_DataLabelPos.inEnd: return DataLabelPosition.InsideEnd;
                case ST_DataLabelPos.l: return DataLabelPosition.Left;
                case ST_DataLabelPos.outEnd: return DataLabelPosition.OutsideEnd;
                case ST_DataLabelPos.r: return DataLabelPosition.Right;
                case ST_DataLabelPos.t: return DataLabelPosition.Above;
            }

            // Values not listed above, such as a value missing from the switch, fall back to
            // Default.
            return DataLabelPosition.Default;
        }
        /// <summary>
        /// DataLabelPosition.Default, and any unlisted value, is written as outEnd.
        /// </summary>
        public static ST_DataLabelPos To_ST_DataLabelPos(this DataLabelPosition instance)
        {
            switch (instance)
            {
                case DataLabelPosition.Above: return ST_DataLabelPos.t;
                case DataLabelPosition.Below: return ST_DataLabelPos.b;
                case DataLabelPosition.BestFit: return ST_DataLabelPos.bestFit;
                case DataLabelPosition.Center: return ST_DataLabelPos.ctr;
                case DataLabelPosition.InsideBase: return ST_DataLabelPos.inBase;
                case DataLabelPosition.InsideEnd: return ST_DataLabelPos.inEnd;
                case DataLabelPosition.Left: return ST_DataLabelPos.l;
                case DataLabelPosition.Right: return ST_DataLabelPos.r;
                    
            }
            // Default is ST_DataLabelPos.outEnd.
            return ST_DataLabelPos.outEnd;
        }
        #endregion // ST_DataLabelPos

        #region ST_SidePos/ST_PosAlign
        /// <summary>
        /// Top and bottom legends ignore align. For left and right legends, align max means bottom
        /// and align min means top. For example, (r, min) maps to TopRight.
        /// </summary>
        public static LegendPosition ToLegendPosition(this ST_SidePos pos, ST_PosAlign align)
        {
            switch (pos)
            {
                case ST_SidePos.b:
                    return LegendPosition.Bottom;
                case ST_SidePos.l:
                    switch (align)
                    {
                        case ST_PosAlign.max:
                            return LegendPosition.BottomLeft;
                        case ST_PosAlign.min:
                            return LegendPosition.TopLeft;
                        default:
                            return LegendPosition.Left;
                    }
                case ST_SidePos.r:
                    switch (align)
                    {
                        case ST_PosAlign.max:
                            return LegendPosition.BottomRight;
                        case ST_PosAlign.min:
                            return LegendPosition.TopRight;
                        default:
                            return LegendPosition.Right;
                    }
            }
            // Default is top
            return LegendPosition.Top;
        }
        public static Tuple<ST_SidePos, ST_PosAlign> FromLegendPosition(this LegendPosition instance)
        {
            // These initial values are kept for any LegendPosition without a case below, so such a
            // value is written as bottom/centre.
            ST_SidePos pos = ST_SidePos.b;
            ST_PosAlign align = ST_PosAlign.ctr;

            switch (instance)
            {
                // Null tells the caller there is no side/align pair to write for these positions.
                case LegendPosition.Custom:
                case LegendPosition.Default:
                    return null;

                case LegendPosition.Bottom:
                    pos = ST_SidePos.b;
                    align = ST_PosAlign.ctr;
                    break;
                case LegendPosition.BottomLeft:
                    pos = ST_SidePos.l;
                    align = ST_PosAlign.max;
                    break;
                case LegendPosition.BottomRight:
                    pos = ST_SidePos.r;
                    align = ST_PosAlign.max;
                    break;
                case LegendPosition.Left:
                    pos = ST_SidePos.l;
                    align = ST_PosAlign.ctr;
                    break;
                case LegendPosition.Right:
                    pos = ST_SidePos.r;
                    align = ST_PosAlign.ctr;
                    break;
                case LegendPosition.Top:
                    pos = ST_SidePos.t;
                    align = ST_PosAlign.ctr;
                    break;
                // The corner positions are expressed as the left or right side plus an alignment,
                // the reverse of ToLegendPosition.
                case LegendPosition.TopLeft:
                    pos = ST_SidePos.l;
                    align = ST_PosAlign.min;
                    break;
                case LegendPosition.TopRight:
                    pos = ST_SidePos.r;
                    align = ST_PosAlign.min;
                    break;
            }

            return new Tuple<ST_SidePos, ST_PosAlign>(pos, align);
        }
        #endregion // ST_SidePos/ST_PosAlign

        #region ST_TickMarksType
        public static TickMark ToTickMark(this ST_TickMarksType instance)
        {
            switch (instance)
            {
                case ST_TickMarksType.cross: return TickMark.Cross;
                case ST_TickMarksType._in: return TickMark.Inside;
                case ST_TickMarksType._out: return TickMark.Outside;
            }

            // Default of none.
            return TickMark.None;
        }

        public static ST_TickMarksType To_ST_TickMarksType(this TickMark instance)
        {
            switch (instance)
            {
                case TickMark.Cross: return ST_TickMarksType.cross;
                case TickMark.Inside: return ST_TickMarksType._in;
                case TickMark.Outside: return ST_TickMarksType._out;
                case TickMark.None:
                // Any unlisted TickMark is written as none.
                default: return ST_TickMarksType.none;
            }
        }
        #endregion // ST_TickMarksType

        #region ST_AxisUnit
        public static DisplayUnit ToDisplayUnit(this ST_AxisUnit instance)
        {
            switch (instance)
            {
                // The file format uses short-scale names while the model uses long-scale ones. For
                // example, billions is ThousandMillions (10^9) and trillions is MillionMillions
                // (10^12).
                case ST_AxisUnit.billions: return DisplayUnit.ThousandMillions;
                case ST_AxisUnit.hundredMillions: return DisplayUnit.HundredMillions;
                case ST_AxisUnit.hundreds: return DisplayUnit.Hundreds;
                case ST_AxisUnit.hundredThousands: return DisplayUnit.HundredThousands;
                case ST_AxisUnit.millions: return DisplayUnit.Millions;
                case ST_AxisUnit.percentage: return DisplayUnit.Percentage;
                case ST_AxisUnit.tenMillions: return DisplayUnit.TenMillions;
                case ST_AxisUnit.tenThousands: return DisplayUnit.TenThousands;
                case ST_AxisUnit.thousands: return DisplayUnit.Thousands;
                case ST_AxisUnit.trillions: return DisplayUnit.MillionMillions;
            }
            // Default is none
            return DisplayUnit.None;
        }
        #endregion // ST_AxisUnit

        #region CT_Text
        public static DML.Chart.CT_Tx To_CT_Tx(this CT_Text instance)
        {
            if (instance == null)
                return null;

            // Only the rich text is carried over; any txData formula reference is dropped.
            return new DML.Chart.CT_Tx() { Rich = instance.Rich };
        }
        #endregion // CT_Text

        #region ST_ParentLabelLayout
        public static ParentLabelLayout ToParentLabelLayout(this ST_ParentLabelLayout instance)
        {
            switch (instance)
            {
                case ST_ParentLabelLayout.none: return ParentLabelLayout.None;
                case ST_ParentLabelLayout.banner: return ParentLabelLayout.Banner;
                    
            }
            // Default is .overlapping
            return ParentLabelLayout.Overlapping;
        }
        public static ST_ParentLabelLayout To_ST_ParentLabelLayout(this ParentLabelLayout instance)
        {
            switch (instance)
            {
                case ParentLabelLayout.None: return ST_ParentLabelLayout.none;
                case ParentLabelLayout.Banner: return ST_ParentLabelLayout.banner;
            }           

            // Default is .overlapping
            return ST_ParentLabelLayout.overlapping;
        }
        #endregion // ST_ParentLabelLayout

        #region ChartType
        /// <summary>
        /// Chart types not listed here, including Histogram, fall back to clusteredColumn.
        /// </summary>
        public static ST_SeriesLayout To_ST_SeriesLayout(this ChartType instance)
        {
            switch(instance)
            {
                case ChartType.BoxAndWhisker: return ST_SeriesLayout.boxWhisker;
                case ChartType.Pareto: return ST_SeriesLayout.paretoLine;
                case ChartType.Sunburst: return ST_SeriesLayout.sunburst;
                case ChartType.Treemap: return ST_SeriesLayout.treemap;
                case ChartType.Waterfall: return ST_SeriesLayout.waterfall;
                case ChartType.Funnel: return ST_SeriesLayout.funnel;
                case ChartType.RegionMap: return ST_SeriesLayout.regionMap; 
            }

            // Default should be clusteredColumn.
            return ST_SeriesLayout.clusteredColumn;
        }
        #endregion // ChartType
        #endregion // To___

        #region Initialize
        /// <summary>
        /// Rebuilds the axis list from the chart and replaces any previous contents. The list stays
        /// empty for chart types that have no axes in this schema or are not handled by the switch.
        /// </summary>
        public static void InitializeFrom(this List<CT_Axis> instance, WorksheetChart igChart, Sheet sheet, WorkbookSaveManagerExcel2007 saveManager)
        {
            if (instance == null)
                return;

            instance.Clear();

            List<Axis> serializableAxes = new List<Axis>();

            // Only charts that are supported in chartEx schema
            switch (igChart.ChartType)
            {
                case ChartType.BoxAndWhisker:
                case ChartType.Histogram:
                case ChartType.Waterfall:
                    // The collection indexer may return null when the chart lacks that axis. Null
                    // entries are skipped in the loop below.
                    serializableAxes.Add(igChart.AxisCollection[AxisType.Category, AxisGroup.Primary]);
                    serializableAxes.Add(igChart.AxisCollection[AxisType.Value, AxisGroup.Primary]);
                    break;
                case ChartType.Pareto:
                    serializableAxes.Add(igChart.AxisCollection[AxisType.Category, AxisGroup.Primary]);
                    serializableAxes.Add(igChart.AxisCollection[AxisType.Value, AxisGroup.Primary]);
                    // Pareto adds a secondary value axis for its cumulative-percentage line, so
                    // its chart writes three axes.
                    serializableAxes.Add(igChart.AxisCollection[AxisType.Value, AxisGroup.Secondary]);
                    break;
                case ChartType.Sunburst:
                case ChartType.Treemap:
                case ChartType.RegionMap:
                    // No axes used.
                    return;
                case ChartType.Funnel:
                    serializableAxes.Add(igChart.AxisCollection[AxisType.Category, AxisGroup.Primary]);
                    serializableAxes.Add(igChart.AxisCollection[AxisType.Value, AxisGroup.Primary]);
                    break;
            }

            // Reached with an empty list when the chart type has no case in the switch.
            if (serializableAxes.Count == 0)
                return;

            foreach (Axis igAxis in serializableAxes)
            {
                if (igAxis != null)
                {
                    CT_Axis xlAxis = new CT_Axis();
                    xlAxis.InitializeFrom(igAxis, igChart, sheet, saveManager);
                    instance.Add(xlAxis);
                }
            }
        }

        public static void InitializeFrom(this CT_Axis instance, Axis igAxis, WorksheetChart igChart, Sheet sheet, WorkbookSaveManagerExcel2007 saveManager)
        {
            // A null model axis leaves the CT_Axis unchanged.
            if (igAxis == null)
                return;

            // The model id is cast to uint because the file's axis id is unsigned.
            instance.Id = (uint)igAxis.AxisID;
            instance.Hidden = !igAxis.Visible;

            // Category axes get category scaling only. Every other axis type is treated as a value
            // axis.
            if (igAxis.Type == AxisType.Category)
            {
                double? gapWidth = null;
                // The model stores gap width as a percentage, and the file stores it as a ratio.
                // For example, 150 becomes 1.5. When there is no value, a null ratio is written,
                // which leaves it automatic.
                if (igAxis.GapWidth.HasValue)
                    gapWidth = (double)igAxis.GapWidth.Value / 100.0;

                instance.CatScaling = new CT_CategoryAxisScaling()
                {
                    GapWidth = new ST_GapWidthRatio()
                    {
                        Value = gapWidth
                    }
                };
            }
            else
            {
                double? max = null;
                double? min = null;
                // An auto bound stays null, so the file leaves it automatic rather than fixing the
                // current value.
                if (!igAxis.MaximumScaleIsAuto)
                    max = igAxis.MaximumScale;
                if (!igAxis.MinimumScaleIsAuto)
                    min = igAxis.MinimumScale;

                instance.ValScaling = new CT_ValueAxisScaling()
                {
                    Max = new ST_DoubleOrAutomatic() { Value = max },
                    Min = new ST_DoubleOrAutomatic() { Value = min }
                };

                // DisplayUnit.None has no file equivalent. When it is null, no units element is
                // written.
                ST_AxisUnit? xlDisplayUnit = To_ST_AxisUnit(igAxis.DisplayUnit);
                if (xlDisplayUnit.HasValue)
                {
                    instance.Units = new CT_AxisUnits()
                    {
                        Unit = xlDisplayUnit.Value
                    };

                    // The units label is only built when a display unit is written; without one
                    // the label would have no units element to sit in.
                    if (igAxis.DisplayUnitLabel != null)
                        instance.Units.UnitsLabel = To_CT_AxisUnitsLabel(igAxis, sheet, saveManager);
                }
            }

            // .MajorGridLines & .MinorGridLines
            if (igAxis.MajorGridLines != null)
            {
                instance.MajorGridlines = new CT_Gridlines()
                {
                    SpPr = ChartSerializer.To_CT_ShapeProperties_DML(sheet, null, igAxis.MajorGridLines)
                };
            }

            if (igAxis.MinorGridLines != null)
            {
                instance.MinorGridlines = new CT_Gridlines()
                {
                    SpPr = ChartSerializer.To_CT_ShapeProperties_DML(sheet, null, igAxis.MinorGridLines)
                };
            }

            // .NumberFormat & .NumberFormatLinked
            instance.NumFmt = new CT_NumberFormat()
            {
                FormatCode = igAxis.TickLabels.NumberFormat,
                SourceLinked = igAxis.TickLabels.NumberFormatLinked
            };

            // .TickLines
            if (igAxis.TickLines != null)
            {
                instance.SpPr = ChartSerializer.To_CT_ShapeProperties_DML(sheet, null, igAxis.TickLines);
            }

            Infragistics.Reveal.Documents.Excel.Charts.TickLabels igTickLabels = igAxis.TickLabels;

            // .FontFormat, .Format & .ReadingOrder --> To_CT_TextBody_DML
            if (igTickLabels.ShouldSerializeTextProperties())
            {
                double rotation = -1000d;

                // Create a new CT_TextBodyProperties_DML and set its properties.
                CT_TextBodyProperties_DML props = ChartSerializer.To_CT_TextBodyProperties_DML(
                    sheet,
                    rotation,
                    default(TextHorizontalOverflow?),
                    TextVerticalOverflow.Ellipsis,
                    TextDirection.Horizontal,
                    true,
                    VerticalTitleAlignment.Center
                    );

                // After creating the DML equivalent to .FontFormat, .Format, .ReadingOrder, we can combine it into a CT_TextBody_DML.
                instance.TxPr = ChartSerializer.To_CT_TextBody_DML(
                    txbdyPr: props,
                    font: igTickLabels.FontResolved,
                    text: null,
                    readingOrder: igTickLabels.ReadingOrder,
                    sheet: sheet
                , ignoreDefaultTextSettings: true
                );
            }

            // An empty tickLabels element is always emitted.
            instance.TickLabels = new CT_TickLabels();

            // Both tick mark elements are always written. Unlisted values become none.
            ST_TickMarksType mtMinor = To_ST_TickMarksType(igAxis.MinorTickMark);
            ST_TickMarksType mtMajor = To_ST_TickMarksType(igAxis.MajorTickMark);
            instance.MajorTickMarks = new CT_TickMarks() { Type = mtMajor };
            instance.MinorTickMarks = new CT_TickMarks() { Type = mtMinor };

            Infragistics.Reveal.Documents.Excel.Charts.ChartTitle igTitle = igAxis.AxisTitle;
            if (igTitle != null)
            {
                instance.Title = ChartExSerializer.To_CT_AxisTitle(igTitle, sheet);
            }
        }

        /// <summary>
        /// Builds the units label. Explicit label text comes first, then text derived from the
        /// display unit. When neither yields text, only text formatting is written.
        /// </summary>
        private static CT_AxisUnitsLabel To_CT_AxisUnitsLabel(Axis igAxis, Sheet sheet, WorkbookSaveManagerExcel2007 saveManager)
        {
            DisplayUnitLabel igUnitLabel = igAxis != null ? igAxis.DisplayUnitLabel : null;
            if (igUnitLabel == null)
                return null;

            // Create a new CT_TextBodyProperties_DML and set its properties.
            CT_TextBodyProperties_DML props = ChartSerializer.To_CT_TextBodyProperties_DML(
                sheet,
                igUnitLabel.Rotation,
                TextHorizontalOverflow.Clip,
                TextVerticalOverflow.Clip,
                igUnitLabel.TextDirection,
                igUnitLabel.WrapText,
                default(VerticalTitleAlignment?)
                );

            var xlUnitLabel = new CT_AxisUnitsLabel
            {
                SpPr = ChartSerializer.To_CT_ShapeProperties_DML(sheet, igUnitLabel.Fill, igUnitLabel.Border)
            };

            FormattedString formattedString = igUnitLabel.Text;
            if (formattedString == null)
            {
                // Custom units have no localized name, so the custom multiplier itself is used as
                // the label text.
                if (igAxis.DisplayUnit == DisplayUnit.Custom)
                {
                    // Uses the current culture, so the label reads as the user would see the
                    // number. For example, 2500 formats with that culture's separators.
                    formattedString = new FormattedString(igAxis.DisplayUnitCustom.ToString(CultureInfo.CurrentCulture));
                }
                else
                {
                    // Otherwise, "DisplayUnit_XXX" localized text.
                    var unitText = saveManager.GetLocalizedDisplayUnitDisplayString(igAxis.DisplayUnit);
                    // When no localized string exists for the unit, the label falls through to the
                    // text-properties-only branch below.
                    if (unitText != null)
                        formattedString = new FormattedString(unitText);
                }
            }

            if (formattedString != null)
            {
                var text = ChartSerializer.To_CT_TextBody_DML(
                    txbdyPr: props,
                    font: igUnitLabel.DefaultFont,
                    text: formattedString,
                    readingOrder: igUnitLabel.ReadingOrder,
                    sheet: sheet);

                // Explicit text goes in tx, with the font carried in the same rich body.
                xlUnitLabel.Tx = new CT_Text() { Rich = text };
            }
            else
            {
                // With no text, only the text properties are saved, and the label text is left to
                // the reading application.
                xlUnitLabel.TxPr = ChartSerializer.To_CT_TextBody_DML(
                    txbdyPr: props,
                    font: igUnitLabel.DefaultFont,
                    text: null,
                    readingOrder: igUnitLabel.ReadingOrder,
                    sheet: sheet);
            }

            return xlUnitLabel;
        }
        #endregion // Initialize

        #region To___
        #region ST_AxisUnit To_ST_AxisUnit(Infragistics.Reveal.Documents.Excel.Charts.DisplayUnit)
        public static ST_AxisUnit? To_ST_AxisUnit(Infragistics.Reveal.Documents.Excel.Charts.DisplayUnit instance)
        {
            switch (instance)
            {
                case Infragistics.Reveal.Documents.Excel.Charts.DisplayUnit.HundredMillions: return ST_AxisUnit.hundredMillions;
                case Infragistics.Reveal.Documents.Excel.Charts.DisplayUnit.HundredThousands: return ST_AxisUnit.hundredThousands;
                // Custom has no file value, so it is written as hundreds. The custom multiplier
                // appears only in the label text.
                case Infragistics.Reveal.Documents.Excel.Charts.DisplayUnit.Custom:
                case Infragistics.Reveal.Documents.Excel.Charts.DisplayUnit.Hundreds: return ST_AxisUnit.hundreds;
                case Infragistics.Reveal.Documents.Excel.Charts.DisplayUnit.MillionMillions: return ST_AxisUnit.trillions;
                case Infragistics.Reveal.Documents.Excel.Charts.DisplayUnit.Millions: return ST_AxisUnit.millions;
                case Infragistics.Reveal.Documents.Excel.Charts.DisplayUnit.Percentage: return ST_AxisUnit.percentage;
                case Infragistics.Reveal.Documents.Excel.Charts.DisplayUnit.TenMillions: return ST_AxisUnit.tenMillions;
                case Infragistics.Reveal.Documents.Excel.Charts.DisplayUnit.TenThousands: return ST_AxisUnit.tenThousands;
                case Infragistics.Reveal.Documents.Excel.Charts.DisplayUnit.ThousandMillions: return ST_AxisUnit.billions;
                case Infragistics.Reveal.Documents.Excel.Charts.DisplayUnit.Thousands: return ST_AxisUnit.thousands;

                default:
                // None, and any value not listed, returns null so that no units element is
                // written.
                case Infragistics.Reveal.Documents.Excel.Charts.DisplayUnit.None:
                    // None is not supported
                    return null;
            }
        }
        #endregion //ST_AxisUnit To_ST_AxisUnit(Infragistics.Reveal.Documents.Excel.Charts.DisplayUnit)

        #region ST_GeoProjectionType
        public static GeographicMapProjection To_GeographicMapProjection(this ST_GeoProjectionType instance)
        {
            switch (instance)
            {
                case ST_GeoProjectionType.mercator: return GeographicMapProjection.Mercator;
                case ST_GeoProjectionType.miller: return GeographicMapProjection.Miller;
                case ST_GeoProjectionType.robinson: return GeographicMapProjection.Robinson;
            }
            // Any projection other than mercator, miller or robinson, including albers, reads as
            // Albers.
            return GeographicMapProjection.Albers;
        }

        public static ST_GeoProjectionType To_ST_GeoProjectionType(this GeographicMapProjection instance)
        {
            switch (instance)
            {
                case GeographicMapProjection.Mercator: return ST_GeoProjectionType.mercator;
                case GeographicMapProjection.Miller: return ST_GeoProjectionType.miller;
                case GeographicMapProjection.Robinson: return ST_GeoProjectionType.robinson;
            }
            return ST_GeoProjectionType.albers;
        }
        #endregion // ST_GeoProjectionType

        #region ST_GeoMappingLevel
        public static GeographicMappingArea To_GeographicMappingArea(this ST_GeoMappingLevel instance)
        {
            switch (instance)
            {
                case ST_GeoMappingLevel.countryRegion: return GeographicMappingArea.CountryOrRegion;
                case ST_GeoMappingLevel.county: return GeographicMappingArea.County;
                case ST_GeoMappingLevel.countryRegionList: return GeographicMappingArea.MultipleCountriesOrRegions;
                case ST_GeoMappingLevel.dataOnly: return GeographicMappingArea.DataOnly;
                case ST_GeoMappingLevel.postalCode: return GeographicMappingArea.PostalCode;
                case ST_GeoMappingLevel.state: return GeographicMappingArea.State;
                case ST_GeoMappingLevel.world: return GeographicMappingArea.World;
            }
            // Unlisted levels read as CountryOrRegion.
            return GeographicMappingArea.CountryOrRegion;
        }

        public static ST_GeoMappingLevel To_ST_GeoMappingLevel(this GeographicMappingArea instance)
        {
            switch (instance)
            {
                case GeographicMappingArea.CountryOrRegion: return ST_GeoMappingLevel.countryRegion;
                case GeographicMappingArea.County: return ST_GeoMappingLevel.county;
                case GeographicMappingArea.MultipleCountriesOrRegions: return ST_GeoMappingLevel.countryRegionList;
                case GeographicMappingArea.PostalCode: return ST_GeoMappingLevel.postalCode;
                case GeographicMappingArea.State: return ST_GeoMappingLevel.state;
                case GeographicMappingArea.World: return ST_GeoMappingLevel.world;
            }
            // Unlisted areas are written as dataOnly. This default differs from the reading
            // direction, so an unlisted value does not round-trip.
            return ST_GeoMappingLevel.dataOnly;
        }
        #endregion // ST_GeoMappingLevel

        #region ST_RegionLabelLayout
        public static GeographicMapLabels To_GeographicMapLabels(this ST_RegionLabelLayout instance)
        {
            switch (instance)
            {
                case ST_RegionLabelLayout.bestFitOnly: return GeographicMapLabels.BestFit;
                case ST_RegionLabelLayout.showAll: return GeographicMapLabels.ShowAll;
            }
            // Any value other than bestFitOnly or showAll, including none, reads as None.
            return GeographicMapLabels.None;
        }

        public static ST_RegionLabelLayout To_ST_RegionLabelLayout(this GeographicMapLabels instance)
        {
            switch (instance)
            {
                case GeographicMapLabels.BestFit: return ST_RegionLabelLayout.bestFitOnly;
                case GeographicMapLabels.ShowAll: return ST_RegionLabelLayout.showAll;
            }
            return ST_RegionLabelLayout.none;
        }
        #endregion // ST_RegionLabelLayout
        #endregion // To___
    }
}
