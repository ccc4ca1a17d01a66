/*
 * Converts sparkline groups between the SpreadsheetML 2009 load types (CT_SparklineGroup,
 * CT_Sparkline and the ST_ enums) and the workbook's sparkline object model. On load, the group
 * method copies each color, flag and axis setting, using a default whenever an attribute is
 * absent. It then rebuilds the group's sparkline list by calling the per-sparkline method for each
 * entry. The ToIGValue and ToXLSX pairs map the three enum kinds in both directions. Their
 * fallback values match the defaults used when loading and the values the serializer leaves out
 * when saving, so an omitted attribute reads back as the same value.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Reveal.Documents.Excel.Sparklines;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;
using Infragistics.Reveal.Documents.Excel;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
	internal static class SparklineExtensions
	{
		/// <summary>
		/// Fills a SparklineGroup from a parsed group element; colors are resolved through the load
		/// manager, and each sparkline's formula is parsed against the load manager's ordered
		/// external references.
		/// </summary>
		public static void InitializeFrom(this SparklineGroup instance, CT_SparklineGroup group, Worksheet ws, WorkbookLoadManagerExcel2007 loadManager)
		{
			// A color is assigned only when its element was present, so an absent color leaves the
			// group's existing value untouched rather than clearing it.
			if (group.ColorAxis != null)
				instance.ColorAxis = group.ColorAxis.ResolveColorInfo(loadManager);

			if (group.ColorFirst != null)
				instance.ColorFirstPoint = group.ColorFirst.ResolveColorInfo(loadManager);

			if (group.ColorHigh != null)
				instance.ColorHighPoint = group.ColorHigh.ResolveColorInfo(loadManager);

			if (group.ColorLast != null)
				instance.ColorLastPoint = group.ColorLast.ResolveColorInfo(loadManager);

			if (group.ColorLow != null)
				instance.ColorLowPoint = group.ColorLow.ResolveColorInfo(loadManager);

			if (group.ColorMarkers != null)
				instance.ColorMarkers = group.ColorMarkers.ResolveColorInfo(loadManager);

			if (group.ColorNegative != null)
				instance.ColorNegativePoints = group.ColorNegative.ResolveColorInfo(loadManager);

			if (group.ColorSeries != null)
				instance.ColorSeries = group.ColorSeries.ResolveColorInfo(loadManager);

			// Absent attributes take defaults: false for each flag, Zero for blanks, 0.75 for line
			// weight, Line for type and Individual for both axis kinds. SparklinesSerializer omits
			// exactly these values, so a round trip keeps them.
			instance.DateAxis = 
				group.DateAxis.HasValue ? group.DateAxis.Value : false;
			instance.DisplayBlanksAs = 
				group.DisplayEmptyCellsAs.HasValue ? 
				group.DisplayEmptyCellsAs.Value.ToIGValue() : 
				ST_DispBlanksAs.zero.ToIGValue();
			instance.DisplayHidden = 
				group.DisplayHidden.HasValue ? group.DisplayHidden.Value : false;
			instance.DisplayXAxis = 
				group.DisplayXAxis.HasValue ? group.DisplayXAxis.Value : false;
			instance.FirstPoint = 
				group.First.HasValue ? group.First.Value : false;
			instance.HighPoint = 
				group.High.HasValue ? group.High.Value : false;
			instance.LastPoint = 
				group.Last.HasValue ? group.Last.Value : false;
			instance.LineWeight = 
				group.LineWeight.HasValue ? group.LineWeight.Value : 0.75d;
			instance.LowPoint = 
				group.Low.HasValue ? group.Low.Value : false;
			instance.Markers = 
				group.Markers.HasValue ? group.Markers.Value : false;
			instance.NegativePoints = 
				group.Negative.HasValue ? group.Negative.Value : false;
			instance.RightToLeft = 
				group.RightToLeft.HasValue ? group.RightToLeft.Value : false;
			instance.Type = 
				group.Type.HasValue ? group.Type.Value.ToIGValue() : ST_SparklineType.line.ToIGValue();
			instance.VerticalAxisMaxType = 
				group.MaxAxisType.HasValue ? 
				group.MaxAxisType.Value.ToIGValue() : 
				ST_SparklineAxisMinMax.individual.ToIGValue();
			instance.VerticalAxisMinType = 
				group.MinAxisType.HasValue ? 
				group.MinAxisType.Value.ToIGValue() : 
				ST_SparklineAxisMinMax.individual.ToIGValue();

			// Manual axis bounds are assigned only when present; the saver writes them only when
			// they are nonzero.
			if (group.ManualMax.HasValue)
				instance.VerticalAxisMax = group.ManualMax.Value;

			if (group.ManualMin.HasValue)
				instance.VerticalAxisMin = group.ManualMin.Value;

			// A null or empty date-range formula leaves the group's date range as it was.
			if (!string.IsNullOrEmpty(group.F))
				instance.SetDateRange(group.F);

			// Clearing first means the group holds exactly the loaded sparklines, even if the
			// instance already had some.
			instance.Sparklines.Clear();
			foreach (var sl in group.Sparklines)
			{
				var spark = new Sparkline();
				spark.InitializeFrom(sl, ws, loadManager.OrderedExternalReferences);
				// Index Count appends each sparkline after those already added, keeping file
				// order.
				instance.Sparklines.AddCore(
					instance.Sparklines.Count, 
					spark, 
					spark.Location, 
					spark.DataRegion, 
					spark.DataRegionName,
					false);
			}
		}

		/// <summary>
		/// Builds one sparkline from its element. The sqref text gives the cell that shows the
		/// sparkline, and the f formula gives the data it plots. The data formula is parsed
		/// relative to that cell.
		/// </summary>
		public static void InitializeFrom(this Sparkline instance, CT_Sparkline sparkline, Worksheet ws, List<WorkbookReferenceBase> indexedReferencesDuringLoad)
		{
			string f = null;
			string sqref = null;
			WorksheetRegion draedWorksheetRegion = null;

			// Only the first non-empty sqref string is used; later entries are ignored.
			foreach (string text in sparkline.Sqref.Text)
			{
				if ( !string.IsNullOrEmpty(text) )
				{
					sqref = text;
					draedWorksheetRegion = ws.GetRegion(sqref, CellReferenceMode.A1);
					break;
				}
			}

			// f may be replaced below when the data comes from another workbook.
			f = sparkline.F;
			// The work list is shared through Worksheet; the parser fills it with (worksheet,
			// address, prefix) entries for the region it reads.
			List<Tuple<Worksheet, WorksheetRegionAddress, string>> regionAddressWorkList = Worksheet.TempRegionAddressWorkList;
			try
			{
				// The formula is parsed relative to the first row and column of the sqref region,
				// so that relative references in it resolve from that cell.
				Formula dataRangeFormula = Utilities.ParseRegionAddressAsFormula(
					f,
					ws,
					draedWorksheetRegion.FirstRow,
					draedWorksheetRegion.FirstColumnInternal,
					CellReferenceMode.A1,
					"dataRange",
					"LE_InvalidRegion",
					regionAddressWorkList,
					indexedReferencesDuringLoad,
					FormulaType.Formula);

				WorksheetRegion dataWorksheetRegion = null;

				// If the first parsed entry names a worksheet in this workbook, its cached region
				// becomes the data region. Otherwise, a single entry whose prefix contains "[" is
				// rebuilt as prefix plus A1 address and kept only as formula text, with no region.
				if (regionAddressWorkList.Count > 0 && regionAddressWorkList[0].Item1 != null)
					dataWorksheetRegion = regionAddressWorkList[0].Item1.GetCachedRegion(regionAddressWorkList[0].Item2);
				else if (regionAddressWorkList.Count == 1 && regionAddressWorkList[0].Item3 != null &&
                    regionAddressWorkList[0].Item3.Contains("["))
					f = regionAddressWorkList[0].Item3 + regionAddressWorkList[0].Item2.ToString(false, false, ws.CurrentFormat, CellReferenceMode.A1);
				
				instance.InitializeRegions(draedWorksheetRegion, dataWorksheetRegion, f);
			}
			finally
			{
				// The shared list is cleared even when parsing throws, so the next user of it
				// starts empty.
				regionAddressWorkList.Clear();
			}
		}
		#region ToIGValue

		/// <summary>
		/// Maps the file's blanks setting to the model enum. Any unlisted value falls back to Span.
		/// </summary>
		public static SparklineDisplayBlanksAs ToIGValue(this ST_DispBlanksAs instance)
		{
			SparklineDisplayBlanksAs val = SparklineDisplayBlanksAs.Span;
			switch(instance )
			{
				case ST_DispBlanksAs.gap:
					val = SparklineDisplayBlanksAs.Gap;
					break;
				case ST_DispBlanksAs.span:
					val =  SparklineDisplayBlanksAs.Span;
					break;
				case ST_DispBlanksAs.zero:
					val = SparklineDisplayBlanksAs.Zero;
					break;
			}
			return val;
		}
		#endregion //ToIGValue
		#region ToXLSX

		/// <summary>
		/// Inverse of the mapping above; any unlisted model value becomes span.
		/// </summary>
		public static ST_DispBlanksAs ToXLSX(this SparklineDisplayBlanksAs instance)
		{
			ST_DispBlanksAs val = ST_DispBlanksAs.span;
			switch (instance)
			{
				case SparklineDisplayBlanksAs.Gap:
					val = ST_DispBlanksAs.gap;
					break;
				case SparklineDisplayBlanksAs.Span:
					val = ST_DispBlanksAs.span;
					break;
				case SparklineDisplayBlanksAs.Zero:
					val = ST_DispBlanksAs.zero;
					break;
			}
			return val;
		}
		#endregion //ToXLSX
		#region ToIGValue

		/// <summary>
		/// Maps the file's sparkline type to the model; unlisted values fall back to Line.
		/// </summary>
		public static SparklineType ToIGValue(this ST_SparklineType instance)
		{
			SparklineType val = SparklineType.Line;
			switch (instance)
			{
				case ST_SparklineType.column:
					val = SparklineType.Column;
					break;
				case ST_SparklineType.line:
					val = SparklineType.Line;
					break;
				case ST_SparklineType.stacked:
					val = SparklineType.Stacked;
					break;
			}
			return val;
		}
		#endregion //ToIGValue
		#region ToXLSX

		/// <summary>
		/// Inverse type mapping; unlisted model values become line.
		/// </summary>
		public static ST_SparklineType ToXLSX(this SparklineType instance)
		{
			ST_SparklineType val = ST_SparklineType.line;
			switch (instance)
			{
				case SparklineType.Column:
					val = ST_SparklineType.column;
					break;
				case SparklineType.Line:
					val = ST_SparklineType.line;
					break;
				case SparklineType.Stacked:
					val = ST_SparklineType.stacked;
					break;
			}
			return val;
		}
		#endregion //ToXLSX

        #region ToIGValue

		/// <summary>
		/// Maps an axis min/max kind to the model; unlisted values fall back to Individual.
		/// </summary>
		public static SparklineAxisMinMax ToIGValue(this ST_SparklineAxisMinMax instance)
		{
			SparklineAxisMinMax val = SparklineAxisMinMax.Individual;
			switch (instance)
			{
				case ST_SparklineAxisMinMax.custom:
					val = SparklineAxisMinMax.Custom;
					break;
				case ST_SparklineAxisMinMax.group:
					val = SparklineAxisMinMax.Group;
					break;
				case ST_SparklineAxisMinMax.individual:
					val = SparklineAxisMinMax.Individual;
					break;
			}
			return val;
		}
		#endregion //ToIGValue
		#region ToXLSX

		/// <summary>
		/// Inverse axis-kind mapping; unlisted model values become individual.
		/// </summary>
		public static ST_SparklineAxisMinMax ToXLSX(this SparklineAxisMinMax instance)
		{
			ST_SparklineAxisMinMax val = ST_SparklineAxisMinMax.individual;
			switch (instance)
			{
				case SparklineAxisMinMax.Custom:
					val = ST_SparklineAxisMinMax.custom;
					break;
				case SparklineAxisMinMax.Group:
					val = ST_SparklineAxisMinMax.group;
					break;
				case SparklineAxisMinMax.Individual:
					val = ST_SparklineAxisMinMax.individual;
					break;
			}
			return val;
		}
		#endregion //ToXLSX
    }
}
