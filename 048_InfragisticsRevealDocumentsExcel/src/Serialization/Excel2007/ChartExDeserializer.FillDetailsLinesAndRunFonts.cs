/*
 * Builds the DrawingML fill, line, effect and text-run formatting objects of a chart-ex part as
 * the reader meets each element, with one static handler per element. Most handlers fetch the
 * enclosing model object with Get<T>(pm, true), attach a new or freshly read child to it, and, for
 * some children, hand that child to Push. The type pushed by one handler is the type a later
 * handler asks Get for, as with LoadStretch and LoadFillRect, or LoadLn and LoadPrstDash. When Get
 * returns null, the handler returns without attaching or pushing anything. LoadLn, LoadEffectLst
 * and LoadEffectDag work differently: they look for an ISupportSetProperty implementation among
 * text-character and shape properties instead of calling Get, and they push their object whether
 * or not a holder was found.
 */
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
    internal partial class ChartExDeserializer
    {
        #region Load Methods

        #region CT_GradientStopList

        /// <summary>
        /// Reads a gs element
        /// </summary>
        public static void LoadGs(XmlPartManagerBase partManager)
        {
            // The as cast yields null if the manager is of another type; every handler in this
            // class passes pm on without checking it.
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            ST_PositiveFixedPercentage pos;
            // The pos attribute is read before the parent list is looked up, so it is consumed
            // even when the stop is later dropped for lack of a list.
            CT_GradientStop.Read(pm, out pos);
            CT_GradientStop gradStop = new CT_GradientStop() { Pos = pos };

            CT_GradientStopList gsList = Get<CT_GradientStopList>(pm, true);
            if (gsList == null)
                return;
            // Stops are appended as their gs elements are met, so the list keeps the document's
            // order.
            gsList.Gs.Add(gradStop);

            // The stop is pushed only after it is in the list; a stop with no enclosing list is
            // neither stored nor pushed.
            Push(pm, gradStop); 
        }

        #endregion //CT_GradientStopList

        #region CT_PathShadeProperties

        /// <summary>
        /// Reads a fillToRect element
        /// </summary>
        public static void LoadFillToRect(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            // The rectangle's attributes are read first, so they are consumed whether or not a
            // path-shade parent exists; with no parent, the value is discarded.
            CT_RelativeRect fillToRect = DMLUtils.Read_CT_RelativeRect(pm);
            CT_PathShadeProperties x = Get<CT_PathShadeProperties>(pm, true);
            if (x == null)
                return;
            x.FillToRect = fillToRect;
        }

        #endregion //CT_PathShadeProperties

        #region CT_BlipFillProperties_DML

        /// <summary>
        /// Reads a srcRect element
        /// </summary>
        public static void LoadSrcRect(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            // Same order as LoadFillToRect: the source rectangle is read before the blip fill is
            // fetched, and it is discarded if none is found.
            CT_RelativeRect srcRect = DMLUtils.Read_CT_RelativeRect(pm);
            CT_BlipFillProperties_DML x = Get<CT_BlipFillProperties_DML>(pm, true);
            if (x == null)
                return;
            x.SrcRect = srcRect;
        }

        /// <summary>
        /// Reads a tile element
        /// </summary>
        public static void LoadTile(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_TileInfoProperties tile = DMLUtils.Read_CT_TileInfoProperties(pm);
            CT_BlipFillProperties_DML x = Get<CT_BlipFillProperties_DML>(pm, true);
            if (x == null)
                return;
            // The tile goes into the blip fill's Group, the same Group that LoadStretch writes its
            // Stretch into.
            x.Group.Tile = tile;
        }

        /// <summary>
        /// Reads a stretch element
        /// </summary>
        public static void LoadStretch(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_BlipFillProperties_DML x = Get<CT_BlipFillProperties_DML>(pm, true);
            if (x == null)
                return;

            // The stretch object is created only after a blip fill is found, and it is pushed as
            // the CT_StretchInfoProperties that LoadFillRect looks up.
            CT_StretchInfoProperties stretch = new CT_StretchInfoProperties();
            x.Group.Stretch = stretch;
            Push(pm, stretch);
        }

        #endregion //CT_BlipFillProperties_DML

        #region CT_StretchInfoProperties

        /// <summary>
        /// Reads a fillRect element
        /// </summary>
        public static void LoadFillRect(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_StretchInfoProperties x = Get<CT_StretchInfoProperties>(pm, true);
            if (x == null)
                return;

            // Unlike LoadFillToRect and LoadSrcRect, the rectangle is read only after the stretch
            // parent is found, so without one its attributes are left unread by this handler.
            CT_RelativeRect fillRect = DMLUtils.Read_CT_RelativeRect(pm);
            x.FillRect = fillRect;
        }
        #endregion //CT_StretchInfoProperties

        #region CT_PatternFillProperties

        /// <summary>
        /// Reads a fgClr element
        /// </summary>
        public static void LoadFgClr(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            // The color is created before the lookup; if no pattern fill is found, it is simply
            // dropped.
            CT_Color_DML c = new CT_Color_DML();
            CT_PatternFillProperties x = Get<CT_PatternFillProperties>(pm, true);
            if (x == null)
                return;
            x.FgClr = c;
            // The color is pushed as an empty CT_Color_DML; nothing in this handler sets its
            // content.
            Push(pm, c);
        }

        /// <summary>
        /// Reads a bgClr element
        /// </summary>
        public static void LoadBgClr(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_PatternFillProperties x = Get<CT_PatternFillProperties>(pm, true);
            if (x == null)
                return;

            // Same as LoadFgClr except that the color is built after the parent check, which gives
            // the same result.
            CT_Color_DML c = new CT_Color_DML();
            x.BgClr = c;
            Push(pm, c);
        }
        #endregion // CT_PatternFillProperties

        #region CT_ColorChangeEffect

        /// <summary>
        /// Reads a ClrFrom element
        /// </summary>
        public static void LoadClrFrom(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_ColorChangeEffect x = Get<CT_ColorChangeEffect>(pm, true);
            if (x == null)
                return;

            // ClrFrom and ClrTo each get their own color instance, which is pushed after being set
            // on the same color-change effect.
            CT_Color_DML c = new CT_Color_DML();
            x.ClrFrom = c;
            Push(pm, c);
        }

        /// <summary>
        /// Reads a ClrTo element
        /// </summary>
        public static void LoadClrTo(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_ColorChangeEffect x = Get<CT_ColorChangeEffect>(pm, true);
            if (x == null)
                return;

            CT_Color_DML c = new CT_Color_DML();
            x.ClrTo = c;
            Push(pm, c);
        }
        #endregion // CT_ColorChangeEffect

        #region CT_TextTabStopList

        /// <summary>
        /// Reads a tab element
        /// </summary>
        public static void LoadTab(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            // The parent is checked before reading, so a tab with no enclosing list has its
            // attributes left unread by this handler.
            CT_TextTabStopList x = Get<CT_TextTabStopList>(pm, true);
            if (x == null)
                return;
            
            int? pos;
            ST_TextTabAlignType? algn;
            // Position and alignment come back as nullable values and are stored as given, with no
            // defaults filled in.
            CT_TextTabStop.Read(pm, out pos, out algn);
            CT_TextTabStop tabStop = new CT_TextTabStop() { Algn = algn, Pos = pos };
            // Tab stops accumulate in the order their elements appear.
            x.Tab.Add(tabStop);
        }
        #endregion //CT_TextTabStopList

        #region CT_LineProperties_DML

        /// <summary>
        /// Reads a ln element
        /// </summary>
        public static void LoadLn(XmlPartManagerBase partManager)
        {
            // These are the candidate types for the object that receives the line; LoadEffectLst
            // and LoadEffectDag use the same pair.
            Type[] ifacesForProp = new Type[] { typeof(CT_TextCharacterProperties_DML), typeof(CT_ShapeProperties_DML) };

            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;

            // The line properties are read from the element's attributes before any holder is
            // looked for.
            CT_LineProperties_DML x = CT_LineProperties_DML.Read(pm);
            ISupportSetProperty property = SerializationUtils.GetISupportSetPropertyImpl(pm, ifacesForProp, false);
            if (property != null)
                property.SetProperty(ElementPropertyIds.CT_LineProperties_DML__ln, x);
            Push(pm, x);
        }

        #endregion //CT_LineProperties_DML

        #region CT_EffectList

        /// <summary>
        /// Reads a effectLst element
        /// </summary>
        public static void LoadEffectLst(XmlPartManagerBase partManager)
        {
            Type[] ifacesForProp = new Type[] { typeof(CT_TextCharacterProperties_DML), typeof(CT_ShapeProperties_DML) };

            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;

            // No attributes are read for the effect list, so a new empty instance is used.
            CT_EffectList x = new CT_EffectList();			
            ISupportSetProperty property = SerializationUtils.GetISupportSetPropertyImpl(pm, ifacesForProp, false);
            // The holder stores the list under the effectLst property id; when no holder is found,
            // the list is still pushed.
            if (property != null)
                property.SetProperty(ElementPropertyIds.CT_LineProperties_DML__effectLst, x);
            Push(pm, x);
        }

        #endregion //CT_EffectList

        #region CT_EffectContainer

        /// <summary>
        /// Reads a effectDag element
        /// </summary>
        public static void LoadEffectDag(XmlPartManagerBase partManager)
        {
            Type[] ifacesForProp = new Type[] { typeof(CT_TextCharacterProperties_DML), typeof(CT_ShapeProperties_DML) };

            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;

            // Reads through partManager rather than pm; both hold the same reference, because pm
            // is only its cast (or null).
            CT_EffectContainer x = CT_EffectContainer.Read(partManager);
            // As in LoadLn, the container is pushed even if neither candidate type supplies a
            // holder.
            ISupportSetProperty property = SerializationUtils.GetISupportSetPropertyImpl(pm, ifacesForProp, false);
            if (property != null)
                property.SetProperty(ElementPropertyIds.CT_LineProperties_DML__effectDag, x);
            Push(pm, x);
        }

        #endregion // CT_EffectContainer

        #region CT_TextCharacterProperties_DML

        /// <summary>
        /// Reads a highlight element
        /// </summary>
        public static void LoadHighlight(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_TextCharacterProperties_DML x = Get<CT_TextCharacterProperties_DML>(pm, true);
            if (x == null)
                return;

            // The highlight color is created empty and pushed, like the fgClr and bgClr colors.
            CT_Color_DML c = new CT_Color_DML();
            x.Highlight = c;
            Push(pm, c);
        }

        /// <summary>
        /// Reads a uLnTx element
        /// </summary>
        public static void LoadULnTx(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_TextCharacterProperties_DML x = Get<CT_TextCharacterProperties_DML>(pm, true);
            if (x == null)
                return;

            // Only an instance is recorded for uLnTx; no attributes are read and nothing is
            // pushed.
            CT_TextUnderlineLineFollowText uLnTx = new CT_TextUnderlineLineFollowText();
            x.Group_TextLine.ULnTx = uLnTx;
        }

        /// <summary>
        /// Reads a uLn element
        /// </summary>
        public static void LoadULn(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_TextCharacterProperties_DML x = Get<CT_TextCharacterProperties_DML>(pm, true);
            if (x == null)
                return;

            // Underline line properties use CT_LineProperties_DML.Read, the same reader LoadLn
            // uses, and are pushed as the type that LoadPrstDash, LoadCustDash, LoadRound and
            // LoadBevel look up.
            CT_LineProperties_DML uLn = CT_LineProperties_DML.Read(pm);
            x.Group_TextLine.ULn = uLn;
            Push(pm, uLn);
        }

        /// <summary>
        /// Reads a uFillTx element
        /// </summary>
        public static void LoadUFillTx(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_TextCharacterProperties_DML x = Get<CT_TextCharacterProperties_DML>(pm, true);
            if (x == null)
                return;

            // Like uLnTx, only an instance is recorded in Group_TextFill, and nothing is pushed.
            CT_TextUnderlineFillFollowText uFillTx = new CT_TextUnderlineFillFollowText();
            x.Group_TextFill.UFillTx = uFillTx;
        }

        /// <summary>
        /// Reads a uFill element
        /// </summary>
        public static void LoadUFill(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_TextCharacterProperties_DML x = Get<CT_TextCharacterProperties_DML>(pm, true);
            if (x == null)
                return;

            // The wrapper is pushed, unlike the UFillTx instance, which shares Group_TextFill with
            // it.
            CT_TextUnderlineFillGroupWrapper uFill = new CT_TextUnderlineFillGroupWrapper();
            x.Group_TextFill.UFill = uFill;
            Push(pm, uFill);
        }

        /// <summary>
        /// Reads a latin element
        /// </summary>
        public static void LoadLatin(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_TextCharacterProperties_DML x = Get<CT_TextCharacterProperties_DML>(pm, true);
            if (x == null)
                return;
            // The font reader is given the element's qualified name; LoadEa, LoadCs and LoadSym
            // differ only in that name and in the property they set.
            CT_TextFont latin = DMLUtils.Read_CT_TextFont(pm, "http://purl.oclc.org/ooxml/drawingml/main/latin");
            x.Latin = latin;
        }

        /// <summary>
        /// Reads a ea element
        /// </summary>
        public static void LoadEa(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_TextCharacterProperties_DML x = Get<CT_TextCharacterProperties_DML>(pm, true);
            if (x == null)
                return;
            // The font is read only after the parent is found, so without one the element's
            // attributes are left unread here.
            CT_TextFont ea = DMLUtils.Read_CT_TextFont(pm, "http://purl.oclc.org/ooxml/drawingml/main/ea");
            x.Ea = ea;
        }

        /// <summary>
        /// Reads a cs element
        /// </summary>
        public static void LoadCs(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_TextCharacterProperties_DML x = Get<CT_TextCharacterProperties_DML>(pm, true);
            if (x == null)
                return;
            // Same reader and order as LoadLatin and LoadEa, stored in Cs.
            CT_TextFont cs = DMLUtils.Read_CT_TextFont(pm, "http://purl.oclc.org/ooxml/drawingml/main/cs");
            x.Cs = cs;
        }

        /// <summary>
        /// Reads a sym element
        /// </summary>
        public static void LoadSym(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_TextCharacterProperties_DML x = Get<CT_TextCharacterProperties_DML>(pm, true);
            if (x == null)
                return;

            // Same reader as LoadLatin, stored in Sym; like the other fonts, it is not pushed.
            CT_TextFont sym = DMLUtils.Read_CT_TextFont(pm, "http://purl.oclc.org/ooxml/drawingml/main/sym");
            x.Sym = sym;
        }

        /// <summary>
        /// Reads a hlinkClick element
        /// </summary>
        public static void LoadHlinkClick(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_TextCharacterProperties_DML x = Get<CT_TextCharacterProperties_DML>(pm, true);
            if (x == null)
                return;
            // Hyperlinks are read with the element's qualified name and then pushed, unlike the
            // fonts, which are attached without a push.
            CT_Hyperlink hlinkClick = DMLUtils.Read_CT_Hyperlink(pm, "http://purl.oclc.org/ooxml/drawingml/main/hlinkClick");
            x.HlinkClick = hlinkClick;
            Push(pm, hlinkClick);
        }

        /// <summary>
        /// Reads a hlinkMouseOver element
        /// </summary>
        public static void LoadHlinkMouseOver(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_TextCharacterProperties_DML x = Get<CT_TextCharacterProperties_DML>(pm, true);
            if (x == null)
                return;

            // Same steps as LoadHlinkClick apart from the element name and the target property.
            CT_Hyperlink hlinkMouseOver = DMLUtils.Read_CT_Hyperlink(pm, "http://purl.oclc.org/ooxml/drawingml/main/hlinkMouseOver");
            x.HlinkMouseOver = hlinkMouseOver;
            Push(pm, hlinkMouseOver);
        }

        #endregion //CT_TextCharacterProperties_DML

        #region CT_LineProperties_DML

        /// <summary>
        /// Reads a prstDash element
        /// </summary>
        public static void LoadPrstDash(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_LineProperties_DML x = Get<CT_LineProperties_DML>(pm, true);
            if (x == null)
                return;

            // The preset dash is read only once a line parent exists, and it is stored in
            // Group_Dash, the group that also holds CustDash.
            CT_PresetLineDashProperties prstClr = DMLUtils.Read_CT_PresetLineDashProperties(pm);
            x.Group_Dash.PrstDash = prstClr;
        }

        /// <summary>
        /// Reads a custDash element
        /// </summary>
        public static void LoadCustDash(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_LineProperties_DML x = Get<CT_LineProperties_DML>(pm, true);
            if (x == null)
                return;
            // The custom dash list starts empty and is pushed; it is the only dash or join handler
            // in this class that pushes.
            CT_DashStopList custClr = new CT_DashStopList();
            x.Group_Dash.CustDash = custClr;
            Push(pm, custClr);
        }

        /// <summary>
        /// Reads a round element
        /// </summary>
        public static void LoadRound(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_LineProperties_DML x = Get<CT_LineProperties_DML>(pm, true);
            if (x == null)
                return;
            // Only an instance of the round join is stored in Group_Join; no attributes are read
            // and nothing is pushed.
            CT_LineJoinRound round = new CT_LineJoinRound();
            x.Group_Join.Round = round;
        }

        /// <summary>
        /// Reads a bevel element
        /// </summary>
        public static void LoadBevel(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;
            CT_LineProperties_DML x = Get<CT_LineProperties_DML>(pm, true);
            if (x == null)
                return;
            // The bevel join follows the same steps as LoadRound and goes into the same
            // Group_Join.
            CT_LineJoinBevel bevel = new CT_LineJoinBevel();
            x.Group_Join.Bevel = bevel;
        }

        #endregion //CT_LineProperties_DML

        #endregion //Load Methods
    }
}
