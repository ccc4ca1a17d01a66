/*
 * Static handlers that build the DrawingML paragraph, bullet, spacing, picture and picture-effect
 * objects while a chart part is read. Each handler looks up the parent object it expects from the
 * part manager's working stack, creates or reads the object for its own element, and attaches it
 * to that parent. When child elements may need to find the new object, the handler pushes it onto
 * the stack. A parent's handler must therefore run before its children's handlers: SpcPct and
 * SpcPts only work after LnSpc, SpcBef or SpcAft has pushed a CT_TextSpacing, and Blip needs a
 * pushed blip bullet or blip fill. The paragraph, spacing and Blip handlers return without
 * changing anything when no matching parent is found, while the effect handlers leave both the
 * lookup and the attachment to SerializationUtils.
 */
using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
	internal partial class ChartDeserializer
	{
		#region TextProperties

		#region LnSpc

		/// <summary>
		/// Creates an empty CT_TextSpacing for line spacing; its actual value arrives later, when
		/// LoadSpcPct or LoadSpcPts retrieves this pushed object with Get&lt;CT_TextSpacing&gt; and
		/// fills it.
		/// </summary>
		public static void LoadLnSpc(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager xlsxChartPartManager = partManager as ObjectModelChartPartManager;
			CT_TextParagraphProperties_DML properties = Get<CT_TextParagraphProperties_DML>(xlsxChartPartManager, false);

			// With no paragraph properties object available, the element is ignored and nothing is
			// pushed, so its child spacing handlers will also find no CT_TextSpacing from it.
			if (properties == null)
				return;

			CT_TextSpacing obj = new CT_TextSpacing();

			// The object is attached before it is pushed, so the paragraph holds the very instance
			// that later child handlers fill in place.
			properties.LnSpc = obj;
			// Push the object into the "working stack" so any items that contribute to might be able to find it
			Push(xlsxChartPartManager, obj);
		}

		#endregion LnSpc

		#region SpcBef

		/// <summary>
		/// Same pattern as LoadLnSpc, but the new spacing object goes into SpcBef.
		/// </summary>
		public static void LoadSpcBef(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager xlsxChartPartManager = partManager as ObjectModelChartPartManager;
			CT_TextParagraphProperties_DML properties = Get<CT_TextParagraphProperties_DML>(xlsxChartPartManager, false);

			if (properties == null)
				return;

			CT_TextSpacing obj = new CT_TextSpacing();

			properties.SpcBef = obj;
			// Push the object into the "working stack" so any items that contribute to might be able to find it
			Push(xlsxChartPartManager, obj);
		}

		#endregion SpcBef

		#region SpcAft

		/// <summary>
		/// Same pattern as LoadLnSpc, but the new spacing object goes into SpcAft.
		/// </summary>
		public static void LoadSpcAft(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager xlsxChartPartManager = partManager as ObjectModelChartPartManager;
			CT_TextParagraphProperties_DML properties = Get<CT_TextParagraphProperties_DML>(xlsxChartPartManager, false);

			if (properties == null)
				return;

			CT_TextSpacing obj = new CT_TextSpacing();

			properties.SpcAft = obj;
			// Push the object into the "working stack" so any items that contribute to might be able to find it
			Push(xlsxChartPartManager, obj);
		}

		#endregion SpcAft

		#region BuClrTx

		/// <summary>
		/// Stores a marker object with no fields set; unlike the spacing handlers, bullet settings
		/// go through SetProperty keyed by an ElementPropertyIds value rather than through a typed
		/// property.
		/// </summary>
		public static void LoadBuClrTx(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager xlsxChartPartManager = partManager as ObjectModelChartPartManager;
			CT_TextParagraphProperties_DML properties = Get<CT_TextParagraphProperties_DML>(xlsxChartPartManager, false);

			if (properties == null)
				return;

			CT_TextBulletColorFollowText obj = new CT_TextBulletColorFollowText();
			properties.SetProperty(ElementPropertyIds.BuClrTx, obj);

			// No 'Push'  as this element has no children
		}

		#endregion BuClrTx

		#region BuClr

		/// <summary>
		/// The color object starts empty and is pushed so the handlers of its child elements can
		/// find it and fill it.
		/// </summary>
		public static void LoadBuClr(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager xlsxChartPartManager = partManager as ObjectModelChartPartManager;
			CT_TextParagraphProperties_DML properties = Get<CT_TextParagraphProperties_DML>(xlsxChartPartManager, false);

			if (properties == null)
				return;

			CT_Color_DML obj = new CT_Color_DML();
			properties.SetProperty(ElementPropertyIds.BuClr, obj);

			// Push the object into the "working stack" 
			Push(xlsxChartPartManager, obj);
		}

		#endregion BuClr

		#region BuSzTx

		/// <summary>
		/// Unlike BuClrTx and BuFontTx, this marker object is pushed even though no field is set on
		/// it here.
		/// </summary>
		public static void LoadBuSzTx(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager xlsxChartPartManager = partManager as ObjectModelChartPartManager;
			CT_TextParagraphProperties_DML properties = Get<CT_TextParagraphProperties_DML>(xlsxChartPartManager, false);

			if (properties == null)
				return;

			CT_TextBulletSizeFollowText obj = new CT_TextBulletSizeFollowText();
			properties.SetProperty(ElementPropertyIds.BuSzTx, obj);

			// Push the object into the "working stack" 
			Push(xlsxChartPartManager, obj);
		}

		#endregion BuSzTx

		#region BuSzPct

		/// <summary>
		/// The value comes from CT_TextBulletSizePercent.Read and is stored unchanged, with no
		/// range check; nothing is pushed.
		/// </summary>
		public static void LoadBuSzPct(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager xlsxChartPartManager = partManager as ObjectModelChartPartManager;
			CT_TextParagraphProperties_DML properties = Get<CT_TextParagraphProperties_DML>(xlsxChartPartManager, false);

			if (properties == null)
				return;

			int val;
			CT_TextBulletSizePercent.Read(xlsxChartPartManager, out val);
			CT_TextBulletSizePercent obj = new CT_TextBulletSizePercent()
			{
				Val = val
			};
			properties.SetProperty(ElementPropertyIds.BuSzPct, obj);
		}

		#endregion BuSzPct

		#region BuSzPts

		/// <summary>
		/// Same shape as LoadBuSzPct: CT_TextBulletSizePoint.Read supplies the integer, which is
		/// stored without conversion, and nothing is pushed.
		/// </summary>
		public static void LoadBuSzPts(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager xlsxChartPartManager = partManager as ObjectModelChartPartManager;
			CT_TextParagraphProperties_DML properties = Get<CT_TextParagraphProperties_DML>(xlsxChartPartManager, false);

			if (properties == null)
				return;

			int val;
			CT_TextBulletSizePoint.Read(xlsxChartPartManager, out val);
			CT_TextBulletSizePoint obj = new CT_TextBulletSizePoint()
			{
				Val = val
			};
			properties.SetProperty(ElementPropertyIds.BuSzPts, obj);
		}

		#endregion BuSzPts	

		#region BuFontTx

		/// <summary>
		/// Marker object stored under BuFontTx; it is not pushed.
		/// </summary>
		public static void LoadBuFontTx(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager xlsxChartPartManager = partManager as ObjectModelChartPartManager;
			CT_TextParagraphProperties_DML properties = Get<CT_TextParagraphProperties_DML>(xlsxChartPartManager, false);

			if (properties == null)
				return;

			CT_TextBulletTypefaceFollowText obj = new CT_TextBulletTypefaceFollowText();
			properties.SetProperty(ElementPropertyIds.BuFontTx, obj);

			// No 'Push'  as this element has no children
		}

		#endregion BuFontTx

		#region BuFont

		/// <summary>
		/// Unlike the other bullet handlers, the font object is built by DMLUtils.Read_CT_TextFont
		/// from the current element, identified by its namespace-qualified name, rather than
		/// created empty.
		/// </summary>
		public static void LoadBuFont(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager xlsxChartPartManager = partManager as ObjectModelChartPartManager;
			CT_TextParagraphProperties_DML properties = Get<CT_TextParagraphProperties_DML>(xlsxChartPartManager, false);

			if (properties == null)
				return;

			// The string passed here is the fully qualified element name that Read_CT_TextFont is
			// given; it has to match the element being read.
			CT_TextFont obj = DMLUtils.Read_CT_TextFont(xlsxChartPartManager, "http://purl.oclc.org/ooxml/drawingml/main/buFont");

			properties.SetProperty(ElementPropertyIds.BuFont, obj);
			// Push the object into the "working stack" so any items that contribute to might be able to find it
			Push(xlsxChartPartManager, obj);
		}

		#endregion BuFont

		#region BuNone

		/// <summary>
		/// Marker object stored under BuNone; it has no children, so it is not pushed.
		/// </summary>
		public static void LoadBuNone(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager xlsxChartPartManager = partManager as ObjectModelChartPartManager;
			CT_TextParagraphProperties_DML properties = Get<CT_TextParagraphProperties_DML>(xlsxChartPartManager, false);

			if (properties == null)
				return;

			CT_TextNoBullet obj = new CT_TextNoBullet();
			properties.SetProperty(ElementPropertyIds.BuNone, obj);

			// No 'Push'  as this element has no children
		}

		#endregion BuNone

		#region BuAutoNum

		public static void LoadBuAutoNum(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager xlsxChartPartManager = partManager as ObjectModelChartPartManager;
			CT_TextParagraphProperties_DML properties = Get<CT_TextParagraphProperties_DML>(xlsxChartPartManager, false);

			if (properties == null)
				return;

			// startAt is int?, so Read can report a missing start value as null, and that null is
			// kept in StartAt rather than being replaced by a number.
			ST_TextAutonumberScheme type;
			int? startAt;
			CT_TextAutonumberBullet.Read(xlsxChartPartManager, out type, out startAt);
			CT_TextAutonumberBullet obj = new CT_TextAutonumberBullet()
			{
				StartAt = startAt,
				Type = type
			};

			// Auto-number bullets are stored whole from what Read returns and are not pushed.
			properties.SetProperty(ElementPropertyIds.BuAutoNum, obj);
		}

		#endregion BuAutoNum

		#region BuChar

		public static void LoadBuChar(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager xlsxChartPartManager = partManager as ObjectModelChartPartManager;
			CT_TextParagraphProperties_DML properties = Get<CT_TextParagraphProperties_DML>(xlsxChartPartManager, false);

			if (properties == null)
				return;
			
			// The bullet character is read as a string and stored as-is, with no length check in
			// this handler.
			string _char;
			CT_TextCharBullet.Read(xlsxChartPartManager, out _char);
			CT_TextCharBullet obj = new CT_TextCharBullet()
			{
				Char = _char
			};
			properties.SetProperty(ElementPropertyIds.BuChar, obj);
		}

		#endregion BuChar

		#region BuBlip

		/// <summary>
		/// The blip bullet is pushed so that LoadBlip, which accepts CT_TextBlipBullet as one of
		/// its parent types, can attach the picture to it.
		/// </summary>
		public static void LoadBuBlip(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager xlsxChartPartManager = partManager as ObjectModelChartPartManager;
			CT_TextParagraphProperties_DML properties = Get<CT_TextParagraphProperties_DML>(xlsxChartPartManager, false);

			if (properties == null)
				return;

			CT_TextBlipBullet obj = new CT_TextBlipBullet();
			properties.SetProperty(ElementPropertyIds.BuBlip, obj);

			// Push the object into the "working stack" 
			Push(xlsxChartPartManager, obj);
		}

		#endregion BuBlip	

		#region TabLst

		public static void LoadTabLst(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager xlsxChartPartManager = partManager as ObjectModelChartPartManager;
			CT_TextParagraphProperties_DML properties = Get<CT_TextParagraphProperties_DML>(xlsxChartPartManager, false);

			if (properties == null)
				return;

			// The wrapper starts with an empty, non-null Tab list, so the paragraph never ends up
			// holding a null list.
			CT_TextTabStopList obj = new CT_TextTabStopList()
			{
				Tab = new List<CT_TextTabStop>()
			};
			
			// The paragraph receives the list itself, while the wrapper is what gets pushed. Tab
			// stops that child handlers add to the wrapper's Tab list therefore show up in the
			// paragraph's TabLst, because both refer to one List instance.
			properties.TabLst = obj.Tab;
			// Push the object into the "working stack" so any items that contribute to might be able to find it
			Push(xlsxChartPartManager, obj);
		}

		#endregion TabLst

		#region DefRPr

		/// <summary>
		/// Default run properties are read in one step from the current element, then attached and
		/// pushed so the handlers of their child elements can add to them.
		/// </summary>
		public static void LoadDefRPr(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager xlsxChartPartManager = partManager as ObjectModelChartPartManager;
			CT_TextParagraphProperties_DML properties = Get<CT_TextParagraphProperties_DML>(xlsxChartPartManager, false);

			if (properties == null)
				return;

			CT_TextCharacterProperties_DML obj = CT_TextCharacterProperties_DML.Read(xlsxChartPartManager, "http://purl.oclc.org/ooxml/drawingml/main/defRPr");

			properties.DefRPr = obj;
			// Push the object into the "working stack" so any items that contribute to might be able to find it
			Push(xlsxChartPartManager, obj);
		}

		#endregion DefRPr	

		#endregion TextProperties

		#region TextSpacing

		#region SpcPct

		/// <summary>
		/// Fills whichever CT_TextSpacing was most recently made available by LnSpc, SpcBef or
		/// SpcAft; with no such object present, the value is dropped.
		/// </summary>
		public static void LoadSpcPct(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager xlsxChartPartManager = partManager as ObjectModelChartPartManager;
			CT_TextSpacing obj = Get<CT_TextSpacing>(xlsxChartPartManager, false);

			if (obj == null)
				return;

			int val;
			// Read supplies the integer exactly as it is parsed; for example, a read value of
			// 90000 becomes Val 90000 with no scaling in this handler.
			CT_TextSpacingPercent.Read(xlsxChartPartManager, out val);
			CT_TextSpacingPercent spcPct = new CT_TextSpacingPercent()
			{
				Val = val
			};

			// Set CT_TextSpacing.SpcPct property
			obj.SpcPct = spcPct;
		}

		#endregion SpcPct

		#region SpcPts

		/// <summary>
		/// Point counterpart of LoadSpcPct: it fills the same pushed CT_TextSpacing, but through
		/// SpcPts.
		/// </summary>
		public static void LoadSpcPts(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager xlsxChartPartManager = partManager as ObjectModelChartPartManager;
			CT_TextSpacing obj = Get<CT_TextSpacing>(xlsxChartPartManager, false);

			if (obj == null)
				return;

			int val;
			CT_TextSpacingPoint.Read(xlsxChartPartManager, out val);
			CT_TextSpacingPoint spcPts = new CT_TextSpacingPoint()
			{
				Val = val
			};

			// Set CT_TextSpacing.SpcPts property
			obj.SpcPts = spcPts;

			// No 'Push'  as this element has no children

		}

		#endregion SpcPts

		#endregion TextSpacing

		#region ShapeBlip

		#region Blip

		/// <summary>
		/// A picture can belong either to a blip bullet or to a blip fill, so the lookup accepts
		/// both parent types and uses whichever one GetISupportSetPropertyImpl returns.
		/// </summary>
		public static void LoadBlip(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager xlsxChartPartManager = partManager as ObjectModelChartPartManager;
			var types = new Type[]
			{
				typeof(CT_TextBlipBullet), 
				typeof(CT_BlipFillProperties_DML)
			};
			// A null result means no accepted parent exists, and the picture is skipped.
			var existing = SerializationUtils.GetISupportSetPropertyImpl(xlsxChartPartManager, types, false);
			if (existing == null)
				return;

			// The picture is read whole from the current element; it is then pushed so the effect
			// handlers below can find it as their CT_Blip_DML parent.
			CT_Blip_DML obj = CT_Blip_DML.Read(xlsxChartPartManager);
			// The same Blip key is used whichever of the two parent types was found.
			existing.SetProperty(ElementPropertyIds.Blip, obj);

			// Push the object into the "working stack" so any items that contribute to might be able to find it
			Push(xlsxChartPartManager, obj);
		}

		#endregion Blip	
		#region AlphaBiLevel

		/// <summary>
		/// Each effect handler only states which parent types it accepts and passes them to the
		/// matching SerializationUtils method, which does the lookup and the attachment. Most
		/// accept a picture or an effect container.
		/// </summary>
		public static void LoadAlphaBiLevel(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager xlsxChartPartManager = partManager as ObjectModelChartPartManager;
			var types = new Type[]
			{
				typeof(CT_Blip_DML), 
				typeof(CT_EffectContainer), 
			};			
			SerializationUtils.LoadAlphaBiLevel(xlsxChartPartManager, types);
		}

		#endregion AlphaBiLevel	
		#region AlphaCeiling

		/// <summary>
		/// Accepts a picture or an effect container as the parent; the work is done by
		/// SerializationUtils.LoadAlphaCeiling.
		/// </summary>
		public static void LoadAlphaCeiling(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager xlsxChartPartManager = partManager as ObjectModelChartPartManager;
			var types = new Type[]
			{
				typeof(CT_Blip_DML), 
				typeof(CT_EffectContainer), 
			};			
			SerializationUtils.LoadAlphaCeiling(xlsxChartPartManager, types);
		}

		#endregion AlphaCeiling	
		#region AlphaFloor

		/// <summary>
		/// Accepts a picture or an effect container as the parent; the work is done by
		/// SerializationUtils.LoadAlphaFloor.
		/// </summary>
		public static void LoadAlphaFloor(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager xlsxChartPartManager = partManager as ObjectModelChartPartManager;
			var types = new Type[]
			{
				typeof(CT_Blip_DML), 
				typeof(CT_EffectContainer), 
			};			
			SerializationUtils.LoadAlphaFloor(xlsxChartPartManager, types);
		}

		#endregion AlphaFloor
		#region AlphaInv

		/// <summary>
		/// Accepts a picture or an effect container as the parent; the work is done by
		/// SerializationUtils.LoadAlphaInv.
		/// </summary>
		public static void LoadAlphaInv(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager xlsxChartPartManager = partManager as ObjectModelChartPartManager;
			var types = new Type[]
			{
				typeof(CT_Blip_DML), 
				typeof(CT_EffectContainer), 
			};			
			SerializationUtils.LoadAlphaInv(xlsxChartPartManager, types);
		}

		#endregion AlphaInv
		#region AlphaModFix

		/// <summary>
		/// Accepts a picture or an effect container as the parent; the work is done by
		/// SerializationUtils.LoadAlphaModFix.
		/// </summary>
		public static void LoadAlphaModFix(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager xlsxChartPartManager = partManager as ObjectModelChartPartManager;
			var types = new Type[]
			{
				typeof(CT_Blip_DML), 
				typeof(CT_EffectContainer), 
			};			
			SerializationUtils.LoadAlphaModFix(xlsxChartPartManager, types);
		}

		#endregion AlphaModFix
		#region AlphaRepl

		/// <summary>
		/// Accepts a picture or an effect container as the parent; the work is done by
		/// SerializationUtils.LoadAlphaRepl.
		/// </summary>
		public static void LoadAlphaRepl(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager xlsxChartPartManager = partManager as ObjectModelChartPartManager;
			var types = new Type[]
			{
				typeof(CT_Blip_DML), 
				typeof(CT_EffectContainer), 
			};			
			SerializationUtils.LoadAlphaRepl(xlsxChartPartManager, types);
		}

		#endregion AlphaRepl
		#region BiLevel

		/// <summary>
		/// Accepts a picture or an effect container as the parent; the work is done by
		/// SerializationUtils.LoadBiLevel.
		/// </summary>
		public static void LoadBiLevel(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager xlsxChartPartManager = partManager as ObjectModelChartPartManager;
			var types = new Type[]
			{
				typeof(CT_Blip_DML), 
				typeof(CT_EffectContainer), 
			};			
			SerializationUtils.LoadBiLevel(xlsxChartPartManager, types);
		}

		#endregion BiLevel
		#region Blur

		/// <summary>
		/// Blur is the only effect handler here that also accepts CT_EffectList, so it can attach
		/// under an effect list as well as under a picture or an effect container.
		/// </summary>
		public static void LoadBlur(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager xlsxChartPartManager = partManager as ObjectModelChartPartManager;
			var types = new Type[]
			{
				typeof(CT_Blip_DML), 
				typeof(CT_EffectContainer),  
				typeof(CT_EffectList), 
			};			
			SerializationUtils.LoadBlur(xlsxChartPartManager, types);
		}

		#endregion Blur
		#region ClrChange

		/// <summary>
		/// Accepts a picture or an effect container as the parent; the work is done by
		/// SerializationUtils.LoadClrChange.
		/// </summary>
		public static void LoadClrChange(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager xlsxChartPartManager = partManager as ObjectModelChartPartManager;
			var types = new Type[]
			{
				typeof(CT_Blip_DML), 
				typeof(CT_EffectContainer), 
			};			
			SerializationUtils.LoadClrChange(xlsxChartPartManager, types);
		}

		#endregion ClrChange
		#region ClrRepl

		/// <summary>
		/// Accepts a picture or an effect container as the parent; the work is done by
		/// SerializationUtils.LoadClrRepl.
		/// </summary>
		public static void LoadClrRepl(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager xlsxChartPartManager = partManager as ObjectModelChartPartManager;
			var types = new Type[]
			{
				typeof(CT_Blip_DML), 
				typeof(CT_EffectContainer), 
			};			
			SerializationUtils.LoadClrRepl(xlsxChartPartManager, types);
		}

		#endregion ClrRepl
		#region Duotone

		/// <summary>
		/// Accepts a picture or an effect container as the parent; the work is done by
		/// SerializationUtils.LoadDuotone.
		/// </summary>
		public static void LoadDuotone(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager xlsxChartPartManager = partManager as ObjectModelChartPartManager;
			var types = new Type[]
			{
				typeof(CT_Blip_DML), 
				typeof(CT_EffectContainer), 
			};			
			SerializationUtils.LoadDuotone(xlsxChartPartManager, types);
		}

		#endregion Duotone

		#endregion ShapeBlip
	}
}
