/*
 * Reads DrawingML color-transform, extension, list-style, paragraph-spacing and bullet elements
 * from a chart-ex part and attaches each result to the object that encloses it. Every handler
 * casts the incoming manager to ObjectModelChartExPartManager and locates its parent object. Color
 * transforms find the parent with SerializationUtils.GetISupportSetPropertyImpl over a fixed set
 * of color types. The other handlers use Get<T> with a concrete parent type. Objects that can own
 * child elements are passed to Push after being attached, so their children's handlers can locate
 * them the same way.
 */
using System;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
    internal partial class ChartExDeserializer
    {
        /// <summary>
        /// The percentage is read before the parent is looked up, so the element's value is
        /// consumed even when no color parent is found and the value is then dropped. Assigning
        /// through SetProperty with a property id, rather than a typed field, lets this one handler
        /// serve all six color types in the array.
        /// </summary>
        public static void LoadBlueMod(XmlPartManagerBase partManager)
        {
            // The lookup is limited to these six color types, so a BlueMod element under any other
            // parent is not attached anywhere.
            Type[] currReadingTypes = new Type[] { typeof(CT_ScRgbColor), typeof(CT_SRgbColor_DML), typeof(CT_HslColor), typeof(CT_SystemColor),
                typeof(CT_SchemeColor_DML), typeof(CT_PresetColor) };
            // The as cast yields null for any other kind of part manager, and that null is passed
            // on unchanged to the read and lookup calls below.
            ObjectModelChartExPartManager chartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_Percentage percentage = DMLUtils.Read_CT_Percentage(chartExPartManager);
            // A null result means no parent of the listed types was found; the method then returns
            // without error and without storing the percentage.
            ISupportSetProperty parentObject = SerializationUtils.GetISupportSetPropertyImpl(chartExPartManager, currReadingTypes, false);
            if (parentObject != null)
            {
                // CT_SRgbColor.BlueMod
                parentObject.SetProperty(ElementPropertyIds.BlueMod_132, percentage);
            }
        }

        /// <summary>
        /// Gamma carries no value of its own here, so an empty CT_GammaTransform is attached under
        /// the same property-id scheme as LoadBlueMod. Nothing is read from the element, and the
        /// new object is not pushed.
        /// </summary>
        public static void LoadGamma(XmlPartManagerBase partManager)
        {
            Type[] currReadingTypes = new Type[] { typeof(CT_ScRgbColor), typeof(CT_SRgbColor_DML), typeof(CT_HslColor), typeof(CT_SystemColor),
                typeof(CT_SchemeColor_DML), typeof(CT_PresetColor) };
            ObjectModelChartExPartManager chartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_GammaTransform gammaTransform = new CT_GammaTransform();
            ISupportSetProperty parentObject = SerializationUtils.GetISupportSetPropertyImpl(chartExPartManager, currReadingTypes, false);
            if (parentObject != null)
            {
                // CT_SRgbColor.Gamma
                parentObject.SetProperty(ElementPropertyIds.Gamma_695, gammaTransform);
            }
        }

        /// <summary>
        /// Mirrors LoadGamma for the inverse transform: an empty CT_InverseGammaTransform is
        /// attached to whichever listed color type is the current parent, and it is not pushed.
        /// </summary>
        public static void LoadInvGamma(XmlPartManagerBase partManager)
        {
            Type[] currReadingTypes = new Type[] { typeof(CT_ScRgbColor), typeof(CT_SRgbColor_DML), typeof(CT_HslColor), typeof(CT_SystemColor),
                typeof(CT_SchemeColor_DML), typeof(CT_PresetColor) };
            ObjectModelChartExPartManager chartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_InverseGammaTransform invGammaTransform = new CT_InverseGammaTransform();
            ISupportSetProperty parentObject = SerializationUtils.GetISupportSetPropertyImpl(chartExPartManager, currReadingTypes, false);
            if (parentObject != null)
            {
                // CT_SRgbColor.InvGamma
                parentObject.SetProperty(ElementPropertyIds.InvGamma_846, invGammaTransform);
            }
        }

        /// <summary>
        /// Only the uri attribute returned by CT_OfficeArtExtension.Read is kept on the new item.
        /// No other content of the extension element is copied into it, and the item is not pushed.
        /// </summary>
        public static void LoadExt_DML(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager chartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_OfficeArtExtensionList extensionList = Get<CT_OfficeArtExtensionList>(chartExPartManager, true);
            // When no extension list encloses this element, the method returns before
            // CT_OfficeArtExtension.Read is called, so nothing is read from the element.
            if (extensionList == null)
                return;

            string uri;
            CT_OfficeArtExtension.Read(chartExPartManager, out uri);

            CT_OfficeArtExtension item = new CT_OfficeArtExtension() { Uri = uri };

            // Items are appended in the order their elements are handled, and two extensions with
            // the same uri are both kept.
            extensionList.Group.Ext.Add(item);
        }

        /// <summary>
        /// The paragraph properties are read from the element before the enclosing list style is
        /// looked up. They are then stored in DefPPr and pushed, which is how child handlers such
        /// as LoadLnSpc or LoadBuClr obtain them through Get&lt;CT_TextParagraphProperties_DML&gt;.
        /// </summary>
        public static void LoadDefPPr(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager chartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_TextParagraphProperties_DML paragProps = CT_TextParagraphProperties_DML.Read(chartExPartManager);

            CT_TextListStyle textListStyle = Get<CT_TextListStyle>(chartExPartManager, true);
            if (textListStyle == null)
                return;

            // CT_TextListStyle.DefPPr
            textListStyle.DefPPr = paragProps;
            // Push runs only after a list style has accepted the properties. When there is no list
            // style, the early return skips both the assignment and the push, and the read
            // properties are discarded.
            Push(chartExPartManager, paragProps);
        }

        /// <summary>
        /// Same steps as LoadDefPPr, but the properties go into the level-1 slot. If a second
        /// level-1 element arrives for the same list style, it replaces the earlier one.
        /// </summary>
        public static void LoadLvl1pPr(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager chartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_TextParagraphProperties_DML paragProps = CT_TextParagraphProperties_DML.Read(chartExPartManager);

            CT_TextListStyle textListStyle = Get<CT_TextListStyle>(chartExPartManager, true);
            if (textListStyle == null)
                return;

            // CT_TextListStyle.Lvl1pPr
            textListStyle.Lvl1pPr = paragProps;
            // Pushing after the assignment means the object that child handlers modify is the same
            // instance already stored in Lvl1pPr.
            Push(chartExPartManager, paragProps);
        }

        /// <summary>
        /// Level-2 variant of LoadLvl1pPr; only the target slot differs.
        /// </summary>
        public static void LoadLvl2pPr(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager chartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_TextParagraphProperties_DML paragProps = CT_TextParagraphProperties_DML.Read(chartExPartManager);

            CT_TextListStyle textListStyle = Get<CT_TextListStyle>(chartExPartManager, true);
            if (textListStyle == null)
                return;

            // CT_TextListStyle.Lvl2pPr
            textListStyle.Lvl2pPr = paragProps;
            Push(chartExPartManager, paragProps);
        }

        /// <summary>
        /// Level-3 variant of LoadLvl1pPr; only the target slot differs.
        /// </summary>
        public static void LoadLvl3pPr(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager chartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_TextParagraphProperties_DML paragProps = CT_TextParagraphProperties_DML.Read(chartExPartManager);

            CT_TextListStyle textListStyle = Get<CT_TextListStyle>(chartExPartManager, true);
            if (textListStyle == null)
                return;

            // CT_TextListStyle.Lvl3pPr
            textListStyle.Lvl3pPr = paragProps;
            Push(chartExPartManager, paragProps);
        }

        /// <summary>
        /// Level-4 variant of LoadLvl1pPr; only the target slot differs.
        /// </summary>
        public static void LoadLvl4pPr(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager chartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_TextParagraphProperties_DML paragProps = CT_TextParagraphProperties_DML.Read(chartExPartManager);

            CT_TextListStyle textListStyle = Get<CT_TextListStyle>(chartExPartManager, true);
            if (textListStyle == null)
                return;

            // CT_TextListStyle.Lvl4pPr
            textListStyle.Lvl4pPr = paragProps;
            Push(chartExPartManager, paragProps);
        }

        /// <summary>
        /// Level-5 variant of LoadLvl1pPr; only the target slot differs.
        /// </summary>
        public static void LoadLvl5pPr(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager chartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_TextParagraphProperties_DML paragProps = CT_TextParagraphProperties_DML.Read(chartExPartManager);

            CT_TextListStyle textListStyle = Get<CT_TextListStyle>(chartExPartManager, true);
            if (textListStyle == null)
                return;

            // CT_TextListStyle.Lvl5pPr
            textListStyle.Lvl5pPr = paragProps;
            Push(chartExPartManager, paragProps);
        }

        /// <summary>
        /// Level-6 variant of LoadLvl1pPr; only the target slot differs.
        /// </summary>
        public static void LoadLvl6pPr(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager chartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_TextParagraphProperties_DML paragProps = CT_TextParagraphProperties_DML.Read(chartExPartManager);

            CT_TextListStyle textListStyle = Get<CT_TextListStyle>(chartExPartManager, true);
            if (textListStyle == null)
                return;

            // CT_TextListStyle.Lvl6pPr
            textListStyle.Lvl6pPr = paragProps;
            Push(chartExPartManager, paragProps);
        }

        /// <summary>
        /// Level-7 variant of LoadLvl1pPr; only the target slot differs.
        /// </summary>
        public static void LoadLvl7pPr(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager chartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_TextParagraphProperties_DML paragProps = CT_TextParagraphProperties_DML.Read(chartExPartManager);

            CT_TextListStyle textListStyle = Get<CT_TextListStyle>(chartExPartManager, true);
            if (textListStyle == null)
                return;

            // CT_TextListStyle.Lvl7pPr
            textListStyle.Lvl7pPr = paragProps;
            Push(chartExPartManager, paragProps);
        }

        /// <summary>
        /// Level-8 variant of LoadLvl1pPr; only the target slot differs.
        /// </summary>
        public static void LoadLvl8pPr(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager chartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_TextParagraphProperties_DML paragProps = CT_TextParagraphProperties_DML.Read(chartExPartManager);

            CT_TextListStyle textListStyle = Get<CT_TextListStyle>(chartExPartManager, true);
            if (textListStyle == null)
                return;

            // CT_TextListStyle.Lvl8pPr
            textListStyle.Lvl8pPr = paragProps;
            Push(chartExPartManager, paragProps);
        }

        /// <summary>
        /// Level-9 variant, the last of the nine level slots; otherwise identical to LoadLvl1pPr.
        /// </summary>
        public static void LoadLvl9pPr(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager chartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_TextParagraphProperties_DML paragProps = CT_TextParagraphProperties_DML.Read(chartExPartManager);

            CT_TextListStyle textListStyle = Get<CT_TextListStyle>(chartExPartManager, true);
            if (textListStyle == null)
                return;

            // CT_TextListStyle.Lvl9pPr
            textListStyle.Lvl9pPr = paragProps;
            Push(chartExPartManager, paragProps);
        }

        /// <summary>
        /// The line-spacing object starts empty, and no attribute is read here. It is pushed so
        /// that handlers for its child elements can fill it in after it is already attached to the
        /// paragraph properties.
        /// </summary>
        public static void LoadLnSpc(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager chartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_TextParagraphProperties_DML parentPropsDML = Get<CT_TextParagraphProperties_DML>(chartExPartManager, true);
            // Without enclosing paragraph properties, nothing is created or pushed, so the spacing
            // element's children have no spacing object of their own to attach to.
            if (parentPropsDML == null)
                return;

            CT_TextSpacing textSpacing = new CT_TextSpacing();

            // CT_TextParagraphProperties_DML.LnSpc
            parentPropsDML.LnSpc = textSpacing;
            Push(chartExPartManager, textSpacing);
        }

        /// <summary>
        /// Same steps as LoadLnSpc, but the empty spacing object goes into SpcBef.
        /// </summary>
        public static void LoadSpcBef(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager chartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_TextParagraphProperties_DML parentPropsDML = Get<CT_TextParagraphProperties_DML>(chartExPartManager, true);
            if (parentPropsDML == null)
                return;

            CT_TextSpacing textSpacing = new CT_TextSpacing();

            // CT_TextParagraphProperties_DML.SpcBef
            parentPropsDML.SpcBef = textSpacing;
            Push(chartExPartManager, textSpacing);
        }

        /// <summary>
        /// Same steps as LoadLnSpc, but the empty spacing object goes into SpcAft.
        /// </summary>
        public static void LoadSpcAft(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager chartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_TextParagraphProperties_DML parentPropsDML = Get<CT_TextParagraphProperties_DML>(chartExPartManager, true);
            if (parentPropsDML == null)
                return;

            CT_TextSpacing textSpacing = new CT_TextSpacing();

            // CT_TextParagraphProperties_DML.SpcAft
            parentPropsDML.SpcAft = textSpacing;
            Push(chartExPartManager, textSpacing);
        }

        /// <summary>
        /// Bullet settings are spread over four groups on the paragraph properties. Group1 holds
        /// color, Group2 size, Group3 typeface and Group4 bullet kind, and this marker object goes
        /// into Group1.
        /// </summary>
        public static void LoadBuClrTx(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager chartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_TextParagraphProperties_DML parentPropsDML = Get<CT_TextParagraphProperties_DML>(chartExPartManager, true);
            if (parentPropsDML == null)
                return;

            // The follow-text marker carries no data and is not pushed, since it has no child
            // elements to receive.
            CT_TextBulletColorFollowText value = new CT_TextBulletColorFollowText();

            // CT_TextParagraphProperties_DML.BuClrTx
            parentPropsDML.Group1.BuClrTx = value;
        }

        /// <summary>
        /// Unlike the marker in LoadBuClrTx, the bullet color is an empty container that is pushed.
        /// The concrete color element nested inside it is attached by a later handler.
        /// </summary>
        public static void LoadBuClr(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager chartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_TextParagraphProperties_DML parentPropsDML = Get<CT_TextParagraphProperties_DML>(chartExPartManager, true);
            if (parentPropsDML == null)
                return;

            CT_Color_DML bulletColor = new CT_Color_DML();

            // CT_TextParagraphProperties_DML.BuClr
            parentPropsDML.Group1.BuClr = bulletColor;
            Push(chartExPartManager, bulletColor);
        }

        /// <summary>
        /// A size marker that writes Group2, the same group that LoadBuSzPct and LoadBuSzPts write.
        /// It carries no data and is not pushed.
        /// </summary>
        public static void LoadBuSzTx(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager chartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_TextParagraphProperties_DML parentPropsDML = Get<CT_TextParagraphProperties_DML>(chartExPartManager, true);
            if (parentPropsDML == null)
                return;

            CT_TextBulletSizeFollowText value = new CT_TextBulletSizeFollowText();

            // CT_TextParagraphProperties_DML.BuSzTx
            parentPropsDML.Group2.BuSzTx = value;
        }

        /// <summary>
        /// The integer from CT_TextBulletSizePercent.Read is stored as returned, with no scaling or
        /// range check here. For example, a value of 150000 is kept as Val = 150000.
        /// </summary>
        public static void LoadBuSzPct(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager chartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_TextParagraphProperties_DML parentPropsDML = Get<CT_TextParagraphProperties_DML>(chartExPartManager, true);
            if (parentPropsDML == null)
                return;

            int val;
            CT_TextBulletSizePercent.Read(chartExPartManager, out val);
            // The value is read into a local and then copied into a new object, because Read
            // returns it only through the out parameter.
            CT_TextBulletSizePercent bulletSizePct = new CT_TextBulletSizePercent() { Val = val };

            // CT_TextParagraphProperties_DML.BuSzPct
            parentPropsDML.Group2.BuSzPct = bulletSizePct;
        }

        /// <summary>
        /// Same steps as LoadBuSzPct for a point-based size. The int from
        /// CT_TextBulletSizePoint.Read is stored in Val without conversion.
        /// </summary>
        public static void LoadBuSzPts(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager chartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_TextParagraphProperties_DML parentPropsDML = Get<CT_TextParagraphProperties_DML>(chartExPartManager, true);
            if (parentPropsDML == null)
                return;

            int val;
            CT_TextBulletSizePoint.Read(chartExPartManager, out val);
            CT_TextBulletSizePoint bulletSizePts = new CT_TextBulletSizePoint() { Val = val };

            // CT_TextParagraphProperties_DML.BuSzPts
            parentPropsDML.Group2.BuSzPts = bulletSizePts;
        }

        /// <summary>
        /// A typeface marker in Group3; it carries no data and is not pushed.
        /// </summary>
        public static void LoadBuFontTx(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager chartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_TextParagraphProperties_DML parentPropsDML = Get<CT_TextParagraphProperties_DML>(chartExPartManager, true);
            if (parentPropsDML == null)
                return;

            CT_TextBulletTypefaceFollowText value = new CT_TextBulletTypefaceFollowText();

            // CT_TextParagraphProperties_DML.BuFontTx
            parentPropsDML.Group3.BuFontTx = value;
        }

        /// <summary>
        /// The font is read in full by DMLUtils.Read_CT_TextFont, which is given the element's
        /// identifier string. The result is stored in Group3 and not pushed.
        /// </summary>
        public static void LoadBuFont(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager chartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_TextParagraphProperties_DML parentPropsDML = Get<CT_TextParagraphProperties_DML>(chartExPartManager, true);
            if (parentPropsDML == null)
                return;

            CT_TextFont textFont = DMLUtils.Read_CT_TextFont(chartExPartManager, "http://purl.oclc.org/ooxml/drawingml/main/buFont");

            // CT_TextParagraphProperties_DML.BuFont
            parentPropsDML.Group3.BuFont = textFont;
        }

        /// <summary>
        /// BuNone and BuAutoNum both write Group4, so this marker object shares a group with the
        /// auto-number bullet.
        /// </summary>
        public static void LoadBuNone(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager chartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_TextParagraphProperties_DML parentPropsDML = Get<CT_TextParagraphProperties_DML>(chartExPartManager, true);
            if (parentPropsDML == null)
                return;

            CT_TextNoBullet value = new CT_TextNoBullet();

            // CT_TextParagraphProperties_DML.BuNone
            parentPropsDML.Group4.BuNone = value;
        }

        /// <summary>
        /// Both attributes come back from CT_TextAutonumberBullet.Read through out parameters.
        /// StartAt is nullable and is stored as returned, so a null startAt remains null instead of
        /// becoming a number.
        /// </summary>
        public static void LoadBuAutoNum(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager chartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_TextParagraphProperties_DML parentPropsDML = Get<CT_TextParagraphProperties_DML>(chartExPartManager, true);
            if (parentPropsDML == null)
                return;

            ST_TextAutonumberScheme type;
            int? startAt;
            CT_TextAutonumberBullet.Read(chartExPartManager, out type, out startAt);
            // The scheme and start value are copied as-is; no check is made here that startAt is
            // positive.
            CT_TextAutonumberBullet value = new CT_TextAutonumberBullet() { Type = type, StartAt = startAt };

            // CT_TextParagraphProperties_DML.BuAutoNum
            parentPropsDML.Group4.BuAutoNum = value;
        }
    }
}
