/*
 * Writes chart-style and color-style objects as XML, with one Save extension per element type.
 * Each Save first opens its element, mostly through the type's static Write, which also carries
 * the attribute values. It then saves each child that is set, in a fixed order, and closes its own
 * element last with WriteEndElement. Nested objects are written by calling their own Save with the
 * same part manager, save manager and writer, so every child is written between its parent's start
 * and end. Child element names are passed as the chartStyle namespace URI followed by the local
 * name.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.ChartStyle
{
    using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
    using System.Globalization;

    internal static class ChartStyleExtensions
    {
        public static void Save(this CT_ColorStyle instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
        {
            // Opens the color-style element with its id and meth attributes.
            CT_ColorStyle.Write(partManager, elementName, instance.Id, instance.Meth);
            // The namespace declaration has to follow Write directly, while the start tag is still
            // open. Once the first child is written, no more declarations can be added to this
            // element.
            writer.WriteNamespaceDeclaration(DrawingMLMain.Instance, false);
            // A null Colors list is skipped and an empty one writes nothing. Colors take no
            // element name here, unlike the variations below.
            if (instance.Colors != null)
            {
                foreach (var color in instance.Colors)
                {
                    color.Save(partManager, saveManager, writer);
                }
            }
            if (instance.Variations != null)
            {
                foreach (var variation in instance.Variations)
                {
                    // Each variation is written as one variation element, after all the colors.
                    variation.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/variation");
                }
            }
            if (instance.ExtLst != null)
            {
                instance.ExtLst.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/extLst");
            }
            // Closes the element opened by CT_ColorStyle.Write. It must follow the last child, or
            // that child would end up outside the color style.
            writer.WriteEndElement();
        }

        /// <summary>
        /// Unlike most Save methods here, this one opens its element directly with the cs prefix
        /// instead of through a static Write, so the element has no attributes. Its only content is
        /// the optional group.
        /// </summary>
        public static void Save(this CT_ColorStyleVariation instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
        {
            writer.WriteStartElement(elementName, ChartStyleUtils.NamespacePrefix);
            if (instance.Group != null)
            {
                // The group gets a null element name, as it does in the style-reference overloads.
                instance.Group.Save(partManager, saveManager, writer, null);
            }
            writer.WriteEndElement();
        }

        /// <summary>
        /// Child elements go out in one fixed order, alphabetical by local name, with extLst last.
        /// Moving a call changes the order of elements in the saved part, so add new entries at
        /// their alphabetical position, before extLst.
        /// </summary>
        public static void Save(this CT_ChartStyle instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
        {
            // Opens the chart-style element with its id attribute, before any namespace
            // declaration or child.
            CT_ChartStyle.Write(partManager, elementName, instance.Id);
            // The DrawingML namespace is declared while the start tag is still open, so it must
            // come before the first entry below.
            partManager.XmlWriteManager.WriteNamespaceDeclaration(DrawingMLMain.Instance, false);
            // Each entry that is set becomes one child element, and a null entry writes nothing.
            if (instance.AxisTitle != null)
            {
                instance.AxisTitle.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/axisTitle");
            }
            if (instance.CategoryAxis != null)
            {
                instance.CategoryAxis.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/categoryAxis");
            }
            if (instance.ChartArea != null)
            {
                instance.ChartArea.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/chartArea");
            }
            if (instance.DataLabel != null)
            {
                instance.DataLabel.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/dataLabel");
            }
            if (instance.DataLabelCallout != null)
            {
                instance.DataLabelCallout.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/dataLabelCallout");
            }
            if (instance.DataPoint != null)
            {
                instance.DataPoint.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/dataPoint");
            }
            if (instance.DataPoint3D != null)
            {
                instance.DataPoint3D.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/dataPoint3D");
            }
            if (instance.DataPointLine != null)
            {
                instance.DataPointLine.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/dataPointLine");
            }
            if (instance.DataPointMarker != null)
            {
                instance.DataPointMarker.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/dataPointMarker");
            }
            if (instance.DataPointMarkerLayout != null)
            {
                instance.DataPointMarkerLayout.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/dataPointMarkerLayout");
            }
            if (instance.DataPointWireframe != null)
            {
                instance.DataPointWireframe.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/dataPointWireframe");
            }
            if (instance.DataTable != null)
            {
                instance.DataTable.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/dataTable");
            }
            if (instance.DownBar != null)
            {
                instance.DownBar.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/downBar");
            }
            if (instance.DropLine != null)
            {
                instance.DropLine.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/dropLine");
            }
            if (instance.ErrorBar != null)
            {
                instance.ErrorBar.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/errorBar");
            }
            if (instance.Floor != null)
            {
                instance.Floor.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/floor");
            }
            if (instance.GridlineMajor != null)
            {
                instance.GridlineMajor.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/gridlineMajor");
            }
            if (instance.GridlineMinor != null)
            {
                instance.GridlineMinor.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/gridlineMinor");
            }
            if (instance.HiLoLine != null)
            {
                instance.HiLoLine.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/hiLoLine");
            }
            if (instance.LeaderLine != null)
            {
                instance.LeaderLine.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/leaderLine");
            }
            if (instance.Legend != null)
            {
                instance.Legend.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/legend");
            }
            if (instance.PlotArea != null)
            {
                instance.PlotArea.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/plotArea");
            }
            if (instance.PlotArea3D != null)
            {
                instance.PlotArea3D.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/plotArea3D");
            }
            if (instance.SeriesAxis != null)
            {
                instance.SeriesAxis.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/seriesAxis");
            }
            if (instance.SeriesLine != null)
            {
                instance.SeriesLine.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/seriesLine");
            }
            if (instance.Title != null)
            {
                instance.Title.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/title");
            }
            if (instance.Trendline != null)
            {
                instance.Trendline.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/trendline");
            }
            if (instance.TrendlineLabel != null)
            {
                instance.TrendlineLabel.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/trendlineLabel");
            }
            if (instance.UpBar != null)
            {
                instance.UpBar.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/upBar");
            }
            if (instance.ValueAxis != null)
            {
                instance.ValueAxis.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/valueAxis");
            }
            if (instance.Wall != null)
            {
                instance.Wall.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/wall");
            }
            // extLst is written after every style entry, whichever of them are set.
            if (instance.ExtLst != null)
            {
                instance.ExtLst.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/extLst");
            }
            // Closes the chart-style element once every present entry and the extension list are
            // inside it.
            writer.WriteEndElement();
        }

        public static void Save(this CT_StyleEntry instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
        {
            // Opens the style entry with its mods attribute. The children follow in a fixed
            // sequence: lnRef, lineWidthScale, fillRef, effectRef, fontRef, spPr, defRPr, bodyPr
            // and extLst.
            CT_StyleEntry.Write(partManager, elementName, instance.Mods);
            if (instance.LnRef != null)
            {
                instance.LnRef.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/lnRef");
            }
            // A LineWidthScale of zero writes no lineWidthScale element. A value such as 1.5 is
            // written as 1.5 in the invariant culture, so a locale with a decimal comma cannot
            // turn it into 1,5.
            if (instance.LineWidthScale != 0)
            {
                // The entry holds this value as a plain number, not a child object with a Save, so
                // its element is opened, filled and closed inline. That keeps it between lnRef and
                // fillRef.
                writer.WriteStartElement("http://schemas.microsoft.com/office/drawing/2012/chartStyle/lineWidthScale", ChartStyleUtils.NamespacePrefix);
                writer.WriteValue(instance.LineWidthScale.ToString(CultureInfo.InvariantCulture));
                writer.WriteEndElement();
            }
            if (instance.FillRef != null)
            {
                instance.FillRef.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/fillRef");
            }
            if (instance.EffectRef != null)
            {
                instance.EffectRef.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/effectRef");
            }
            if (instance.FontRef != null)
            {
                instance.FontRef.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/fontRef");
            }
            if (instance.SpPr != null)
            {
                // The shape properties, default run properties and body properties come after the
                // four references.
                instance.SpPr.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/spPr");
            }
            if (instance.DefRPr != null)
            {
                instance.DefRPr.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/defRPr");
            }
            if (instance.BodyPr != null)
            {
                instance.BodyPr.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/bodyPr");
            }
            if (instance.ExtLst != null)
            {
                instance.ExtLst.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/extLst");
            }
            // Closes the style entry after its extension list.
            writer.WriteEndElement();
        }

        public static void Save(this CT_MarkerLayout instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
        {
            // Marker layout carries only its size and symbol attributes, so the element is closed
            // directly after Write with no children.
            CT_MarkerLayout.Write(partManager, elementName, instance.Size, instance.Symbol);
            writer.WriteEndElement();
        }

        public static void Save(this CT_StyleReference instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
        {
            // Opens a style reference with its mods and idx attributes. The style color then comes
            // before the group.
            CT_StyleReference.Write(partManager, elementName, instance.Mods, instance.Idx);
            if (instance.StyleClr != null)
            {
                // Like the colors of a color style, the style color is saved without an element
                // name.
                instance.StyleClr.Save(partManager, saveManager, writer);
            }
            if (instance.Group != null)
            {
                instance.Group.Save(partManager, saveManager, writer, null);
            }
            writer.WriteEndElement();
        }

        public static void Save(this CT_FontReference_ChartStyle instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
        {
            // Follows the same sequence as the CT_StyleReference overload, for the font reference
            // type: mods and idx, then the style color, then the group.
            CT_FontReference_ChartStyle.Write(partManager, elementName, instance.Mods, instance.Idx);
            if (instance.StyleClr != null)
            {
                instance.StyleClr.Save(partManager, saveManager, writer);
            }
            if (instance.Group != null)
            {
                instance.Group.Save(partManager, saveManager, writer, null);
            }
            // Closes the font reference after its optional group.
            writer.WriteEndElement();
        }
    }
}
