/*
 * Turns DrawingML fill elements met inside a chart part into object-model fill objects: blip,
 * pattern and group fills, plus the children of gradient fills and blip fills. Each top-level fill
 * handler asks SerializationUtils for the nearest element among a list of accepted owner types. It
 * then attaches the new fill through SetProperty and pushes it so that handlers for nested
 * elements can look it up by type with Get<T>. Child handlers (stop list, stops, lin, path,
 * rectangles, tile and stretch) find their parent the same way and return without reading anything
 * when it is absent. Order therefore matters: a parent's handler must run before its children's,
 * and a stop needs the stop list created first.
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
		public static void LoadBlipFill(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			// Owners that may hold a blip fill; a blipFill under any other element gets a null
			// from the lookup and is skipped unread.
			Type[] consumedTypes = 
			{
				typeof(CT_FillEffect),
				typeof(CT_FillOverlayEffect),
				typeof(CT_TextCharacterProperties_DML),
				typeof(CT_TextUnderlineFillGroupWrapper),
				typeof(CT_ShapeProperties_DML)
			};

			ISupportSetProperty consumingElement = SerializationUtils.GetISupportSetPropertyImpl(chartPartManager, consumedTypes, false);

			if (consumingElement == null)
				return;

			// Only the blip fill's own content is read here; nested srcRect, tile and stretch are
			// attached later by LoadSrcRect, LoadTile and LoadStretch, which find this object
			// after the Push.
			CT_BlipFillProperties_DML elBlipFill = CT_BlipFillProperties_DML.Read(chartPartManager);
			consumingElement.SetProperty(ElementPropertyIds.BlipFill, elBlipFill);
			Push(chartPartManager, elBlipFill);
		}

		public static void LoadPattFill(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			// Unlike the blip and group fill lists, this one also accepts CT_LineProperties_DML,
			// so a pattern fill can be set on a line as well as on shapes, text and effects.
			Type[] consumedTypes = 
			{
				typeof(CT_FillEffect),
				typeof(CT_FillOverlayEffect),
				typeof(CT_TextCharacterProperties_DML),
				typeof(CT_LineProperties_DML),
				typeof(CT_TextUnderlineFillGroupWrapper),
				typeof(CT_ShapeProperties_DML)

			};

			ISupportSetProperty consumingElement = SerializationUtils.GetISupportSetPropertyImpl(chartPartManager, consumedTypes, false);

			if (consumingElement == null)
				return;

			ST_PresetPatternVal? prst;

			// Only the prst preset is read; the fgClr and bgClr children are attached afterwards
			// by LoadFgClr and LoadBgClr, which look up this object.
			CT_PatternFillProperties.Read(chartPartManager, out prst);

			CT_PatternFillProperties elPattFill = new CT_PatternFillProperties{ Prst = prst };
			consumingElement.SetProperty(ElementPropertyIds.PattFill, elPattFill);
			Push(chartPartManager, elPattFill);
		}

		public static void LoadGrpFill(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			Type[] consumedTypes = 
			{
				typeof(CT_FillEffect),
				typeof(CT_FillOverlayEffect),
				typeof(CT_TextCharacterProperties_DML),
				typeof(CT_TextUnderlineFillGroupWrapper),
				typeof(CT_ShapeProperties_DML)
			};

			ISupportSetProperty consumingElement = SerializationUtils.GetISupportSetPropertyImpl(chartPartManager, consumedTypes, false);

			if (consumingElement == null)
				return;

			// A group fill carries nothing to read, so an empty object is enough; it is still
			// attached and pushed like the other fills.
			CT_GroupFillProperties elGrpFill = new CT_GroupFillProperties();
			consumingElement.SetProperty(ElementPropertyIds.GrpFill, elGrpFill);
			Push(chartPartManager, elGrpFill);
		}

		public static void LoadGsLst(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			// The stop list belongs to the nearest gradient fill; without one the element is
			// ignored.
			CT_GradientFillProperties elGrpFill = Get<CT_GradientFillProperties>(chartPartManager, false);

			if (elGrpFill == null)
				return;

			// Gs starts as an empty list so stops can be added; LoadGs depends on GsLst being set
			// here, because it adds to it without checking.
			CT_GradientStopList elgGsLst = new CT_GradientStopList() { Gs = new System.Collections.Generic.List<CT_GradientStop>() };
			elGrpFill.GsLst = elgGsLst;

			Push(chartPartManager, elgGsLst);
		}

		public static void LoadLin(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			CT_GradientFillProperties elGrpFill = Get<CT_GradientFillProperties>(chartPartManager, false);

			if (elGrpFill == null)
				return;

			int? ang = default(Int32?);
			bool? scaled = default(Nullable<Boolean>);

			// The lin element has no nested handlers, so the result is attached to the gradient
			// fill but never pushed.
			CT_LinearShadeProperties.Read(partManager, out ang, out scaled);

			CT_LinearShadeProperties varLin = new CT_LinearShadeProperties 
			{ 
				Ang = ang, 
				Scaled = scaled
			};

			elGrpFill.SetProperty(ElementPropertyIds.Lin, varLin);			
		}


		public static void LoadPath(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			CT_GradientFillProperties elGrpFill = Get<CT_GradientFillProperties>(chartPartManager, false);

			if (elGrpFill == null)
				return;

			ST_PathShadeType? path;

			CT_PathShadeProperties.Read(chartPartManager, out path);

			CT_PathShadeProperties varPath = new CT_PathShadeProperties() { Path = path };

			elGrpFill.SetProperty(ElementPropertyIds.Path, varPath);

			// Pushed so that LoadFillToRect can find this path shade and set its FillToRect.
			Push(chartPartManager, varPath);
		}

		public static void LoadTileRect(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			CT_GradientFillProperties elGrpFill = Get<CT_GradientFillProperties>(chartPartManager, false);

			if (elGrpFill == null)
				return;

			// The tile rectangle is read as a relative rectangle and stored directly on the
			// gradient fill rather than through SetProperty.
			CT_RelativeRect varTileRect = DMLUtils.Read_CT_RelativeRect(chartPartManager);

			elGrpFill.TileRect = varTileRect;

			Push(chartPartManager, varTileRect);
		}

		/// <summary>
		/// Each gs element adds one stop with its pos to the gradient fill's stop list, which
		/// LoadGsLst must already have created.
		/// </summary>
		public static void LoadGs(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			CT_GradientFillProperties elGrpFill = Get<CT_GradientFillProperties>(chartPartManager, false);

			if (elGrpFill == null)
				return;

			ST_PositiveFixedPercentage pos;

			CT_GradientStop.Read(chartPartManager, out pos);

			CT_GradientStop varGradientStop = new CT_GradientStop() { Pos = pos };

			elGrpFill.GsLst.Add(varGradientStop);

			// Pushed so elements nested in the stop can attach to it.
			Push(chartPartManager, varGradientStop);
		}

		/// <summary>
		/// Needs the path shade pushed by LoadPath; the rectangle has no children, so nothing is
		/// pushed.
		/// </summary>
		public static void LoadFillToRect(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			CT_PathShadeProperties elPath = Get<CT_PathShadeProperties>(chartPartManager, false);

			if (elPath == null)
				return;

			CT_RelativeRect varFillToRect = DMLUtils.Read_CT_RelativeRect(chartPartManager);

			elPath.FillToRect = varFillToRect;
		}

		/// <summary>
		/// The source rectangle goes on the nearest blip fill; nothing nested follows, so it is not
		/// pushed.
		/// </summary>
		public static void LoadSrcRect(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			CT_BlipFillProperties_DML elBlipFill = Get<CT_BlipFillProperties_DML>(chartPartManager, false);

			if (elBlipFill == null)
				return;

			CT_RelativeRect varSrcRect = DMLUtils.Read_CT_RelativeRect(chartPartManager);

			elBlipFill.SrcRect = varSrcRect;
		}

		public static void LoadTile(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			CT_BlipFillProperties_DML elBlipFill = Get<CT_BlipFillProperties_DML>(chartPartManager, false);

			if (elBlipFill == null)
				return;

			// tile is stored as an empty object through SetProperty; this handler reads none of
			// its values and does not push it.
			CT_TileInfoProperties varTile = new CT_TileInfoProperties();

			elBlipFill.SetProperty(ElementPropertyIds.Tile, varTile);
		}

		public static void LoadStretch(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			CT_BlipFillProperties_DML elBlipFill = Get<CT_BlipFillProperties_DML>(chartPartManager, false);

			if (elBlipFill == null)
				return;

			CT_StretchInfoProperties varStretch = new CT_StretchInfoProperties();

			elBlipFill.SetProperty(ElementPropertyIds.Stretch, varStretch);

			// Pushed so LoadFillRect can set the stretch's FillRect.
			Push(chartPartManager, varStretch);
		}

		public static void LoadFillRect(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			// Needs the stretch pushed by LoadStretch; a fillRect found elsewhere is ignored.
			CT_StretchInfoProperties varStretch = Get<CT_StretchInfoProperties>(chartPartManager, false);

			if (varStretch == null)
				return;

			CT_RelativeRect varFillRect = DMLUtils.Read_CT_RelativeRect(chartPartManager);

			varStretch.FillRect = varFillRect;
		}
	}
}
