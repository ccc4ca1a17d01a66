/*
 * Handles DrawingML chart elements that supply colours, tab stops, lines, effect containers and
 * text underline settings. Each handler looks up its expected parent by type, or for ln, effectLst
 * and effectDag the nearest text character or shape properties, and returns when none is found. It
 * then builds the child object, attaches it, and usually pushes it so nested handlers can reach
 * it. Colour holders are created empty and pushed, leaving the actual colour to handlers of nested
 * elements. Tab stops, by contrast, are added to their list and not pushed.
 */
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
	internal partial class ChartDeserializer
	{
		/// <summary>
		/// fgClr and bgClr both need the pattern fill pushed by LoadPattFill; each creates an empty
		/// colour and pushes it so the nested colour choice can be attached to it.
		/// </summary>
		public static void LoadFgClr(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			CT_PatternFillProperties elPattFill = Get<CT_PatternFillProperties>(chartPartManager, false);

			if (elPattFill == null)
				return;

			CT_Color_DML varCT_Color_DML = new CT_Color_DML();
			elPattFill.FgClr = varCT_Color_DML;

			Push(chartPartManager, varCT_Color_DML);
		}

		public static void LoadBgClr(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			CT_PatternFillProperties elPattFill = Get<CT_PatternFillProperties>(chartPartManager, false);

			if (elPattFill == null)
				return;

			CT_Color_DML varCT_Color_DML = new CT_Color_DML();
			elPattFill.BgClr = varCT_Color_DML;

			Push(chartPartManager, varCT_Color_DML);
		}

		/// <summary>
		/// clrFrom and clrTo supply the two colours of the nearest colour change effect; as with
		/// fgClr, the colour object starts empty and is filled through its nested elements.
		/// </summary>
		public static void LoadClrFrom(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			CT_ColorChangeEffect elEffect = Get<CT_ColorChangeEffect>(chartPartManager, false);

			if (elEffect == null)
				return;

			CT_Color_DML varClrFrom = new CT_Color_DML();
			elEffect.ClrFrom = varClrFrom;

			Push(chartPartManager, varClrFrom);
		}

		public static void LoadClrTo(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			CT_ColorChangeEffect colorChangeEffect = Get<CT_ColorChangeEffect>(chartPartManager, false);

			if (colorChangeEffect == null)
				return;

			CT_Color_DML tColor = new CT_Color_DML();
			colorChangeEffect.ClrTo = tColor;

			Push(chartPartManager, tColor);
		}

		/// <summary>
		/// Adds one stop per tab element to the nearest tab stop list; Tab must already hold a
		/// list, and the stop is not pushed.
		/// </summary>
		public static void LoadTab(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;


			CT_TextTabStopList elTabLst = Get<CT_TextTabStopList>(chartPartManager, false);
			if (elTabLst == null)
				return;

			Int32? pos;
			ST_TextTabAlignType? algn;

			CT_TextTabStop.Read(partManager, out pos, out algn);

			CT_TextTabStop varCT_TextTabStop = new CT_TextTabStop
			{
				Algn = algn,
				Pos = pos
			};

			elTabLst.Tab.Add(varCT_TextTabStop);
		}

		public static void LoadLn(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			// Only text character and shape properties may own an ln in this handler; ln anywhere
			// else is skipped unread.
			Type[] consumedTypes = 
			{
				typeof(CT_TextCharacterProperties_DML),
				typeof(CT_ShapeProperties_DML)
			};

			ISupportSetProperty consumingElement = SerializationUtils.GetISupportSetPropertyImpl(chartPartManager, consumedTypes, false);

			if (consumingElement == null)
				return;

			// The line's own values are read at once; the Push lets nested elements attach, for
			// example a pattFill, since LoadPattFill lists CT_LineProperties_DML as an owner.
			CT_LineProperties_DML elLn = CT_LineProperties_DML.Read(chartPartManager);
			consumingElement.SetProperty(ElementPropertyIds.Ln, elLn);
			Push(chartPartManager, elLn);
		}

		public static void LoadEffectLst(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			Type[] consumedTypes = 
			{
				typeof(CT_TextCharacterProperties_DML),
				typeof(CT_ShapeProperties_DML)
			};

			ISupportSetProperty consumingElement = SerializationUtils.GetISupportSetPropertyImpl(chartPartManager, consumedTypes, false);

			if (consumingElement == null)
				return;

			// An effect list starts empty and is pushed so the effects nested in it can be added.
			CT_EffectList elLst = new CT_EffectList();
			consumingElement.SetProperty(ElementPropertyIds.EffectLst, elLst);
			Push(chartPartManager, elLst);
		}

		public static void LoadEffectDag(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			Type[] consumedTypes = 
			{
				typeof(CT_TextCharacterProperties_DML),
				typeof(CT_ShapeProperties_DML)
			};

			ISupportSetProperty consumingElement = SerializationUtils.GetISupportSetPropertyImpl(chartPartManager, consumedTypes, false);

			if (consumingElement == null)
				return;

			// Unlike effectLst, the effect container's own values are read here before it is
			// attached and pushed.
			CT_EffectContainer elEffectDag = CT_EffectContainer.Read(partManager);

			consumingElement.SetProperty(ElementPropertyIds.EffectDag, elEffectDag);
			Push(chartPartManager, elEffectDag);
		}

		public static void LoadHighlight(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			// Highlight applies only to text character properties; the colour object is pushed
			// empty for its nested colour.
			CT_TextCharacterProperties_DML txcPr = Get<CT_TextCharacterProperties_DML>(chartPartManager, false);

			if (txcPr == null)
				return;

			CT_Color_DML varCT_Color_DML = new CT_Color_DML();
			txcPr.Highlight = varCT_Color_DML;

			Push(chartPartManager, varCT_Color_DML);
		}

		public static void LoadULnTx(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			CT_TextCharacterProperties_DML txPr = Get<CT_TextCharacterProperties_DML>(chartPartManager, false);

			if (txPr == null)
				return;

			// uLnTx stores a follow-text marker under ULnTx, while LoadULn stores explicit line
			// properties under ULn.
			CT_TextUnderlineLineFollowText varUlnTx = new CT_TextUnderlineLineFollowText();

			txPr.SetProperty(ElementPropertyIds.ULnTx, varUlnTx);
			Push(chartPartManager, varUlnTx);
		}

		public static void LoadULn(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			CT_TextCharacterProperties_DML txPr = Get<CT_TextCharacterProperties_DML>(chartPartManager, false);

			if (txPr == null)
				return;

			// Read the same way as ln, but attached to the text properties as the underline line.
			CT_LineProperties_DML varULn = CT_LineProperties_DML.Read(chartPartManager);

			txPr.SetProperty(ElementPropertyIds.ULn, varULn);
			Push(chartPartManager, varULn);
		}

		public static void LoadUFillTx(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			CT_TextCharacterProperties_DML txPr = Get<CT_TextCharacterProperties_DML>(chartPartManager, false);

			if (txPr == null)
				return;

			CT_TextUnderlineFillFollowText varUFillTx = new CT_TextUnderlineFillFollowText();

			// Unlike the other underline handlers, the follow-text fill is assigned on
			// Group_TextFill rather than through SetProperty, and it is pushed onto ContextStack
			// directly.
			txPr.Group_TextFill.UFillTx = varUFillTx;
			chartPartManager.ContextStack.Push(varUFillTx);
		}
	}
}
