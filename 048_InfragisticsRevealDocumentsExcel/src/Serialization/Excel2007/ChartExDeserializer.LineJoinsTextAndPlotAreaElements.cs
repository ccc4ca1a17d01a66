/*
 * Builds the object model for line joins, line ends, dash stops, text bodies and plot-area
 * elements while a chart-ex part is read, with one static handler per element. Most handlers cast
 * the part manager to ObjectModelChartExPartManager and fetch the expected parent object with Get.
 * If no parent is found they return with no effect; otherwise they build the child, directly or
 * through a Read helper that supplies its attributes, and attach it to the parent by assignment or
 * by list append. Handlers whose object can hold child elements then Push it, which is how later
 * handlers reach it: LoadPlotAreaRegion pushes the region that LoadPlotSurface and LoadSeries
 * fetch, and LoadSeries pushes the series that the value-color, data-point and label handlers
 * fetch. The pPr, rPr and t handlers accept several parent types and set values through
 * ISupportSetProperty with element property ids rather than typed setters.
 */
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;
using CT_LineJoinMiterProperties=Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_LineJoinMiterProperties;
using CT_SolidColorFillProperties=Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SolidColorFillProperties;
namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
    internal partial class ChartExDeserializer
    {
        /// <summary>
        /// Reads miter join settings and stores them in the join group of the enclosing line
        /// properties. Nothing is pushed, so the value is treated as a leaf.
        /// </summary>
        public static void LoadMiter(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_LineProperties_DML parent = Get<CT_LineProperties_DML>(pm, true);
            if (parent == null) return;

            // DMLUtils reads the attributes itself, so this handler only decides where the result
            // goes.
            CT_LineJoinMiterProperties value = DMLUtils.Read_CT_LineJoinMiterProperties(pm);
            parent.Group_Join.Miter = value;	
        }

        /// <summary>
        /// Shares the line-end reader with LoadTailEnd; only the target property differs. A
        /// repeated element overwrites the earlier value, so the last one read wins.
        /// </summary>
        public static void LoadHeadEnd(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_LineProperties_DML parent = Get<CT_LineProperties_DML>(pm, true);
            if (parent == null) return;

            CT_LineEndProperties value = DMLUtils.Read_CT_LineEndProperties(pm);
            parent.HeadEnd = value;	
        }

        /// <summary>
        /// Mirrors LoadHeadEnd but fills TailEnd. Both handlers need the same CT_LineProperties_DML
        /// parent.
        /// </summary>
        public static void LoadTailEnd(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_LineProperties_DML parent = Get<CT_LineProperties_DML>(pm, true);
            if (parent == null) return;

            CT_LineEndProperties value = DMLUtils.Read_CT_LineEndProperties(pm);
            parent.TailEnd = value;	
        }

        /// <summary>
        /// Appends rather than assigns, so every dash stop is kept in document order and duplicates
        /// stay as separate entries. For example, three stops read in a row give a Ds list of
        /// length three.
        /// </summary>
        public static void LoadDs(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_DashStopList parent = Get<CT_DashStopList>(pm, true);
            if (parent == null) return;

            CT_DashStop value = DMLUtils.Read_CT_DashStop(pm);
            parent.Ds.Add(value);	
        }

        /// <summary>
        /// Attaches the sound read for a hyperlink. Unlike the list handlers, a second sound
        /// replaces the first.
        /// </summary>
        public static void LoadSnd(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_Hyperlink parent = Get<CT_Hyperlink>(pm, true);
            if (parent == null) return;

            CT_EmbeddedWAVAudioFile value = DMLUtils.Read_CT_EmbeddedWAVAudioFile(pm);
            parent.Snd = value;	
        }

        /// <summary>
        /// Paragraph properties may sit under either a paragraph or a text field, so the parent is
        /// looked up by the allowed type list instead of Get.
        /// </summary>
        public static void LoadPPr(XmlPartManagerBase partManager)
        {
            Type[] allowedParentTypes = new Type[] {
            	typeof(CT_TextParagraph_DML),
            	typeof(CT_TextField)
            };
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            // The properties are read before the parent lookup, so they are built even when no
            // allowed parent is present.
            var value = CT_TextParagraphProperties_DML.Read(pm);
            ISupportSetProperty parent = SerializationUtils.GetISupportSetPropertyImpl(pm, allowedParentTypes, false);
            if (parent != null)
            	parent.SetProperty(ElementPropertyIds.A_pPr_14, value);
            // The push happens even when no parent was found, so nested elements still have an
            // object to attach to; in that case the result simply never reaches the model.
            Push(pm, value);
        }

        /// <summary>
        /// Creates an empty run and relies on its nested rPr and t handlers, which accept a
        /// CT_RegularTextRun_DML parent, to fill it.
        /// </summary>
        public static void LoadR(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_TextParagraph_DML parent = Get<CT_TextParagraph_DML>(pm, true);
            if (parent == null) return;
            
            CT_RegularTextRun_DML value = new CT_RegularTextRun_DML();
            // Added through the property-id setter instead of a typed property, so the paragraph
            // itself decides how runs are stored alongside breaks and fields.
            parent.SetProperty(ElementPropertyIds.A_r_5, value);
            Push(pm, value);
        }

        /// <summary>
        /// A line break can carry its own run properties, which is why it is pushed even though it
        /// has no text; LoadRPr lists CT_TextLineBreak among its allowed parents.
        /// </summary>
        public static void LoadBr(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_TextParagraph_DML parent = Get<CT_TextParagraph_DML>(pm, true);
            if (parent == null) return;
            
            CT_TextLineBreak value = new CT_TextLineBreak();
            parent.SetProperty(ElementPropertyIds.A_br_2, value);
            Push(pm, value);
        }

        /// <summary>
        /// A field is both a paragraph child and a text container: LoadPPr, LoadRPr and LoadT all
        /// accept CT_TextField as a parent.
        /// </summary>
        public static void LoadFld(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_TextParagraph_DML parent = Get<CT_TextParagraph_DML>(pm, true);
            if (parent == null) return;
            
            string id, type;
            // Id and type come from the element's attributes and are copied unchanged onto the new
            // field.
            CT_TextField.Read(pm, out id, out type);
            CT_TextField value = new CT_TextField() {
            	Id = id,
            	Type = type,
            };
            parent.SetProperty(ElementPropertyIds.A_fld_82, value);
            Push(pm, value);
        }

        /// <summary>
        /// Reads the properties that apply at the end of a paragraph and assigns them directly, so
        /// a second occurrence replaces the first.
        /// </summary>
        public static void LoadEndParaRPr(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_TextParagraph_DML parent = Get<CT_TextParagraph_DML>(pm, true);
            if (parent == null) return;

            // The same character-properties reader serves both this element and rPr; the element
            // name passed in is the only difference from LoadRPr.
            var value = CT_TextCharacterProperties_DML.Read(pm, "http://purl.oclc.org/ooxml/drawingml/main/endParaRPr");
            parent.EndParaRPr = value;
            Push(pm, value);
        }

        /// <summary>
        /// Run properties may belong to a run, a line break or a field, so the parent is found
        /// through ISupportSetProperty with that type list.
        /// </summary>
        public static void LoadRPr(XmlPartManagerBase partManager)
        {
            Type[] allowedParentTypes = new Type[] {
            	typeof(CT_RegularTextRun_DML),
            	typeof(CT_TextLineBreak),
            	typeof(CT_TextField)
            };
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            var value = CT_TextCharacterProperties_DML.Read(pm, "http://purl.oclc.org/ooxml/drawingml/main/rPr");
            ISupportSetProperty parent = SerializationUtils.GetISupportSetPropertyImpl(pm, allowedParentTypes, false);
            if (parent != null)
            	parent.SetProperty(ElementPropertyIds.A_rPr_14, value);
            	
            // As in LoadPPr, the value is pushed even if no allowed parent exists, so children of
            // the rPr element still resolve to it.
            Push(pm, value);
        }

        /// <summary>
        /// Stores the element's text content on a run or field. Text has no children, so nothing is
        /// pushed.
        /// </summary>
        public static void LoadT(XmlPartManagerBase partManager)
        {
            Type[] allowedParentTypes = new Type[] {
            	typeof(CT_RegularTextRun_DML),
            	typeof(CT_TextField)
            };
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            // The raw element value is taken straight from the XML read manager, with no
            // conversion or trimming here.
            var value = partManager.XmlReadManager.CurrentElementValue;
            ISupportSetProperty parent = SerializationUtils.GetISupportSetPropertyImpl(pm, allowedParentTypes, false);
            if (parent != null)
            	parent.SetProperty(ElementPropertyIds.A_t_205, value);
        }

        /// <summary>
        /// Creates the region and pushes it; LoadPlotSurface and LoadSeries both fetch it as their
        /// parent.
        /// </summary>
        public static void LoadPlotAreaRegion(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_PlotAreaEx parent = Get<CT_PlotAreaEx>(pm, true);
            if (parent == null) return;
            
            CT_PlotAreaRegion value = new CT_PlotAreaRegion();
            parent.PlotAreaRegion = value;
            Push(pm, value);
        }

        /// <summary>
        /// Each axis is appended, so a plot area with two axis elements ends up with two entries in
        /// Axes, in reading order.
        /// </summary>
        public static void LoadAxis(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_PlotAreaEx parent = Get<CT_PlotAreaEx>(pm, true);
            if (parent == null) return;
            
            uint id; bool? hidden;
            // Hidden is nullable and is copied as read, so no default is substituted here.
            CT_Axis.Read(pm, out id, out hidden);
            CT_Axis value = new CT_Axis() {Id = id, Hidden = hidden};
            parent.Axes.Add(value);
            Push(pm, value);
        }

        /// <summary>
        /// Assigns a fresh plot surface to the region; a repeated element replaces it.
        /// </summary>
        public static void LoadPlotSurface(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_PlotAreaRegion parent = Get<CT_PlotAreaRegion>(pm, true);
            if (parent == null) return;
            
            CT_PlotSurface value = new CT_PlotSurface();
            parent.PlotSurface = value;
            Push(pm, value);
        }

        /// <summary>
        /// Series are appended to the region's list and pushed, which makes the current series the
        /// parent for the value-color, data-point, label, data-id, layout and axis-id handlers.
        /// </summary>
        public static void LoadSeries(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_PlotAreaRegion parent = Get<CT_PlotAreaRegion>(pm, true);
            if (parent == null) return;
            
            // CT_Series.Read builds the series object itself, unlike the neighbouring handlers
            // that call a constructor.
            var value = CT_Series.Read(pm);
            parent.Series.Add(value);
            Push(pm, value);
        }

        /// <summary>
        /// Pushed so LoadMinColor, LoadMidColor and LoadMaxColor can find it as their parent.
        /// </summary>
        public static void LoadValueColors(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_Series parent = Get<CT_Series>(pm, true);
            if (parent == null) return;
            
            CT_ValueColors value = new CT_ValueColors();
            parent.ValueColors = value;
            Push(pm, value);
        }

        /// <summary>
        /// The optional count attribute is copied as a nullable int. The pushed object is then the
        /// parent for LoadMin and LoadMid.
        /// </summary>
        public static void LoadValueColorPositions(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_Series parent = Get<CT_Series>(pm, true);
            if (parent == null) return;
            
            int? count;
            CT_ValueColorPositions.Read(pm, out count);
            CT_ValueColorPositions value = new CT_ValueColorPositions() {Count = count};
            parent.ValueColorPositions = value;
            Push(pm, value);
        }

        /// <summary>
        /// Every data point is appended with its index; the index is not checked against existing
        /// points, so two points with the same index are both kept.
        /// </summary>
        public static void LoadDataPt(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_Series parent = Get<CT_Series>(pm, true);
            if (parent == null) return;
            
            uint idx;
            CT_DataPoint.Read(pm, out idx);
            CT_DataPoint value = new CT_DataPoint() {Idx = idx};
            parent.DataPoints.Add(value);
            Push(pm, value);
        }

        /// <summary>
        /// The optional position is copied as read onto a new labels object, which replaces any
        /// earlier labels on the series.
        /// </summary>
        public static void LoadDataLabels(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_Series parent = Get<CT_Series>(pm, true);
            if (parent == null) return;
            
            ST_DataLabelPos? pos;
            CT_DataLabels.Read(pm, out pos);
            CT_DataLabels value = new CT_DataLabels() {Pos = pos};
            parent.DataLabels = value;
            Push(pm, value);
        }

        /// <summary>
        /// The data id only carries a value attribute, so it is assigned without being pushed.
        /// </summary>
        public static void LoadDataId(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_Series parent = Get<CT_Series>(pm, true);
            if (parent == null) return;
            
            uint val;
            CT_DataId.Read(pm, out val);
            CT_DataId value = new CT_DataId() {Val = val};
            parent.DataId = value;
        }

        /// <summary>
        /// Creates empty layout properties for the series and pushes them for their own child
        /// elements.
        /// </summary>
        public static void LoadLayoutPr(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_Series parent = Get<CT_Series>(pm, true);
            if (parent == null) return;
            
            CT_SeriesLayoutProperties value = new CT_SeriesLayoutProperties();
            parent.LayoutPr = value;
            Push(pm, value);
        }

        /// <summary>
        /// Axis ids accumulate in the series' list in reading order and are not pushed, since the
        /// id is a plain value.
        /// </summary>
        public static void LoadAxisId(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_Series parent = Get<CT_Series>(pm, true);
            if (parent == null) return;
            
            var value = ST_AxisId.Read(pm);
            parent.AxisIds.Add(value);
        }

        /// <summary>
        /// The three color handlers differ only in which slot of CT_ValueColors they fill. Each
        /// creates an empty solid fill and pushes it so its color children attach to it.
        /// </summary>
        public static void LoadMinColor(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_ValueColors parent = Get<CT_ValueColors>(pm, true);
            if (parent == null) return;
            
            CT_SolidColorFillProperties value = new CT_SolidColorFillProperties();
            parent.MinColor = value;
            Push(pm, value);
        }

        /// <summary>
        /// Fills the middle slot; same pattern as LoadMinColor.
        /// </summary>
        public static void LoadMidColor(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_ValueColors parent = Get<CT_ValueColors>(pm, true);
            if (parent == null) return;
            
            CT_SolidColorFillProperties value = new CT_SolidColorFillProperties();
            parent.MidColor = value;
            Push(pm, value);
        }

        /// <summary>
        /// Fills the maximum slot; same pattern as LoadMinColor.
        /// </summary>
        public static void LoadMaxColor(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_ValueColors parent = Get<CT_ValueColors>(pm, true);
            if (parent == null) return;
            
            CT_SolidColorFillProperties value = new CT_SolidColorFillProperties();
            parent.MaxColor = value;
            Push(pm, value);
        }

        /// <summary>
        /// The minimum end position uses CT_ValueColorEndPosition, while LoadMid uses a separate
        /// middle-position type.
        /// </summary>
        public static void LoadMin(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_ValueColorPositions parent = Get<CT_ValueColorPositions>(pm, true);
            if (parent == null) return;
            
            CT_ValueColorEndPosition value = new CT_ValueColorEndPosition();
            parent.Min = value;
            Push(pm, value);
        }

        /// <summary>
        /// Fills the middle position of the value-color positions pushed by
        /// LoadValueColorPositions, and pushes it for its own child elements.
        /// </summary>
        public static void LoadMid(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_ValueColorPositions parent = Get<CT_ValueColorPositions>(pm, true);
            if (parent == null) return;
            
            CT_ValueColorMiddlePosition value = new CT_ValueColorMiddlePosition();
            parent.Mid = value;
            Push(pm, value);
        }

    }
}
