/*
 * Writes a worksheet's sparkline groups as a SpreadsheetML 2009 extension block, skipping the
 * block when no group contains a sparkline. Each group with sparklines becomes a sparklineGroup
 * element. Attributes are written only when they differ from the defaults the loader assumes, and
 * after them come the color child elements, the optional date-range formula and the sparklines
 * list. Several helpers open an element and leave it open, so the Save method must issue a
 * matching WriteEndElement for each one, in order.
 */
using System;
using Infragistics.Reveal.Documents.Excel;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX;
using Infragistics.Reveal.Documents.Core.Packaging;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.Excel2006;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers;
using Infragistics.Reveal.Documents.Excel.Sparklines;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
	/// <summary>
	/// Holds the worksheet whose sparkline groups are saved; a new serializer is created per
	/// worksheet.
	/// </summary>
	internal class SparklinesSerializer
	{
		Worksheet _worksheet;

		public SparklinesSerializer(Worksheet ws) { _worksheet = ws; }

		/// <summary>
		/// Emits the whole extension for the worksheet into the part currently being written.
		/// </summary>
		public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer)
		{
			var worksheetGroups = _worksheet.SparklineGroups;
			if (worksheetGroups.Count == 0)
				return;

			// Groups that exist but contain no sparklines do not count, so a worksheet with only
			// empty groups writes nothing.
			bool hasSparklines = false;
			foreach (var sg in worksheetGroups)
			{
				if (sg.Sparklines.Count > 0)
				{
					hasSparklines = true;
					break;
				}
			}

			if (!hasSparklines)
				return;

			// Opens the extension element; it is closed by the last WriteEndElement in this
			// method.
			NamespaceDefinitions.SpreadsheetMLMain.WriteExtElement(
				partManager,
				"{05C60535-1F16-4fd2-B633-F4F36F0B64E0}",
				"http://schemas.microsoft.com/office/spreadsheetml/2009/9/main");

			// Opens sparklineGroups, left open until the end of the method.
			WriteSparklineGroupsElement(partManager);

			foreach (SparklineGroup group in worksheetGroups)
			{
				// Empty groups are skipped here as well, so no empty sparklineGroup element is
				// written.
				if( group.Sparklines.Count == 0 )
					continue;

				// Each attribute stays null, and is therefore not written, unless it differs from
				// the default the loader applies when it is missing. For example, a line weight of
				// 0.75 is omitted and 1.5 is written.
				double? lineWeight = null, manualMax = null, manualMin = null;
				ST_SparklineType? type = null;
				bool? dateAxis = null;
				ST_DispBlanksAs? displayBlanksAs = null;
				bool? displayHidden = null, displayXAxis = null, first = null, high = null, last = null,
					low = null, markers = null, negative = null, rightToLeft = null;
				ST_SparklineAxisMinMax? maxAxisType = null, minAxisType = null;

				if (group.DateAxis)
					dateAxis = true;

				// Zero is the default here, so Zero is left out and Gap or Span is written.
				if( group.DisplayBlanksAs != SparklineDisplayBlanksAs.Zero )
					displayBlanksAs = group.DisplayBlanksAs.ToXLSX();

				if (group.DisplayHidden)
					displayHidden = true;

				if (group.DisplayXAxis)
					displayXAxis = true;

				if (group.FirstPoint)
					first = true;

				if (group.HighPoint)
					high = true;

				if (group.LastPoint)
					last = true;

				if (group.LineWeight != 0.75)
					lineWeight = group.LineWeight;

				if (group.LowPoint)
					low = true;

				// Zero counts as unset, so a manual maximum of exactly 0 is not written; the
				// loader then leaves VerticalAxisMax unchanged.
				if (group.VerticalAxisMax != 0)
					manualMax = group.VerticalAxisMax;

				if (group.VerticalAxisMaxType != SparklineAxisMinMax.Individual)
					maxAxisType = group.VerticalAxisMaxType.ToXLSX();

				if (group.VerticalAxisMin != 0)
					manualMin = group.VerticalAxisMin;

				if (group.VerticalAxisMinType != SparklineAxisMinMax.Individual)
					minAxisType = group.VerticalAxisMinType.ToXLSX();

				if (group.Markers)
					markers = true;

				if (group.NegativePoints)
					negative = true;
				
				if (group.RightToLeft)
					rightToLeft = true;

				if (group.Type != SparklineType.Line)
					type = group.Type.ToXLSX();

				// Opens the sparklineGroup element with its attributes. It stays open for the
				// color and sparkline children and is closed near the end of the loop.
				CT_SparklineGroup.Write(partManager,
					"http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/sparklineGroup",
					dateAxis,
					displayBlanksAs,
					displayHidden,
					displayXAxis,
					first,
					high,
					last,
					lineWeight,
					low,
					manualMax,
					manualMin,
					markers,
					maxAxisType,
					minAxisType,
					negative,
					rightToLeft,
					type);

				// Each color is written only when set, as a child element; they are written in the
				// order shown here.
				if (group.ColorSeries != null )
				{
					ColorInfoExtensions.WriteColorElement(
						group.ColorSeries,
						partManager,
						writer,
						_worksheet,
						"http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/colorSeries");
				}

				if (group.ColorNegativePoints != null)
				{
					ColorInfoExtensions.WriteColorElement(
						group.ColorNegativePoints,
						partManager,
						writer,
						_worksheet,
						"http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/colorNegative");
				}

				if (group.ColorAxis != null)
				{
					ColorInfoExtensions.WriteColorElement(
						group.ColorAxis,
						partManager,
						writer,
						_worksheet,
						"http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/colorAxis");
				}

				if (group.ColorMarkers != null)
				{
					ColorInfoExtensions.WriteColorElement(
						group.ColorMarkers,
						partManager,
						writer,
						_worksheet,
						"http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/colorMarkers");
				}

				if (group.ColorFirstPoint != null)
				{
					ColorInfoExtensions.WriteColorElement(
						group.ColorFirstPoint,
						partManager,
						writer,
						_worksheet,
						"http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/colorFirst");
				}

				if (group.ColorLastPoint != null)
				{
					ColorInfoExtensions.WriteColorElement(
						group.ColorLastPoint,
						partManager,
						writer,
						_worksheet,
						"http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/colorLast");
				}

				if (group.ColorHighPoint != null)
				{
					ColorInfoExtensions.WriteColorElement(
						group.ColorHighPoint,
						partManager,
						writer,
						_worksheet,
						"http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/colorHigh");
				}

				if (group.ColorLowPoint != null)
				{
					ColorInfoExtensions.WriteColorElement(
						group.ColorLowPoint,
						partManager,
						writer,
						_worksheet,
						"http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/colorLow");
				}

				// The date-range formula is converted to its saved text form by the save manager.
				// The f element is left open by the helper, hence the explicit close.
				if (group.DateRangeFormula != null)
				{
					string f = saveManager.GetSerializableFormula(group.DateRangeFormula);
					NamespaceDefinitions.Excel2006Main.WriteFElement(partManager, f);
					writer.WriteEndElement();
				}

				if (group.Sparklines.Count > 0)
				{
					// Opens the sparklines list, closed after the loop.
					WriteStartElement(
						partManager,
						"http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/sparklines");

					foreach (Sparkline spark in group.Sparklines)
					{
						WriteStartElement(
							partManager, 
							"http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/sparkline");

						// Only the top-left cell of the sparkline's Location is written.
						var cellAddress = new WorksheetCellAddress(
							spark.Location.FirstRow,
							spark.Location.FirstColumnInternal);

						var fRef = cellAddress.ToString();
						var region = spark.DataRegion;
						// A resolved region is written as an A1 string; otherwise the stored name
						// text is written, such as the external form kept by the loader. This text
						// goes into the f element, and the cell address goes into sqref.
						var sqRef = region != null ? region.ToString(CellReferenceMode.A1, true, true, true) : spark.DataRegionName;
						NamespaceDefinitions.Excel2006Main.WriteFElement(partManager, sqRef);
						// Three closes: f, sqref, then the sparkline element.
						writer.WriteEndElement();
						NamespaceDefinitions.Excel2006Main.WriteSqrefElement(partManager, fRef);
						writer.WriteEndElement();
						writer.WriteEndElement();
					}

					writer.WriteEndElement();
				}

				writer.WriteEndElement();
			}
			
			// Closes sparklineGroups and then the extension element opened first.
			writer.WriteEndElement();
			writer.WriteEndElement();
		}

		/// <summary>
		/// Opens sparklineGroups and declares the xm prefix on it; the caller must close the
		/// element.
		/// </summary>
		public static void WriteSparklineGroupsElement(XmlPartManagerBase partManager)
		{
			partManager.XmlWriteManager.WriteStartElement(
				"http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/sparklineGroups");

			partManager.XmlWriteManager.WriteAttribute(
				"xmlns",
				"xm",
				null,
				"http://schemas.microsoft.com/office/excel/2006/main");
		}

		/// <summary>
		/// Opens an element by its namespace-qualified name; the caller must close it.
		/// </summary>
		public static void WriteStartElement(XmlPartManagerBase partManager, string elementName)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName);
		}
	}
}
