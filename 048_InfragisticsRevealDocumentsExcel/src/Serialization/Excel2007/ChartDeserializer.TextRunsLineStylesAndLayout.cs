/*
 * Handlers that each turn one DrawingML text, line-style or chart-layout XML element into an
 * object-model node and attach it to an enclosing node. Every handler follows the same path. It
 * casts the part manager, asks Get or SerializationUtils.GetISupportSetPropertyImpl for the
 * current node of the type it can attach to, and silently returns when there is none. Otherwise it
 * builds the child, either empty or read from the element, and stores it through a typed property
 * or SetProperty with an ElementPropertyIds key. Nodes passed to Push are the ones later handlers
 * retrieve, as LoadCustDash and LoadDs or LoadManualLayout and LoadLayoutTarget show, so a parent
 * element's handler must run before its children's handlers.
 */
using System;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{

    internal partial class ChartDeserializer
    {
        /// <summary>
        /// Creates the underline-fill wrapper empty and stores it under ULFILL_05 before pushing
        /// it, so the wrapper is already attached when nested handlers fill it.
        /// </summary>
        public static void LoadUFill( XmlPartManagerBase partManager )
        {
            ObjectModelChartPartManager pmgr = partManager as ObjectModelChartPartManager;
            CT_TextCharacterProperties_DML txCharProps = Get<CT_TextCharacterProperties_DML>( pmgr, false );
            // A missing character-properties parent makes the element a no-op rather than an
            // error, so a uFill found in any other context is dropped.
            if( txCharProps == null )
                return;

            CT_TextUnderlineFillGroupWrapper uFill = new CT_TextUnderlineFillGroupWrapper();
            txCharProps.SetProperty( ElementPropertyIds.ULFILL_05, uFill );
            Push( pmgr, uFill );
        }

        /// <summary>
        /// LoadLatin, LoadEa, LoadCs and LoadSym differ only in the element name given to
        /// Read_CT_TextFont and the property they set. None of them pushes, so the font never
        /// becomes the current node for later handlers.
        /// </summary>
        public static void LoadLatin( XmlPartManagerBase partManager )
        {
            ObjectModelChartPartManager pmgr = partManager as ObjectModelChartPartManager;
            CT_TextCharacterProperties_DML txCharProps = Get<CT_TextCharacterProperties_DML>( pmgr, false );
            if( txCharProps == null )
                return;
            // The full element name is passed so the shared reader reads this element, not the ea,
            // cs or sym forms that use the same type.
            CT_TextFont font = DMLUtils.Read_CT_TextFont( pmgr, "http://purl.oclc.org/ooxml/drawingml/main/latin" );
            txCharProps.Latin = font;
        }

        public static void LoadEa( XmlPartManagerBase partManager )
        {
            ObjectModelChartPartManager pmgr = partManager as ObjectModelChartPartManager;
            CT_TextCharacterProperties_DML txCharProps = Get<CT_TextCharacterProperties_DML>( pmgr, false );
            if( txCharProps == null )
                return;
            CT_TextFont font = DMLUtils.Read_CT_TextFont( pmgr, "http://purl.oclc.org/ooxml/drawingml/main/ea" );
            txCharProps.Ea = font;
        }

        public static void LoadCs( XmlPartManagerBase partManager )
        {
            ObjectModelChartPartManager pmgr = partManager as ObjectModelChartPartManager;
            CT_TextCharacterProperties_DML txCharProps = Get<CT_TextCharacterProperties_DML>( pmgr, false );
            if( txCharProps == null )
                return;
            CT_TextFont font = DMLUtils.Read_CT_TextFont( pmgr, "http://purl.oclc.org/ooxml/drawingml/main/cs" );
            txCharProps.Cs = font;
        }

        public static void LoadSym( XmlPartManagerBase partManager )
        {
            ObjectModelChartPartManager pmgr = partManager as ObjectModelChartPartManager;
            CT_TextCharacterProperties_DML txCharProps = Get<CT_TextCharacterProperties_DML>( pmgr, false );
            if( txCharProps == null )
                return;
            CT_TextFont font = DMLUtils.Read_CT_TextFont( pmgr, "http://purl.oclc.org/ooxml/drawingml/main/sym" );
            txCharProps.Sym = font;
        }

        /// <summary>
        /// The hyperlink is pushed after being stored in HlinkClick so that a nested snd element
        /// reaches it through LoadSnd.
        /// </summary>
        public static void LoadHlinkClick( XmlPartManagerBase partManager )
        {
            ObjectModelChartPartManager pmgr = partManager as ObjectModelChartPartManager;
            CT_TextCharacterProperties_DML txCharProps = Get<CT_TextCharacterProperties_DML>( pmgr, false );
            if( txCharProps == null )
                return;
            CT_Hyperlink hlink = DMLUtils.Read_CT_Hyperlink( pmgr, "http://purl.oclc.org/ooxml/drawingml/main/hlinkClick" );
            txCharProps.HlinkClick = hlink;
            Push( pmgr, hlink );
        }

        /// <summary>
        /// Same steps as LoadHlinkClick, but with the hlinkMouseOver name, and the result goes to
        /// HlinkMouseOver.
        /// </summary>
        public static void LoadHlinkMouseOver( XmlPartManagerBase partManager )
        {
            ObjectModelChartPartManager pmgr = partManager as ObjectModelChartPartManager;
            CT_TextCharacterProperties_DML txCharProps = Get<CT_TextCharacterProperties_DML>( pmgr, false );
            if( txCharProps == null )
                return;
            CT_Hyperlink hlink = DMLUtils.Read_CT_Hyperlink( pmgr, "http://purl.oclc.org/ooxml/drawingml/main/hlinkMouseOver" );
            txCharProps.HlinkMouseOver = hlink;
            Push( pmgr, hlink );
        }

        /// <summary>
        /// Preset dashes are read completely here and stored under PRSTDASH_05. Nothing is pushed,
        /// unlike the custom dash list, which is built from child elements.
        /// </summary>
        public static void LoadPrstDash( XmlPartManagerBase partManager )
        {
            ObjectModelChartPartManager pmgr = partManager as ObjectModelChartPartManager;
            CT_LineProperties_DML lineProps = Get<CT_LineProperties_DML>( pmgr, false );
            if( lineProps == null )
                return;
            CT_PresetLineDashProperties dashProps = DMLUtils.Read_CT_PresetLineDashProperties( pmgr );
            lineProps.SetProperty( ElementPropertyIds.PRSTDASH_05, dashProps );
        }

        /// <summary>
        /// The list starts empty and is pushed so each following ds element, handled by LoadDs,
        /// appends one stop. For example, two ds children produce Ds with two entries in document
        /// order.
        /// </summary>
        public static void LoadCustDash( XmlPartManagerBase partManager )
        {
            ObjectModelChartPartManager pmgr = partManager as ObjectModelChartPartManager;
            CT_LineProperties_DML lineProps = Get<CT_LineProperties_DML>( pmgr, false );
            if( lineProps == null )
                return;
            CT_DashStopList dashList = new CT_DashStopList();
            lineProps.SetProperty( ElementPropertyIds.CUSTDASH_05, dashList );
            Push( pmgr, dashList );
        }

        /// <summary>
        /// The round join reads no attributes and is pushed after being stored under ROUND_05, so
        /// it becomes the current node for later Get calls.
        /// </summary>
        public static void LoadRound( XmlPartManagerBase partManager )
        {
            ObjectModelChartPartManager pmgr = partManager as ObjectModelChartPartManager;
            CT_LineProperties_DML lineProps = Get<CT_LineProperties_DML>( pmgr, false );
            if( lineProps == null )
                return;
            CT_LineJoinRound lineJoin = new CT_LineJoinRound();
            lineProps.SetProperty( ElementPropertyIds.ROUND_05, lineJoin );
            Push( pmgr, lineJoin );
        }

        /// <summary>
        /// The bevel join is created with no attributes read and is not pushed, so no later handler
        /// can find it as a parent.
        /// </summary>
        public static void LoadBevel( XmlPartManagerBase partManager )
        {
            ObjectModelChartPartManager pmgr = partManager as ObjectModelChartPartManager;
            CT_LineProperties_DML lineProps = Get<CT_LineProperties_DML>( pmgr, false );
            if( lineProps == null )
                return;
            CT_LineJoinBevel lineJoin = new CT_LineJoinBevel();
            lineProps.SetProperty( ElementPropertyIds.BEVEL_05, lineJoin );
        }

        /// <summary>
        /// Unlike round and bevel, the miter join is read from the element through
        /// Read_CT_LineJoinMiterProperties, which returns the value stored under MITER_05.
        /// </summary>
        public static void LoadMiter( XmlPartManagerBase partManager )
        {
            ObjectModelChartPartManager pmgr = partManager as ObjectModelChartPartManager;
            CT_LineProperties_DML lineProps = Get<CT_LineProperties_DML>( pmgr, false );
            if( lineProps == null )
                return;
            CT_LineJoinMiterProperties lineJoin = DMLUtils.Read_CT_LineJoinMiterProperties( pmgr );
            lineProps.SetProperty( ElementPropertyIds.MITER_05, lineJoin );
        }

        /// <summary>
        /// Head and tail ends go to plain properties rather than SetProperty, so a second headEnd
        /// in the same line properties overwrites the first.
        /// </summary>
        public static void LoadHeadEnd( XmlPartManagerBase partManager )
        {
            ObjectModelChartPartManager pmgr = partManager as ObjectModelChartPartManager;
            CT_LineProperties_DML lineProps = Get<CT_LineProperties_DML>( pmgr, false );
            if( lineProps == null )
                return;
            CT_LineEndProperties lineEnd = DMLUtils.Read_CT_LineEndProperties( pmgr );
            lineProps.HeadEnd = lineEnd;
        }

        /// <summary>
        /// Same reader as LoadHeadEnd, with the result stored in TailEnd instead.
        /// </summary>
        public static void LoadTailEnd( XmlPartManagerBase partManager )
        {
            ObjectModelChartPartManager pmgr = partManager as ObjectModelChartPartManager;
            CT_LineProperties_DML lineProps = Get<CT_LineProperties_DML>( pmgr, false );
            if( lineProps == null )
                return;
            CT_LineEndProperties lineEnd = DMLUtils.Read_CT_LineEndProperties( pmgr );
            lineProps.TailEnd = lineEnd;
        }

        /// <summary>
        /// A ds element is kept only when a CT_DashStopList pushed by LoadCustDash is current;
        /// without it the stop is discarded.
        /// </summary>
        public static void LoadDs( XmlPartManagerBase partManager )
        {
            ObjectModelChartPartManager pmgr = partManager as ObjectModelChartPartManager;
            CT_DashStopList dashList = Get<CT_DashStopList>( pmgr, false );
            if( dashList == null )
                return;
            CT_DashStop dashStop = DMLUtils.Read_CT_DashStop( pmgr );
            // Stops are appended, never replaced, so their order matches the order of the ds
            // elements in the document.
            dashList.Ds.Add( dashStop );
        }

        /// <summary>
        /// A sound is attached only to a hyperlink pushed by LoadHlinkClick or LoadHlinkMouseOver.
        /// The sound is then pushed in turn.
        /// </summary>
        public static void LoadSnd( XmlPartManagerBase partManager )
        {
            ObjectModelChartPartManager pmgr = partManager as ObjectModelChartPartManager;
            CT_Hyperlink hlink = Get<CT_Hyperlink>( pmgr, false );
            if( hlink == null )
                return;
            CT_EmbeddedWAVAudioFile wav = DMLUtils.Read_CT_EmbeddedWAVAudioFile( pmgr );
            hlink.Snd = wav;
            Push( pmgr, wav );
        }

        /// <summary>
        /// Paragraph properties can belong either to a paragraph or to a text field. The shared
        /// helper returns the current node when it matches one of these two types.
        /// </summary>
        public static void LoadPPr( XmlPartManagerBase partManager )
        {
            ObjectModelChartPartManager pmgr = partManager as ObjectModelChartPartManager;
            Type[] targetTypes = new Type[] { typeof( CT_TextParagraph_DML ), typeof( CT_TextField ) };
            Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty target = SerializationUtils.GetISupportSetPropertyImpl( pmgr, targetTypes, false );
            if( target == null )
                return;

            // The element is read through partManager, which is the same object as pmgr, and the
            // result is stored under the paragraphProperties key.
            CT_TextParagraphProperties_DML txParaProps = CT_TextParagraphProperties_DML.Read( partManager );
            target.SetProperty( ElementPropertyIds.paragraphProperties, txParaProps );
            Push( pmgr, txParaProps );
        }

        /// <summary>
        /// A run is created with no content. Its rPr and t children reach it later through LoadRPr
        /// and LoadT, which both list CT_RegularTextRun_DML as a target, so the push must happen
        /// first.
        /// </summary>
        public static void LoadR( XmlPartManagerBase partManager )
        {
            ObjectModelChartPartManager pmgr = partManager as ObjectModelChartPartManager;
            CT_TextParagraph_DML txPara = Get<CT_TextParagraph_DML>( pmgr, false );
            if( txPara == null )
                return;
            CT_RegularTextRun_DML txRun = new CT_RegularTextRun_DML();
            txPara.SetProperty( ElementPropertyIds.TxRun_Paragraph, txRun );
            Push( pmgr, txRun );
        }

        /// <summary>
        /// A line break is pushed so LoadRPr can give it character properties. LoadT does not list
        /// CT_TextLineBreak as a target, so a break never receives text.
        /// </summary>
        public static void LoadBr( XmlPartManagerBase partManager )
        {
            ObjectModelChartPartManager pmgr = partManager as ObjectModelChartPartManager;
            CT_TextParagraph_DML txPara = Get<CT_TextParagraph_DML>( pmgr, false );
            if( txPara == null )
                return;
            CT_TextLineBreak txBreak = new CT_TextLineBreak();
            txPara.SetProperty( ElementPropertyIds.TxBreak, txBreak );
            Push( pmgr, txBreak );
        }

        /// <summary>
        /// The field's id and type attributes are read before the object is built. The field is
        /// pushed so its pPr, rPr and t children can find it as their target.
        /// </summary>
        public static void LoadFld( XmlPartManagerBase partManager )
        {
            ObjectModelChartPartManager pmgr = partManager as ObjectModelChartPartManager;
            CT_TextParagraph_DML txPara = Get<CT_TextParagraph_DML>( pmgr, false );
            if( txPara == null )
                return;
            String id, type;
            CT_TextField.Read( pmgr, out id, out type );
            CT_TextField txField = new CT_TextField
            {
                Id = id,
                Type = type
            };
            txPara.SetProperty( ElementPropertyIds.FLD_05, txField );
            Push( pmgr, txField );
        }

        /// <summary>
        /// End-of-paragraph properties are read under their own element name and pushed. This lets
        /// the font, hyperlink and uFill handlers, which look up CT_TextCharacterProperties_DML,
        /// attach to them just as they do to an rPr.
        /// </summary>
        public static void LoadEndParaRPr( XmlPartManagerBase partManager )
        {
            ObjectModelChartPartManager pmgr = partManager as ObjectModelChartPartManager;
            CT_TextParagraph_DML txPara = Get<CT_TextParagraph_DML>( pmgr, false );
            if( txPara == null )
                return;
            CT_TextCharacterProperties_DML txCharProps = CT_TextCharacterProperties_DML.Read( pmgr, "http://purl.oclc.org/ooxml/drawingml/main/endParaRPr" );
            txPara.EndParaRPr = txCharProps;
            Push( pmgr, txCharProps );
        }

        /// <summary>
        /// The character properties are stored under the same key whichever of run, break or field
        /// is current. They are pushed so nested font and hyperlink elements attach to them.
        /// </summary>
        public static void LoadRPr( XmlPartManagerBase partManager )
        {
            ObjectModelChartPartManager pmgr = partManager as ObjectModelChartPartManager;
            Type[] targetTypes = new Type[] { typeof( CT_RegularTextRun_DML ), typeof( CT_TextLineBreak ), typeof( CT_TextField ) };
            Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty target = SerializationUtils.GetISupportSetPropertyImpl( pmgr, targetTypes, false );
            if( target == null )
                return;

            CT_TextCharacterProperties_DML txCharProps = CT_TextCharacterProperties_DML.Read( pmgr, "http://purl.oclc.org/ooxml/drawingml/main/rPr" );
            target.SetProperty( ElementPropertyIds.TxCharacterProperties_Paragraph, txCharProps );
            Push( pmgr, txCharProps );
        }

        /// <summary>
        /// The element's text is taken as-is from CurrentElementValue and stored under TType_05 on
        /// the current run or field.
        /// </summary>
        public static void LoadT( XmlPartManagerBase partManager )
        {
            ObjectModelChartPartManager pmgr = partManager as ObjectModelChartPartManager;
            Type[] targetTypes = new Type[] { typeof( CT_RegularTextRun_DML ), typeof( CT_TextField ) };
            Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty target = SerializationUtils.GetISupportSetPropertyImpl( pmgr, targetTypes, false );
            if( target == null )
                return;
            // An empty t element passes along whatever CurrentElementValue holds for it; no
            // trimming or check is done here.
            String valText = pmgr.XmlReadManager.CurrentElementValue;
            target.SetProperty( ElementPropertyIds.TType_05, valText );
        }

        /// <summary>
        /// The manual layout starts empty and is pushed. Only the layoutTarget, xMode, yMode and
        /// wMode handlers below fill it, and each needs it current.
        /// </summary>
        public static void LoadManualLayout( XmlPartManagerBase partManager )
        {
            ObjectModelChartPartManager pmgr = partManager as ObjectModelChartPartManager;
            CT_Layout layout = Get<CT_Layout>( pmgr, false );
            if( layout == null )
                return;
            CT_ManualLayout manualLayout = new CT_ManualLayout();
            layout.ManualLayout = manualLayout;
            Push( pmgr, manualLayout );
        }

        /// <summary>
        /// The val attribute is read into an ST_LayoutTarget first and then wrapped. A repeated
        /// layoutTarget element replaces the earlier one.
        /// </summary>
        public static void LoadLayoutTarget( XmlPartManagerBase partManager )
        {
            ObjectModelChartPartManager pmgr = partManager as ObjectModelChartPartManager;
            CT_ManualLayout manualLayout = Get<CT_ManualLayout>( pmgr, false );
            if( manualLayout == null )
                return;
            ST_LayoutTarget val;
            CT_LayoutTarget.Read( pmgr, out val );
            CT_LayoutTarget layoutTarget = new CT_LayoutTarget
            {
                Val = val
            };
            manualLayout.LayoutTarget = layoutTarget;
        }

        /// <summary>
        /// LoadXMode, LoadYMode and LoadWMode share CT_LayoutMode.Read and differ only in which
        /// ManualLayout property receives the wrapped value.
        /// </summary>
        public static void LoadXMode( XmlPartManagerBase partManager )
        {
            ObjectModelChartPartManager pmgr = partManager as ObjectModelChartPartManager;
            CT_ManualLayout manualLayout = Get<CT_ManualLayout>( pmgr, false );
            if( manualLayout == null )
                return;
            ST_LayoutMode val;
            CT_LayoutMode.Read( pmgr, out val );
            CT_LayoutMode xMode = new CT_LayoutMode
            {
                Val = val
            };
            manualLayout.XMode = xMode;
        }

        /// <summary>
        /// Same steps as LoadXMode, with the result going to YMode.
        /// </summary>
        public static void LoadYMode( XmlPartManagerBase partManager )
        {
            ObjectModelChartPartManager pmgr = partManager as ObjectModelChartPartManager;
            CT_ManualLayout manualLayout = Get<CT_ManualLayout>( pmgr, false );
            if( manualLayout == null )
                return;
            ST_LayoutMode val;
            CT_LayoutMode.Read( pmgr, out val );
            CT_LayoutMode yMode = new CT_LayoutMode
            {
                Val = val
            };
            manualLayout.YMode = yMode;
        }

        /// <summary>
        /// Same steps as LoadXMode, with the result going to WMode. This is the last layout handler
        /// here that fills the pushed CT_ManualLayout.
        /// </summary>
        public static void LoadWMode( XmlPartManagerBase partManager )
        {
            ObjectModelChartPartManager pmgr = partManager as ObjectModelChartPartManager;
            CT_ManualLayout manualLayout = Get<CT_ManualLayout>( pmgr, false );
            if( manualLayout == null )
                return;
            ST_LayoutMode val;
            CT_LayoutMode.Read( pmgr, out val );
            CT_LayoutMode wMode = new CT_LayoutMode
            {
                Val = val
            };
            manualLayout.WMode = wMode;
        }

    }
}
