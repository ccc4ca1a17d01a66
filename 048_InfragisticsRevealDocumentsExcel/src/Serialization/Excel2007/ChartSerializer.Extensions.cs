/*
 * Maps chart settings onto the serializable DrawingML chart model and then writes that model as
 * XML. The InitializeFrom region copies values from chart-model objects (a data label, a series, a
 * data point) onto CT_ and EG_ types, using ChartSerializer helpers for shape, text and
 * number-format pieces. SetFill picks a solid or a gradient fill for any fill-property group. The
 * Save region walks the model from the chart space downward: each composite Save opens its
 * element, saves each non-null child in a fixed order under a chart-namespace element name, and
 * closes the element, while single-value Saves hand Val to the type's static Write helper. The
 * same part manager, save manager and writer are passed down through every nested call, so all
 * output goes to one stream in call order.
 */
using Dml = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
using IG = Infragistics.Reveal.Documents.Excel.Charts;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
	/// <summary>
	/// Holds only static extension methods and no state of its own, so each method reads as a
	/// member of the model type it extends. Everything a method needs arrives through its
	/// arguments.
	/// </summary>
	internal static class ChartSerializerExtensions
	{
		#region InitializeFrom

		/// <summary>
		/// Fills a shared data-label group from a chart-model label. A null label returns at once
		/// and leaves instance unchanged. Otherwise igSeries must be non-null, because its
		/// ChartType is read to resolve the position. The six Show flags and TxPr are overwritten
		/// on every call. SpPr, NumFmt, Separator and DLblPos are set only when the label supplies
		/// them, so any earlier values of those survive.
		/// </summary>
		public static void InitializeFrom( this Dml.Chart.EG_DLblShared instance, IG.DataLabel igLabel, IG.Series igSeries, Sheet sheet )
		{
			if ( igLabel == null )
				return;

			instance.ShowBubbleSize = igLabel.ShowBubbleSizeResolved;
			instance.ShowCatName = igLabel.ShowCategoryNameResolved;
			instance.ShowLegendKey = igLabel.ShowLegendKeyResolved;
			instance.ShowPercent = igLabel.ShowPercentageResolved;
			instance.ShowSerName = igLabel.ShowSeriesNameResolved;
			instance.ShowVal = igLabel.ShowValueResolved;

			// Fill, border and default font are read once here and used below. Fill and border
			// feed SpPr, and the font feeds TxPr.
			IG.ChartFillBase fill = igLabel.FillResolved;
			IG.ChartBorder border = igLabel.BorderResolved;
			var defaultFont = igLabel.DefaultFontResolved;

			// SpPr is built only when a fill or a border exists, so a label with neither gets no
			// shape properties from this call.
			if ( fill != null || border != null )
				instance.SpPr = ChartSerializer.To_CT_ShapeProperties_DML( sheet, fill, border );

			// Gathers rotation, both overflows, text direction, wrapping and vertical alignment
			// into one body-properties object, which To_CT_TxPr then wraps together with the font
			// and reading order.
			Dml.CT_TextBodyProperties_DML textBodyProps = ChartSerializer.To_CT_TextBodyProperties_DML( sheet, igLabel.Rotation, igLabel.HorizontalOverflow, igLabel.VerticalOverflow, igLabel.TextDirection, igLabel.WrapText, igLabel.VerticalAlignment ) ;

			// TxPr is assigned unconditionally, unlike SpPr, even when the label has no text
			// settings of its own. The fourth argument is always null here.
			instance.TxPr = ChartSerializer.To_CT_TxPr( sheet, textBodyProps, defaultFont, null, igLabel.ReadingOrder ) ;

			// A null or empty NumberFormat leaves NumFmt as it was. To_CT_NumFmt receives the
			// whole label rather than the format string.
			if ( !string.IsNullOrEmpty( igLabel.NumberFormat ) )
				instance.NumFmt = ChartSerializer.To_CT_NumFmt( igLabel );

			// Same rule as the number format: both null and "" are skipped, so an empty separator
			// is never written by this method.
			if ( !string.IsNullOrEmpty( igLabel.Separator ) )
				instance.Separator = igLabel.Separator;

			// The position is resolved against the series chart type first, so the switch below
			// tests the value for this kind of chart rather than the raw setting.
			var pos = igLabel.LabelPosition.ResolveForChartType( igSeries.ChartType );

			// Default and Custom add no dLblPos and leave DLblPos untouched. Every other resolved
			// position is converted with To_ST_DLblPos and stored in a new CT_DLblPos. For
			// example, a position that resolves to Default for this chart type writes no position
			// element at all.
			switch ( pos )
			{
				case IG.DataLabelPosition.Default:
				case IG.DataLabelPosition.Custom:
					break;

				default:
					instance.DLblPos = new CT_DLblPos() { Val = pos.To_ST_DLblPos() };
					break;
			}
		}

		/// <summary>
		/// Copies a series' picture settings onto picture options. The three apply-to flags are
		/// overwritten outright, and PictureFormat and PictureStackUnit are replaced by new objects
		/// built from PictureType and PictureUnit. It assigns exactly the same five values as the
		/// series overload of SetPicOptions.
		/// </summary>
		public static void SetShowProps( this CT_PictureOptions instance, IG.Series igSeries )
		{
			instance.ApplyToEnd = igSeries.ApplyPicToEnd;
			instance.ApplyToFront = igSeries.ApplyPicToFront;
			instance.ApplyToSides = igSeries.ApplyPicToSides;

			instance.PictureFormat = new CT_PictureFormat() { Val = igSeries.PictureType.To_ST_PictureFormat() };
			instance.PictureStackUnit = new CT_PictureStackUnit() { Val = igSeries.PictureUnit };
		}

		/// <summary>
		/// Series overload. Every value is read from the series and written without null checks, so
		/// any picture options already on instance are fully replaced. PictureFormat takes the
		/// converted PictureType, and PictureStackUnit takes PictureUnit as it is.
		/// </summary>
		public static void SetPicOptions( this CT_PictureOptions instance, IG.Series igSeries )
		{
			instance.ApplyToEnd = igSeries.ApplyPicToEnd;
			instance.ApplyToFront = igSeries.ApplyPicToFront;
			instance.ApplyToSides = igSeries.ApplyPicToSides;

			instance.PictureFormat = new CT_PictureFormat() { Val = igSeries.PictureType.To_ST_PictureFormat() };
			instance.PictureStackUnit = new CT_PictureStackUnit() { Val = igSeries.PictureUnit };
		}

		/// <summary>
		/// Data-point overload. Only the three apply-to flags are handled; PictureFormat and
		/// PictureStackUnit are left alone. Each point value passes through ToBoolean, whose result
		/// is tested against null. An unset point value therefore keeps whatever instance already
		/// holds, such as a value set earlier from the series.
		/// </summary>
		public static void SetPicOptions( this CT_PictureOptions instance, IG.DataPoint igDataPoint )
		{
			var toEnd = igDataPoint.ApplyPicToEnd.ToBoolean();
			var toFront = igDataPoint.ApplyPicToFront.ToBoolean();
			var toSides = igDataPoint.ApplyPicToSides.ToBoolean();

			// Only set values are copied. A point with ApplyPicToFront set and the other two unset
			// changes ApplyToFront alone.
			if ( toEnd != null )
				instance.ApplyToEnd = toEnd.Value;

			if ( toFront != null )
				instance.ApplyToFront = toFront.Value;

			if ( toSides != null )
				instance.ApplyToSides = toSides.Value;
		}

		#endregion //InitializeFrom

		#region SetFill

		/// <summary>
		/// Stores a chart fill on any fill-property group. The fill is tried as a solid fill first
		/// and as a gradient only if that fails. Any other fill type, or null, sets nothing.
		/// Neither branch clears the other property, so a group that already had a SolidFill keeps
		/// it when a gradient is applied.
		/// </summary>
		public static void SetFill<T>( this T group, IG.ChartFillBase fill, Sheet sheet )
			where T : Dml.EG_FillPropertiesBase
		{
			IG.ChartSolidFill igSolidFill = fill as IG.ChartSolidFill;
			// The gradient cast runs only when the solid cast failed, which makes the two outcomes
			// exclusive.
			IG.ChartGradientFill igGradientFill = igSolidFill == null ? fill as IG.ChartGradientFill : null;

			if ( igSolidFill != null )
				group.SolidFill = ChartSerializer.To_CT_SolidColorFillProperties( sheet, igSolidFill );
			else if ( igGradientFill != null )
				group.GradFill = ChartSerializer.To_CT_GradientFillProperties( sheet, igGradientFill );
		}
		#endregion //SetFill

		#region Save

		/// <summary>
		/// Writes a layout element under the caller's name. The element is opened and closed on
		/// every call, so a layout without ManualLayout still produces an empty element. A manual
		/// layout, when present, is nested inside it.
		/// </summary>
		public static void Save( this CT_Layout instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			writer.WriteStartElement( elementName );

			if ( instance.ManualLayout != null )
				instance.ManualLayout.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/manualLayout" ) ;

			writer.WriteEndElement( ) ;
		}

		/// <summary>
		/// Writes a manual layout's children in the schema's sequence: layoutTarget, the x, y, w
		/// and h modes, then the x, y, w and h values. Each child is skipped when null, so a manual
		/// layout with only X and Y set writes just the x and y elements inside this one.
		/// </summary>
		public static void Save( this CT_ManualLayout instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			writer.WriteStartElement( elementName );

			if ( instance.LayoutTarget != null )
				instance.LayoutTarget.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/layoutTarget" );

			if ( instance.XMode != null )
				instance.XMode.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/xMode" );

			if ( instance.YMode != null )
				instance.YMode.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/yMode" );

			if ( instance.WMode != null )
				instance.WMode.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/wMode" );

			if ( instance.HMode != null )
				instance.HMode.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/hMode" );

			// The four coordinate values are saved with prefix: null. The target and mode children
			// above are called without a prefix argument at all.
			if ( instance.X != null )
				instance.X.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/x", prefix: null );

			if ( instance.Y != null )
				instance.Y.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/y", prefix: null );

			if ( instance.W != null )
				instance.W.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/w", prefix: null );

			if ( instance.H != null )
				instance.H.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/h", prefix: null );

			writer.WriteEndElement( ) ;
		}

		/// <summary>
		/// Single-value element. The static CT_LayoutMode.Write gets the part manager, element name
		/// and Val, and the writer's WriteEndElement follows. Every single-value Save in this class
		/// uses the same pair of calls, so the two calls should be changed together.
		/// </summary>
		public static void Save( this CT_LayoutMode instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			CT_LayoutMode.Write( partManager, elementName, instance.Val );
			writer.WriteEndElement( );
		}

		/// <summary>
		/// Used for the layoutTarget child of the manual layout. Val is passed to the static Write
		/// unchanged, then the writer closes the element.
		/// </summary>
		public static void Save( this CT_LayoutTarget instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			CT_LayoutTarget.Write( partManager, elementName, instance.Val );
			writer.WriteEndElement( );
		}

		/// <summary>
		/// Language-id value element. It follows the same Write-then-close pattern, with Val passed
		/// through as stored.
		/// </summary>
		public static void Save( this CT_TextLanguageID instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			CT_TextLanguageID.Write( partManager, elementName, instance.Val );
			writer.WriteEndElement( );
		}

		/// <summary>
		/// Writes the root chart-space element. The order is: optional namespace declarations, then
		/// date1904, lang and roundedCorners, then the chart itself, and finally spPr and txPr. The
		/// chart schema defines these children as a sequence, so moving a block produces
		/// out-of-order XML.
		/// </summary>
		public static void Save( this CT_ChartSpace instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName, bool writeNamespaceDeclaration = true )
		{
			writer.WriteStartElement( elementName );

			// By default both the DrawingML main namespace and the chart namespace are declared on
			// this element, with addPrefixIfMissing false. Pass false only when the declarations
			// are provided by an enclosing element.
			if ( writeNamespaceDeclaration )
			{
				writer.WriteNamespaceDeclaration( DrawingMLMain.Instance, addPrefixIfMissing: false );
				writer.WriteNamespaceDeclaration( DrawingMLChart.Instance, addPrefixIfMissing: false );
			}

			// date1904 and roundedCorners are saved with an extra "c" argument that lang and the
			// complex children do not receive.
			if ( instance.Date1904 != null )
				instance.Date1904.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/date1904", "c" ) ;
			if ( instance.Lang != null )
				instance.Lang.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/lang" ) ;
			if ( instance.RoundedCorners != null )
				instance.RoundedCorners.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/roundedCorners", "c" ) ;

			if ( instance.Chart != null )
				instance.Chart.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/chart" ) ;

			if ( instance.SpPr != null )
				instance.SpPr.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/spPr" ) ;
			if ( instance.TxPr != null )
				instance.TxPr.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/txPr" ) ;

			writer.WriteEndElement( ) ;
		}

		/// <summary>
		/// Writes the chart element's children in sequence: title, autoTitleDeleted, view3D, floor,
		/// sideWall, backWall, plotArea, legend, plotVisOnly, dispBlanksAs and showDLblsOverMax.
		/// Every child is optional here, and a null child is skipped without any placeholder.
		/// autoTitleDeleted, plotVisOnly and showDLblsOverMax take the "c" argument.
		/// </summary>
		public static void Save( this CT_Chart instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			writer.WriteStartElement( elementName );

			if ( instance.Title != null )
				instance.Title.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/title" ) ;
			if ( instance.AutoTitleDeleted != null )
				instance.AutoTitleDeleted.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/autoTitleDeleted", "c" ) ;
			if ( instance.View3D != null )
				instance.View3D.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/view3D" ) ;
			if ( instance.Floor != null )
				instance.Floor.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/floor" ) ;
			if ( instance.SideWall != null )
				instance.SideWall.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/sideWall" ) ;
			if ( instance.BackWall != null )
				instance.BackWall.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/backWall" ) ;

			// The plot area sits between the walls and the legend. Keep it there when adding
			// children, because the output follows this call order.
			if ( instance.PlotArea != null )
				instance.PlotArea.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/plotArea" ) ;

			if ( instance.Legend != null )
				instance.Legend.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/legend" ) ;

			if ( instance.PlotVisOnly != null )
				instance.PlotVisOnly.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/plotVisOnly", "c" ) ;
			if ( instance.DispBlanksAs != null )
				instance.DispBlanksAs.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/dispBlanksAs" ) ;
			if ( instance.ShowDLblsOverMax != null )
				instance.ShowDLblsOverMax.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/showDLblsOverMax", "c" ) ;

			writer.WriteEndElement( ) ;
		}

		/// <summary>
		/// Writes the display-blanks setting through CT_DispBlanksAs.Write and closes the element
		/// on the writer.
		/// </summary>
		public static void Save( this CT_DispBlanksAs instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			CT_DispBlanksAs.Write( partManager, elementName, instance.Val );
			writer.WriteEndElement( );
		}

		/// <summary>
		/// Writes legendPos, each legend entry, layout, overlay, spPr and txPr. LegendEntry is a
		/// list: null writes nothing, an empty list also writes nothing, and each entry becomes its
		/// own legendEntry element in list order. For example, three entries give three legendEntry
		/// elements between legendPos and layout.
		/// </summary>
		public static void Save( this CT_Legend instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			writer.WriteStartElement( elementName );

			if ( instance.LegendPos != null )
				instance.LegendPos.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/legendPos" ) ;
			if ( instance.LegendEntry != null )
				foreach ( CT_LegendEntry e in instance.LegendEntry )
					e.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/legendEntry" ) ;
			if ( instance.Layout != null )
				instance.Layout.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/layout" ) ;
			if ( instance.Overlay != null )
				instance.Overlay.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/overlay", "c" ) ;
			if ( instance.SpPr != null )
				instance.SpPr.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/spPr" ) ;
			if ( instance.TxPr != null )
				instance.TxPr.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/txPr" ) ;

			writer.WriteEndElement( ) ;
		}

		/// <summary>
		/// Writes idx and delete, both with the "c" argument, then the entry's Group. Group is
		/// saved last and given a null element name rather than a name of its own. This overload
		/// names the writer type in full, but it is the same XmlWriteManager used by the other
		/// overloads.
		/// </summary>
		public static void Save( this CT_LegendEntry instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName )
		{
			writer.WriteStartElement( elementName );

			if ( instance.Idx != null )
				instance.Idx.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/idx", "c" ) ;
			if ( instance.Delete != null )
				instance.Delete.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/delete", "c" ) ;

			if ( instance.Group != null )
				instance.Group.Save( partManager, saveManager, writer, elementName: null ) ;

			writer.WriteEndElement( ) ;
		}

		/// <summary>
		/// Legend position value element; the static Write receives Val, and the writer closes the
		/// element.
		/// </summary>
		public static void Save( this CT_LegendPos instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			CT_LegendPos.Write( partManager, elementName, instance.Val );
			writer.WriteEndElement( );
		}

		/// <summary>
		/// Writes a surface-style element: thickness, then spPr, then pictureOptions. The element
		/// name comes from the caller, so one method serves any parent that passes a surface. A
		/// surface with all three children null still writes an empty element.
		/// </summary>
		public static void Save( this CT_Surface instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			writer.WriteStartElement( elementName );

			if ( instance.Thickness != null )
				instance.Thickness.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/thickness", "c" ) ;
			if ( instance.SpPr != null )
				instance.SpPr.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/spPr" ) ;
			if ( instance.PictureOptions != null )
				instance.PictureOptions.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/pictureOptions" ) ;

			writer.WriteEndElement( ) ;
		}

		/// <summary>
		/// Writes the picture-format value that SetPicOptions and SetShowProps build from the
		/// series' PictureType.
		/// </summary>
		public static void Save( this CT_PictureFormat instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			CT_PictureFormat.Write( partManager, elementName, instance.Val );
			writer.WriteEndElement( );
		}

		/// <summary>
		/// Writes the stack-unit value that SetPicOptions and SetShowProps copy from the series'
		/// PictureUnit.
		/// </summary>
		public static void Save( this CT_PictureStackUnit instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			CT_PictureStackUnit.Write( partManager, elementName, instance.Val );
			writer.WriteEndElement( );
		}

		/// <summary>
		/// Writes the plot area: layout first, then every chart-type group that is set, then the
		/// axes, and spPr last. The numbered properties use the same element name as their base
		/// property. For example, with both AreaChart and AreaChart2 set, two areaChart elements
		/// are written one after the other, and RadarChart to RadarChart4 can give up to four
		/// radarChart elements.
		/// </summary>
		public static void Save( this CT_PlotArea instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			writer.WriteStartElement( elementName );

			if ( instance.Layout != null )
				instance.Layout.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/layout" ) ;

			if ( instance.AreaChart != null )
				instance.AreaChart.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/areaChart" ) ;
			if ( instance.AreaChart2 != null )
				instance.AreaChart2.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/areaChart" ) ;
			if ( instance.Area3DChart != null )
				instance.Area3DChart.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/area3DChart" ) ;

			if ( instance.LineChart != null )
				instance.LineChart.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/lineChart" ) ;
			if ( instance.LineChart2 != null )
				instance.LineChart2.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/lineChart" ) ;
			if ( instance.Line3DChart != null )
				instance.Line3DChart.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/line3DChart" ) ;

			if ( instance.BarChart != null )
				instance.BarChart.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/barChart" ) ;
			if ( instance.BarChart2 != null )
				instance.BarChart2.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/barChart" ) ;

			if ( instance.StockChart != null )
				instance.StockChart.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/stockChart" ) ;

			if ( instance.RadarChart != null )
				instance.RadarChart.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/radarChart" ) ;
			if ( instance.RadarChart2 != null )
				instance.RadarChart2.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/radarChart" ) ;
			if ( instance.RadarChart3 != null )
				instance.RadarChart3.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/radarChart" ) ;
			if ( instance.RadarChart4 != null )
				instance.RadarChart4.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/radarChart" ) ;

			if ( instance.ScatterChart != null )
				instance.ScatterChart.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/scatterChart" ) ;
			if ( instance.ScatterChart2 != null )
				instance.ScatterChart2.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/scatterChart" ) ;
			if ( instance.ScatterChart3 != null )
				instance.ScatterChart3.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/scatterChart" ) ;
			if ( instance.ScatterChart4 != null )
				instance.ScatterChart4.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/scatterChart" ) ;

			if ( instance.PieChart != null )
				instance.PieChart.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/pieChart" ) ;
			if ( instance.PieChart2 != null )
				instance.PieChart2.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/pieChart" ) ;
			if ( instance.Pie3DChart != null )
				instance.Pie3DChart.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/pie3DChart" ) ;
			if ( instance.DoughnutChart != null )
				instance.DoughnutChart.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/doughnutChart" ) ;
			if ( instance.DoughnutChart2 != null )
				instance.DoughnutChart2.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/doughnutChart" ) ;
			// Bar3DChart and OfPieChart are written after the pie and doughnut groups, not beside
			// BarChart. Reordering these blocks changes the element order in the output.
			if ( instance.Bar3DChart != null )
				instance.Bar3DChart.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/bar3DChart" ) ;
			if ( instance.OfPieChart != null )
				instance.OfPieChart.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/ofPieChart" ) ;
			if ( instance.OfPieChart2 != null )
				instance.OfPieChart2.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/ofPieChart" ) ;

			if ( instance.SurfaceChart != null )
				instance.SurfaceChart.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/surfaceChart" ) ;
			if ( instance.Surface3DChart != null )
				instance.Surface3DChart.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/surface3DChart" ) ;

			if ( instance.BubbleChart != null )
				instance.BubbleChart.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/bubbleChart" ) ;

			// Axes is enumerated without a null check, so it must be non-null; an empty collection
			// writes no axes. No element name is passed, so each IAxis chooses the element it
			// writes.
			foreach ( IAxis axis in instance.Axes )
				axis.Save( partManager, saveManager, writer );

			// spPr comes after all chart groups and axes, as the last child of the plot area.
			if ( instance.SpPr != null )
				instance.SpPr.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/spPr" ) ;

			writer.WriteEndElement( ) ;
		}

		/// <summary>
		/// Writes a bar chart group. The Group content comes first with a null element name, then
		/// gapWidth, overlap, each serLines entry, and each axis id. AxId is a list: two ids give
		/// two axId elements, each saved with the "c" argument, and a null list writes none.
		/// </summary>
		public static void Save( this CT_BarChart instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			writer.WriteStartElement( elementName );

			if ( instance.Group != null )
				instance.Group.Save( partManager, saveManager, writer, elementName: null ) ;
			if ( instance.GapWidth != null )
				instance.GapWidth.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/gapWidth" ) ;
			if ( instance.Overlap != null )
				instance.Overlap.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/overlap" ) ;
			if ( instance.SerLines != null )
				foreach ( CT_ChartLines line in instance.SerLines )
					line.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/serLines" ) ;
			if ( instance.AxId != null )
				foreach ( CT_UnsignedInt id in instance.AxId )
					id.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/axId", "c" ) ;

			writer.WriteEndElement( ) ;
		}

		/// <summary>
		/// Same outline as the bar chart, with hiLowLines, marker and smooth between the group
		/// content and the axis ids. Of these, only smooth takes the "c" argument.
		/// </summary>
		public static void Save( this CT_LineChart instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			writer.WriteStartElement( elementName );

			if ( instance.Group != null )
				instance.Group.Save( partManager, saveManager, writer, elementName: null ) ;
			if ( instance.HiLowLines != null )
				instance.HiLowLines.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/hiLowLines" ) ;
			if ( instance.Marker != null )
				instance.Marker.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/marker" ) ;
			if ( instance.Smooth != null )
				instance.Smooth.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/smooth", "c" ) ;
			if ( instance.AxId != null )
				foreach ( CT_UnsignedInt id in instance.AxId )
					id.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/axId", "c" ) ;

			writer.WriteEndElement( ) ;
		}

		/// <summary>
		/// An area chart writes only its Group content and axis ids. Any other value on the object
		/// is not written by this method.
		/// </summary>
		public static void Save( this CT_AreaChart instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			writer.WriteStartElement( elementName );

			if ( instance.Group != null )
				instance.Group.Save( partManager, saveManager, writer, elementName: null ) ;

			if ( instance.AxId != null )
				foreach ( CT_UnsignedInt id in instance.AxId )
					id.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/axId", "c" ) ;

			writer.WriteEndElement( ) ;
		}

		/// <summary>
		/// A pie chart writes its Group content and the first-slice angle, and no axId elements,
		/// because a pie has no axes here.
		/// </summary>
		public static void Save( this CT_PieChart instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			writer.WriteStartElement( elementName );

			if ( instance.Group != null )
				instance.Group.Save( partManager, saveManager, writer, elementName: null ) ;

			if ( instance.FirstSliceAng != null )
				instance.FirstSliceAng.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/firstSliceAng" ) ;

			writer.WriteEndElement( ) ;
		}

		/// <summary>
		/// Like the pie chart, with holeSize written after firstSliceAng. Both are single-value
		/// elements saved by the methods just below.
		/// </summary>
		public static void Save( this CT_DoughnutChart instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			writer.WriteStartElement( elementName );

			if ( instance.Group != null )
				instance.Group.Save( partManager, saveManager, writer, elementName: null ) ;

			if ( instance.FirstSliceAng != null )
				instance.FirstSliceAng.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/firstSliceAng" ) ;

			if ( instance.HoleSize != null )
				instance.HoleSize.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/holeSize" ) ;

			writer.WriteEndElement( ) ;
		}

		/// <summary>
		/// Hole size value element, written by CT_HoleSize.Write and closed on the writer.
		/// </summary>
		public static void Save( this CT_HoleSize instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			CT_HoleSize.Write( partManager, elementName, instance.Val );
			writer.WriteEndElement( );
		}

		/// <summary>
		/// First-slice angle value element; Val is handed to the static Write as stored.
		/// </summary>
		public static void Save( this CT_FirstSliceAng instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			CT_FirstSliceAng.Write( partManager, elementName, instance.Val );
			writer.WriteEndElement( );
		}

		/// <summary>
		/// Line element used for serLines by the bar and of-pie charts. Only spPr is written inside
		/// it, so a lines object without SpPr produces an empty element under the given name.
		/// </summary>
		public static void Save( this CT_ChartLines instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			writer.WriteStartElement( elementName );

			if ( instance.SpPr != null )
				instance.SpPr.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/spPr" ) ;

			writer.WriteEndElement( ) ;
		}

		/// <summary>
		/// Gap value element used for gapWidth and gapDepth children; the same Write-then-close
		/// pair applies.
		/// </summary>
		public static void Save( this CT_GapAmount instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			CT_GapAmount.Write( partManager, elementName, instance.Val );
			writer.WriteEndElement( );
		}

		/// <summary>
		/// Overlap value element for bar charts, written through CT_Overlap.Write.
		/// </summary>
		public static void Save( this CT_Overlap instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			CT_Overlap.Write( partManager, elementName, instance.Val );
			writer.WriteEndElement( );
		}

		/// <summary>
		/// Writes a title's tx, layout, overlay, spPr and txPr in that order. Overlay takes the "c"
		/// argument. A title with every child null still writes an empty title element.
		/// </summary>
		public static void Save( this CT_Title instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			writer.WriteStartElement( elementName );

			if ( instance.Tx != null )
				instance.Tx.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/tx" ) ;
			if ( instance.Layout != null )
				instance.Layout.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/layout" ) ;
			if ( instance.Overlay != null )
				instance.Overlay.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/overlay", "c" ) ;
			if ( instance.SpPr != null )
				instance.SpPr.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/spPr" ) ;
			if ( instance.TxPr != null )
				instance.TxPr.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/txPr" ) ;

			writer.WriteEndElement( ) ;
		}

		/// <summary>
		/// StrRef and Rich are checked separately, so if both are set, both elements are written,
		/// with strRef first.
		/// </summary>
		public static void Save( this CT_Tx instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			writer.WriteStartElement( elementName );

			if ( instance.StrRef != null )
				instance.StrRef.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/strRef" ) ;
			if ( instance.Rich != null )
				instance.Rich.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/rich" ) ;

			writer.WriteEndElement( ) ;
		}

		/// <summary>
		/// Writes the 3-D view settings in sequence: rotX, hPercent, rotY, depthPercent, rAngAx and
		/// perspective. Each is optional, and only rAngAx takes the "c" argument.
		/// </summary>
		public static void Save( this CT_View3D instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			writer.WriteStartElement( elementName );

			if ( instance.RotX != null )
				instance.RotX.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/rotX" ) ;
			if ( instance.HPercent != null )
				instance.HPercent.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/hPercent" ) ;
			if ( instance.RotY != null )
				instance.RotY.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/rotY" ) ;
			if ( instance.DepthPercent != null )
				instance.DepthPercent.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/depthPercent" ) ;
			if ( instance.RAngAx != null )
				instance.RAngAx.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/rAngAx", "c" ) ;
			if ( instance.Perspective != null )
				instance.Perspective.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/perspective" ) ;

			writer.WriteEndElement( ) ;
		}

		/// <summary>
		/// X-rotation value element, written through CT_RotX.Write and then closed.
		/// </summary>
		public static void Save( this CT_RotX instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			CT_RotX.Write( partManager, elementName, instance.Val );
			writer.WriteEndElement( );
		}

		/// <summary>
		/// Height-percent value element; Val passes through to the static Write.
		/// </summary>
		public static void Save( this CT_HPercent instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			CT_HPercent.Write( partManager, elementName, instance.Val );
			writer.WriteEndElement( );
		}

		/// <summary>
		/// Y-rotation value element, written the same way as rotX.
		/// </summary>
		public static void Save( this CT_RotY instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			CT_RotY.Write( partManager, elementName, instance.Val );
			writer.WriteEndElement( );
		}

		/// <summary>
		/// Depth-percent value element, written through the static Write and then closed on the
		/// writer.
		/// </summary>
		public static void Save( this CT_DepthPercent instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			CT_DepthPercent.Write( partManager, elementName, instance.Val );
			writer.WriteEndElement( );
		}

		/// <summary>
		/// Perspective value element; it is the last child written by the 3-D view Save above.
		/// </summary>
		public static void Save( this CT_Perspective instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			CT_Perspective.Write( partManager, elementName, instance.Val );
			writer.WriteEndElement( );
		}

		/// <summary>
		/// Writes radarStyle, varyColors, each series, dLbls and each axis id. There is no Group
		/// here: series come straight from the Ser list as ser elements in list order, and a null
		/// Ser writes none.
		/// </summary>
		public static void Save( this CT_RadarChart instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			writer.WriteStartElement( elementName );

			if ( instance.RadarStyle != null )
				instance.RadarStyle.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/radarStyle" ) ;
			if ( instance.VaryColors != null )
				instance.VaryColors.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/varyColors", "c" ) ;
			if ( instance.Ser != null )
				foreach ( CT_RadarSer ser in instance.Ser )
					ser.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/ser" ) ;

			if ( instance.DLbls != null )
				instance.DLbls.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/dLbls" ) ;

			if ( instance.AxId != null )
				foreach ( CT_UnsignedInt id in instance.AxId )
					id.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/axId", "c" ) ;

			writer.WriteEndElement( ) ;
		}

		/// <summary>
		/// Radar style value element, written by CT_RadarStyle.Write.
		/// </summary>
		public static void Save( this CT_RadarStyle instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			CT_RadarStyle.Write( partManager, elementName, instance.Val );
			writer.WriteEndElement( );
		}

		/// <summary>
		/// Writes a radar series: Group content first with a null element name, then marker, every
		/// data point as dPt, dLbls, cat and val. A null DPt list writes no dPt elements. With four
		/// points in DPt, four dPt elements appear between marker and dLbls.
		/// </summary>
		public static void Save( this CT_RadarSer instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			writer.WriteStartElement( elementName );

			if ( instance.Group != null )
				instance.Group.Save( partManager, saveManager, writer, elementName: null ) ;

			if ( instance.Marker != null )
				instance.Marker.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/marker" ) ;

			if ( instance.DPt != null )
				foreach ( var pt in instance.DPt )
					pt.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/dPt" ) ;
			if ( instance.DLbls != null )
				instance.DLbls.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/dLbls" ) ;
			if ( instance.Cat != null )
				instance.Cat.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/cat" ) ;
			if ( instance.Val != null )
				instance.Val.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/val" ) ;

			writer.WriteEndElement( ) ;
		}

		/// <summary>
		/// Writes varyColors, each bubble series, dLbls, bubble3D, bubbleScale, showNegBubbles,
		/// sizeRepresents and the axis ids. varyColors, bubble3D and showNegBubbles take the "c"
		/// argument, while bubbleScale and sizeRepresents go through their own single-value Saves
		/// below.
		/// </summary>
		public static void Save( this CT_BubbleChart instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			writer.WriteStartElement( elementName );

			if ( instance.VaryColors != null )
				instance.VaryColors.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/varyColors", "c" ) ;
			if ( instance.Ser != null )
				foreach ( CT_BubbleSer ser in instance.Ser )
					ser.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/ser" ) ;
			if ( instance.DLbls != null )
				instance.DLbls.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/dLbls" ) ;
			if ( instance.Bubble3D != null )
				instance.Bubble3D.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/bubble3D", "c" ) ;
			if ( instance.BubbleScale != null )
				instance.BubbleScale.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/bubbleScale" ) ;
			if ( instance.ShowNegBubbles != null )
				instance.ShowNegBubbles.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/showNegBubbles", "c" ) ;
			if ( instance.SizeRepresents != null )
				instance.SizeRepresents.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/sizeRepresents" ) ;

			if ( instance.AxId != null )
				foreach ( CT_UnsignedInt id in instance.AxId )
					id.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/axId", "c" ) ;

			writer.WriteEndElement( ) ;
		}

		/// <summary>
		/// Writes a bubble series: Group content, invertIfNegative, each data point, dLbls and each
		/// trendline, followed by the error bars and the value children. The DPt and Trendline
		/// lists write one element per entry and nothing when null.
		/// </summary>
		public static void Save( this CT_BubbleSer instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			writer.WriteStartElement( elementName );

			if ( instance.Group != null )
				instance.Group.Save( partManager, saveManager, writer, elementName: null ) ;

			if ( instance.InvertIfNegative != null )
				instance.InvertIfNegative.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/invertIfNegative", "c" ) ;

			if ( instance.DPt != null )
				foreach ( var pt in instance.DPt )
					pt.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/dPt" ) ;
			if ( instance.DLbls != null )
				instance.DLbls.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/dLbls" ) ;
			if ( instance.Trendline != null )
				foreach ( var t in instance.Trendline )
					t.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/trendline" ) ;

			// A null error-bar list writes nothing; each error-bar entry in the list is written as
			// its own errBars element.
			if ( instance.ErrBars != null )
				foreach ( var eb in instance.ErrBars )
					eb.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/errBars" ) ;

			// xVal, yVal and bubbleSize come after the error bars, and bubble3D is written last in
			// the series. The chart-level Save above writes its own bubble3D separately.
			if ( instance.XVal != null )
				instance.XVal.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/xVal" ) ;
			if ( instance.YVal != null )
				instance.YVal.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/yVal" ) ;
			if ( instance.BubbleSize != null )
				instance.BubbleSize.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/bubbleSize" ) ;
			if ( instance.Bubble3D != null )
				instance.Bubble3D.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/bubble3D", "c" ) ;

			writer.WriteEndElement( ) ;
		}

		/// <summary>
		/// Bubble scale value element, written through CT_BubbleScale.Write and closed.
		/// </summary>
		public static void Save( this CT_BubbleScale instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			CT_BubbleScale.Write( partManager, elementName, instance.Val );
			writer.WriteEndElement( );
		}

		/// <summary>
		/// Size-represents value element; the same Write-then-close pair applies.
		/// </summary>
		public static void Save( this CT_SizeRepresents instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			CT_SizeRepresents.Write( partManager, elementName, instance.Val );
			writer.WriteEndElement( );
		}

		/// <summary>
		/// A surface chart writes only its Group content and its axis ids.
		/// </summary>
		public static void Save( this CT_SurfaceChart instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			writer.WriteStartElement( elementName );

			if ( instance.Group != null )
				instance.Group.Save( partManager, saveManager, writer, elementName: null ) ;

			if ( instance.AxId != null )
				foreach ( CT_UnsignedInt id in instance.AxId )
					id.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/axId", "c" ) ;

			writer.WriteEndElement( ) ;
		}

		/// <summary>
		/// Writes a surface series: Group content, then cat, then val, each skipped when null.
		/// </summary>
		public static void Save( this CT_SurfaceSer instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			writer.WriteStartElement( elementName );

			if ( instance.Group != null )
				instance.Group.Save( partManager, saveManager, writer, elementName: null ) ;

			if ( instance.Cat != null )
				instance.Cat.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/cat" ) ;
			if ( instance.Val != null )
				instance.Val.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/val" ) ;

			writer.WriteEndElement( ) ;
		}

		/// <summary>
		/// Writes Group content, gapWidth, gapDepth, shape and the axis ids for a 3-D bar chart.
		/// Shape is saved without the "c" argument.
		/// </summary>
		public static void Save( this CT_Bar3DChart instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			writer.WriteStartElement( elementName );

			if ( instance.Group != null )
				instance.Group.Save( partManager, saveManager, writer, elementName: null ) ;
			if ( instance.GapWidth != null )
				instance.GapWidth.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/gapWidth" ) ;
			if ( instance.GapDepth != null )
				instance.GapDepth.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/gapDepth" ) ;
			if ( instance.Shape != null )
				instance.Shape.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/shape" ) ;

			if ( instance.AxId != null )
				foreach ( CT_UnsignedInt id in instance.AxId )
					id.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/axId", "c" ) ;

			writer.WriteEndElement( ) ;
		}

		/// <summary>
		/// A 3-D line chart writes Group content, gapDepth and the axis ids, with none of the 2-D
		/// line chart's hiLowLines, marker or smooth.
		/// </summary>
		public static void Save( this CT_Line3DChart instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			writer.WriteStartElement( elementName );

			if ( instance.Group != null )
				instance.Group.Save( partManager, saveManager, writer, elementName: null ) ;
			if ( instance.GapDepth != null )
				instance.GapDepth.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/gapDepth" ) ;

			if ( instance.AxId != null )
				foreach ( CT_UnsignedInt id in instance.AxId )
					id.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/axId", "c" ) ;

			writer.WriteEndElement( ) ;
		}

		/// <summary>
		/// A 3-D pie writes only its Group content: no angle and no axis ids.
		/// </summary>
		public static void Save( this CT_Pie3DChart instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			writer.WriteStartElement( elementName );

			if ( instance.Group != null )
				instance.Group.Save( partManager, saveManager, writer, elementName: null ) ;

			writer.WriteEndElement( ) ;
		}

		/// <summary>
		/// A 3-D surface chart is written the same way as the flat surface chart: Group content,
		/// then axis ids.
		/// </summary>
		public static void Save( this CT_Surface3DChart instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			writer.WriteStartElement( elementName );

			if ( instance.Group != null )
				instance.Group.Save( partManager, saveManager, writer, elementName: null ) ;

			if ( instance.AxId != null )
				foreach ( CT_UnsignedInt id in instance.AxId )
					id.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/axId", "c" ) ;

			writer.WriteEndElement( ) ;
		}

		/// <summary>
		/// ofPieType is written before Group here, unlike the other chart groups where Group comes
		/// first, so the type element precedes the group's content. Then come gapWidth, splitType,
		/// splitPos (with prefix: null, like the manual-layout coordinates), secondPieSize and each
		/// serLines entry.
		/// </summary>
		public static void Save( this CT_OfPieChart instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			writer.WriteStartElement( elementName );

			if ( instance.OfPieType != null )
				instance.OfPieType.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/ofPieType" ) ;

			if ( instance.Group != null )
				instance.Group.Save( partManager, saveManager, writer, elementName: null ) ;

			if ( instance.GapWidth != null )
				instance.GapWidth.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/gapWidth" ) ;
			if ( instance.SplitType != null )
				instance.SplitType.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/splitType" ) ;
			if ( instance.SplitPos != null )
				instance.SplitPos.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/splitPos", prefix: null ) ;
			if ( instance.SecondPieSize != null )
				instance.SecondPieSize.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/secondPieSize" ) ;
			if ( instance.SerLines != null )
				foreach ( CT_ChartLines line in instance.SerLines )
					line.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/serLines" ) ;

			writer.WriteEndElement( ) ;
		}

		/// <summary>
		/// Of-pie type value element, written by CT_OfPieType.Write.
		/// </summary>
		public static void Save( this CT_OfPieType instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			CT_OfPieType.Write( partManager, elementName, instance.Val );
			writer.WriteEndElement( );
		}

		/// <summary>
		/// Split type value element; Val goes to the static Write as stored.
		/// </summary>
		public static void Save( this CT_SplitType instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			CT_SplitType.Write( partManager, elementName, instance.Val );
			writer.WriteEndElement( );
		}

		/// <summary>
		/// Writes Group content, gapDepth and the axis ids for a 3-D area chart, mirroring the 3-D
		/// line chart.
		/// </summary>
		public static void Save( this CT_Area3DChart instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			writer.WriteStartElement( elementName );

			if ( instance.Group != null )
				instance.Group.Save( partManager, saveManager, writer, elementName: null ) ;
			if ( instance.GapDepth != null )
				instance.GapDepth.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/gapDepth" ) ;

			if ( instance.AxId != null )
				foreach ( CT_UnsignedInt id in instance.AxId )
					id.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/axId", "c" ) ;

			writer.WriteEndElement( ) ;
		}

		/// <summary>
		/// Second-pie size value element for the of-pie chart.
		/// </summary>
		public static void Save( this CT_SecondPieSize instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			CT_SecondPieSize.Write( partManager, elementName, instance.Val );
			writer.WriteEndElement( );
		}

		/// <summary>
		/// Writes each series, dLbls, dropLines, hiLowLines, upDownBars, the axis ids and finally
		/// extLst. extLst is the last child, so new children belong before it.
		/// </summary>
		public static void Save( this CT_StockChart instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			writer.WriteStartElement( elementName );

			if ( instance.Ser != null )
				foreach ( var ser in instance.Ser )
					ser.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/ser" ) ;

			if ( instance.DLbls != null )
				instance.DLbls.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/dLbls" ) ;

			if ( instance.DropLines != null )
				instance.DropLines.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/dropLines" ) ;

			if ( instance.HiLowLines != null )
				instance.HiLowLines.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/hiLowLines" ) ;

			if ( instance.UpDownBars != null )
				instance.UpDownBars.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/upDownBars" ) ;

			if ( instance.AxId != null )
				foreach ( CT_UnsignedInt id in instance.AxId )
					id.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/axId", "c" ) ;

			if ( instance.ExtLst != null)
				instance.ExtLst.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/extLst");

			writer.WriteEndElement( ) ;
		}

		/// <summary>
		/// Writes gapWidth, upBars, downBars and extLst, in that order, each skipped when null.
		/// </summary>
		public static void Save( this CT_UpDownBars instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			writer.WriteStartElement( elementName );

			if ( instance.GapWidth != null )
				instance.GapWidth.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/gapWidth" ) ;

			if ( instance.UpBars != null )
				instance.UpBars.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/upBars" ) ;

			if ( instance.DownBars != null )
				instance.DownBars.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/downBars" ) ;

			if ( instance.ExtLst != null)
				instance.ExtLst.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/extLst");

			writer.WriteEndElement( ) ;
		}

		/// <summary>
		/// Writes a single up or down bar element containing only spPr; with SpPr null the element
		/// is empty.
		/// </summary>
		public static void Save( this CT_UpDownBar instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			writer.WriteStartElement( elementName );

			if ( instance.SpPr != null )
				instance.SpPr.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/spPr" ) ;

			writer.WriteEndElement( ) ;
		}

		#endregion //Save
	}
}
