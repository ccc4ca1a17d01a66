/*
 * Loads and saves the table part of an XLSX package, turning table, autoFilter, sortState,
 * tableColumns and tableStyleInfo elements into a WorksheetTable and writing them back. On load,
 * the constructor maps each element name to a static handler. Start handlers read attributes and
 * push context objects onto the part manager's ContextStack, and children-loaded handlers finish
 * what the children built. Filters and sort conditions wait in a TableContext until the closing
 * table element, because autoFilter and sortState come before the tableColumns that create the
 * columns. On save, SaveCore writes the table element and its children in that same sequence, and
 * every writer closes its own element.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.Excel;
using Infragistics.Reveal.Documents.Excel.CalcEngine;
using Infragistics.Reveal.Documents.Excel.Filtering;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;
using Infragistics.Reveal.Documents.Excel.Sorting;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
	/// <summary>
	/// Only one shared instance exists, built by the private constructor. It declares no per-table
	/// fields of its own, so load state travels on the ContextStack and save state comes from the
	/// table passed in.
	/// </summary>
	internal sealed class ObjectModelTablePartManager : TablePartManager
	{
        public static readonly ObjectModelTablePartManager Instance = new ObjectModelTablePartManager();
		
		/// <summary>
		/// Registers element-start handlers and, for customFilters, filterColumn and table, a
		/// second handler that runs after the element's children are loaded. Those three need it
		/// because their result depends on conditions, filters or columns gathered from the
		/// children.
		/// </summary>
		private ObjectModelTablePartManager()
		{
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/autoFilter", LoadAutoFilterElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/calculatedColumnFormula", LoadCalculatedColumnFormulaElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/colorFilter", LoadColorFilterElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/customFilter", LoadCustomFilterElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/customFilters", LoadCustomFiltersElement, true);
			// After all customFilter children are read, this turns the collected conditions into
			// one CustomFilter.
			this.RegisterOnChildrenLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/customFilters", LoadCustomFiltersEndElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/dateGroupItem", LoadDateGroupItemElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/dynamicFilter", LoadDynamicFilterElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/filter", LoadFilterElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/filterColumn", LoadFilterColumnElement, true);
			// Runs after the filter child has been built, so the finished filter can be handed to
			// the TableContext.
			this.RegisterOnChildrenLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/filterColumn", LoadFilterColumnEndElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/filters", LoadFiltersElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/iconFilter", LoadIconFilterElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/sortCondition", LoadSortConditionElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/sortState", LoadSortStateElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/table", LoadTableElement, true);
			// Table end is where deferred filters and sort conditions are attached to the columns
			// created in between.
			this.RegisterOnChildrenLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/table", LoadTableEndElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/tableColumn", LoadTableColumnElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/tableColumns", LoadTableColumnsElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/tableStyleInfo", LoadTableStyleInfoElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/top10", LoadTop10Element, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/totalsRowFormula", LoadTotalsRowFormulaElement, true);
			// The 2009/9 extension-namespace forms of iconFilter and sortCondition go through the
			// same handlers as the main-namespace elements.
			this.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/iconFilter", LoadIconFilterElement, true);
			this.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/sortCondition", LoadSortConditionElement, true);
		}

		#region Save

		/// <summary>
		/// Context must be a WorksheetTable; anything else writes nothing. Area formats are
		/// resolved first because each AddDxf call yields the dxf id that must appear as an
		/// attribute on the table element. The children are then written in schema sequence:
		/// autoFilter, sortState, tableColumns, tableStyleInfo.
		/// </summary>
		protected override WorkItem SaveCore(object context)
		{
			WorksheetTable table = context as WorksheetTable;
			if (table == null)
				return null;

			WorkbookSaveManagerExcel2007 saveManager = ExcelDocumentManager.SaveManager;

			string dataAreaStyleAttributeValue;
			uint? dataAreaDxfIdAttributeValue;
			// The data area carries only a style name and a dxf, with no separate border dxf.
			SaveAreaFormat(saveManager, table.AreaFormats, WorksheetTableArea.DataArea, out dataAreaStyleAttributeValue, out dataAreaDxfIdAttributeValue);

			string headerRowStyleAttributeValue;
			uint? headerRowDxfIdAttributeValue, headerRowBorderDxfAttributeValue;
			// Only the bottom border of the header row goes into the header border dxf.
			SaveAreaFormat(saveManager, table.AreaFormats, WorksheetTableArea.HeaderRow, out headerRowStyleAttributeValue,
				out headerRowDxfIdAttributeValue, out headerRowBorderDxfAttributeValue, CellFormatValue.BottomBorderColorInfo, CellFormatValue.BottomBorderStyle);

			string wholeTableStyleAttributeValue;
			uint? wholeTableDxfIdAttributeValue, wholeTableBorderDxfAttributeValue;
			// The whole-table border dxf takes all four outer borders, so left, top, right and
			// bottom each pass both colour and style.
			SaveAreaFormat(saveManager, table.AreaFormats, WorksheetTableArea.WholeTable, out wholeTableStyleAttributeValue,
				out wholeTableDxfIdAttributeValue, out wholeTableBorderDxfAttributeValue,
				CellFormatValue.LeftBorderColorInfo, CellFormatValue.LeftBorderStyle, CellFormatValue.TopBorderColorInfo, CellFormatValue.TopBorderStyle,
				CellFormatValue.RightBorderColorInfo, CellFormatValue.RightBorderStyle, CellFormatValue.BottomBorderColorInfo, CellFormatValue.BottomBorderStyle);

			string totalsRowStyleAttributeName;
			uint? totalsRowDxfIdAttributeName, totalsRowBorderDxfAttributeName;
			// Only the top border of the totals row goes into the totals border dxf.
			SaveAreaFormat(saveManager, table.AreaFormats, WorksheetTableArea.TotalsRow, out totalsRowStyleAttributeName,
				out totalsRowDxfIdAttributeName, out totalsRowBorderDxfAttributeName, 
				CellFormatValue.TopBorderColorInfo, CellFormatValue.TopBorderStyle);
			
			// The name is passed for both name and displayName. Header and totals visibility
			// become the counts 1 or 0. The arguments follow the same order in which
			// LoadTableElement reads them back, so the final null leaves the connection id unset.
			this.WriteTableElement(table.Id, table.Name, table.Name, table.Comment, table.WholeTableRegion.ToString(CellReferenceMode.A1, false, true, true),
				ST_TableType.worksheet, (uint)(table.IsHeaderRowVisible ? 1 : 0), table.IsInsertRowVisible, table.WereCellsShiftedToShowInsertRow,
				(uint)(table.IsTotalsRowVisible ? 1 : 0), table.HasTotalsRowEverBeenVisible, table.Published,
				headerRowDxfIdAttributeValue, dataAreaDxfIdAttributeValue, totalsRowDxfIdAttributeName,
				headerRowBorderDxfAttributeValue, wholeTableBorderDxfAttributeValue, totalsRowBorderDxfAttributeName,
				headerRowStyleAttributeValue, dataAreaStyleAttributeValue, totalsRowStyleAttributeName,
				null);

			// autoFilter is written only while filter buttons are shown. On load, its presence
			// alone turns that flag back on.
			if (table.IsFilterUIVisible)
				this.SaveAutoFilterElement(saveManager, table);

			// sortState is omitted when the table has no sort data.
			if (table.SortSettings.HasData)
				this.SaveSortStateElement(saveManager, table);

			this.SaveTableColumnsElement(saveManager, table);

			this.SaveTableStyleInfo(table);

			// Closes the table element opened by WriteTableElement; every child writer has already
			// closed its own element.
			this.XmlWriteManager.WriteEndElement();
			return null;
		}

		/// <summary>
		/// Overload for areas without a border dxf. The trailing null becomes borderDxfId, and the
		/// params list is empty.
		/// </summary>
		private static void LoadAreaFormat<T>(ObjectModelExcelDocumentManager manager, WorksheetTableAreaFormatsCollection<T> areaFormats, T area,
			Func<T, CellFormatValue, bool> callback, string styleName, uint? dxfId)
		{
			LoadAreaFormat(manager, areaFormats, area, callback, styleName, dxfId, null);
		}

		/// <summary>
		/// A style is looked up by name only when a name is given. Each dxf id indexes the dxf list
		/// gathered from the styles part and is taken through CloneInternal. SetAreaFormatInfo then
		/// applies style, format and border format to the area, using the callback to decide which
		/// format values the area accepts and the borderValues list to decide which values come
		/// from the border dxf.
		/// </summary>
		private static void LoadAreaFormat<T>(ObjectModelExcelDocumentManager manager, WorksheetTableAreaFormatsCollection<T> areaFormats, T area, 
			Func<T, CellFormatValue, bool> callback, string styleName, uint? dxfId, uint? borderDxfId, params CellFormatValue[] borderValues)
		{
			Workbook workbook = manager.Workbook;
			WorkbookStyle style = null;
			if (!string.IsNullOrEmpty(styleName))
				style = workbook.Styles[styleName];

			WorksheetCellFormatData cellFormat = null;
			if (dxfId.HasValue)
				cellFormat = manager.LoadManager.Dxfs[(int)dxfId.Value].CloneInternal();

			WorksheetCellFormatData borderFormat = null;
			if (borderDxfId.HasValue)
				borderFormat = manager.LoadManager.Dxfs[(int)borderDxfId.Value].CloneInternal();

			manager.LoadManager.SetAreaFormatInfo(areaFormats, area, callback, style, cellFormat, borderFormat, borderValues);
		}


		/// <summary>
		/// The range address is read but not stored, because the filter region is derived from the
		/// table itself. The element's presence turns filter UI on only when the header row is
		/// visible. LoadTableElement starts the flag at false, so a table without autoFilter stays
		/// without filter buttons.
		/// </summary>
		private static void LoadAutoFilterElement(XmlPartManagerBase partManager)
		{
			string rangeAddress;
			partManager.ReadAutoFilterElement(out rangeAddress);

			WorksheetTable table = partManager.ContextStack.Get<WorksheetTable>();
			if (table != null)
			{
				if (table.IsHeaderRowVisible)
				{
					table.IsFilterUIVisible = true;
				}
			}
		}

		/// <summary>
		/// Applies to the column that LoadTableColumnElement pushed. The formula text is parsed
		/// against the external references already loaded, so workbook references inside it resolve
		/// by index.
		/// </summary>
		private static void LoadCalculatedColumnFormulaElement(XmlPartManagerBase partManager)
		{
			WorksheetTableColumn column = partManager.ContextStack.Get<WorksheetTableColumn>();
			if (column == null)
				return;

			string valueAttributeValue;
			bool arrayAttributeValue;
			partManager.ReadCalculatedColumnFormulaElement(out valueAttributeValue, out arrayAttributeValue);

			ObjectModelExcelDocumentManager docManager = GetExcelDocumentManager(partManager);
			Workbook workbook = docManager.Workbook;
			column.SetColumnFormula(ParseCT_TableFormula(workbook, valueAttributeValue, arrayAttributeValue, docManager.LoadManager.OrderedExternalReferences), false);
		}

		/// <summary>
		/// The dxf id picks a loaded differential format. cellColor true gives a fill filter and
		/// false gives a font colour filter. The filter is created with no owner, because its
		/// column does not exist yet; TableContext.OnLoaded assigns the owner later.
		/// </summary>
		internal static void LoadColorFilterElement(XmlPartManagerBase partManager)
		{
			FilterColumnElementContext filterColumnContext = partManager.ContextStack.Get<FilterColumnElementContext>();
			if (filterColumnContext == null)
				return;

			uint? dxfIdAttributeValue;
			bool cellColorAttributeValue;
			partManager.ReadColorFilterElement(out dxfIdAttributeValue, out cellColorAttributeValue);
		
			ObjectModelExcelDocumentManager docManager = GetExcelDocumentManager(partManager);
			WorksheetCellFormatData cellFormat = docManager.LoadManager.Dxfs[(int)dxfIdAttributeValue.Value];
			if (cellColorAttributeValue)
				filterColumnContext.Filter = FillFilter.CreateFillFilter(null, cellFormat);
			else
				filterColumnContext.Filter = FontColorFilter.CreateFontColorFilter(null, cellFormat);
		}
		
		/// <summary>
		/// Adds one condition to the CustomFilterContext pushed by the enclosing customFilters
		/// element.
		/// </summary>
		internal static void LoadCustomFilterElement(XmlPartManagerBase partManager)
		{
			CustomFilterContext customFiltersContext = partManager.ContextStack.Get<CustomFilterContext>();
			if (customFiltersContext == null)
				return;

			string valAttributeValue;
			ST_FilterOperator? operatorAttributeValue;
			partManager.ReadCustomFilterElement(out valAttributeValue, out operatorAttributeValue);

			object val;
			double temp;
			// The value is numeric when it parses as an invariant-culture float: "0.5" becomes 0.5
			// and "1e3" becomes 1000. Anything else, such as "abc*", stays a string for text
			// matching.
			if (double.TryParse(valAttributeValue, NumberStyles.Float, CultureInfo.InvariantCulture, out temp))
				val = temp;
			else
				val = valAttributeValue;

			CustomFilterCondition condition = CustomFilterCondition.CreateCustomFilterCondition(operatorAttributeValue, val);

			// Conditions the factory cannot build are dropped instead of filling a slot.
			if (condition != null)
				customFiltersContext.AddCondition(condition);
		}

		/// <summary>
		/// Pushes the collector for the following customFilter children. The and attribute true
		/// means both conditions must hold; false joins them with Or.
		/// </summary>
		internal static void LoadCustomFiltersElement(XmlPartManagerBase partManager)
		{
			bool andAttributeValue;
			partManager.ReadCustomFiltersElement(out andAttributeValue);

			partManager.ContextStack.Push(new CustomFilterContext(andAttributeValue ? ConditionalOperator.And : ConditionalOperator.Or));
		}

		/// <summary>
		/// Both contexts must be on the stack. When no condition was collected, CreateFilter
		/// returns null, and the null filter later fails TableContext.AddFilter, so the column gets
		/// no filter.
		/// </summary>
		internal static void LoadCustomFiltersEndElement(XmlPartManagerBase partManager)
		{
			FilterColumnElementContext filterColumnContext = partManager.ContextStack.Get<FilterColumnElementContext>();
			CustomFilterContext customFilterContext = partManager.ContextStack.Get<CustomFilterContext>();
			if (filterColumnContext == null || customFilterContext == null)
				return;

			filterColumnContext.Filter = customFilterContext.CreateFilter();
		}
		
		/// <summary>
		/// Date groups belong to the FixedValuesFilter that LoadFiltersElement pushed. A group the
		/// factory rejects is skipped.
		/// </summary>
		internal static void LoadDateGroupItemElement(XmlPartManagerBase partManager)
		{
			FixedValuesFilter filter = partManager.ContextStack.Get<FixedValuesFilter>();
			if (filter == null)
				return;

			ST_DateTimeGrouping dateTimeGroupingTypeAttributeValue;
			ushort yearAttributeValue;
			ushort? monthAttributeValue, dayAttributeValue, hourAttributeValue, minuteAttributeValue, secondAttributeValue;
			partManager.ReadDateGroupItemElement(out dateTimeGroupingTypeAttributeValue, out yearAttributeValue,
				out monthAttributeValue, out dayAttributeValue, out hourAttributeValue, out minuteAttributeValue, out secondAttributeValue);

			FixedDateGroup dateGroup = FixedDateGroup.CreateFixedDateGroup(dateTimeGroupingTypeAttributeValue, yearAttributeValue, monthAttributeValue, dayAttributeValue, hourAttributeValue, minuteAttributeValue, secondAttributeValue);
			if (dateGroup != null)
				filter.DateGroups.Add(dateGroup);
		}

		/// <summary>
		/// Transitional files store dynamic filter bounds as numbers, and the load manager is
		/// passed to interpret them. Strict files store them as ISO date-times in valIso and
		/// maxValIso. SaveDynamicValuesFilter writes the matching form for each conformance class.
		/// </summary>
		internal static void LoadDynamicFilterElement(XmlPartManagerBase partManager)
		{
			FilterColumnElementContext filterColumnContext = partManager.ContextStack.Get<FilterColumnElementContext>();
			if (filterColumnContext == null)
				return;

			ObjectModelExcelDocumentManager docManager = GetExcelDocumentManager(partManager);
			WorkbookLoadManagerExcel2007 loadManager = docManager.LoadManager;

			if(partManager.DocumentManager.Conformance == ST_ConformanceClass.transitional)
			{
				ST_DynamicFilterType typeAttributeValue;
				double? valAttributeValue, maxValAttributeValue;
				partManager.ReadDynamicFilterElement(out typeAttributeValue, out valAttributeValue, out maxValAttributeValue);

				filterColumnContext.Filter = DynamicValuesFilter.CreateDynamicValuesFilter(loadManager, null, typeAttributeValue, valAttributeValue, maxValAttributeValue);
			}
			else
			{
				ST_DynamicFilterType typeAttributeValue;
				double? valAttributeValue;
				DateTime? maxValAttributeValue, valIsoAttributeValue;
				partManager.ReadDynamicFilterElement(out typeAttributeValue, out valAttributeValue, out valIsoAttributeValue, out maxValAttributeValue);

				filterColumnContext.Filter = DynamicValuesFilter.CreateDynamicValuesFilter(null, typeAttributeValue, valAttributeValue, valIsoAttributeValue, maxValAttributeValue);
			}
		}

		/// <summary>
		/// Each filter child adds one display text to the enclosing fixed-values filter.
		/// </summary>
		internal static void LoadFilterElement(XmlPartManagerBase partManager)
		{
			FixedValuesFilter filter = partManager.ContextStack.Get<FixedValuesFilter>();
			if (filter == null)
				return;

			string valAttributeValue;
			partManager.ReadFilterElement(out valAttributeValue);

			filter.DisplayValues.Add(valAttributeValue);
		}

		/// <summary>
		/// colId is the zero-based position of the column inside the table. The pushed context
		/// receives whatever filter the next child element builds.
		/// </summary>
		internal static void LoadFilterColumnElement(XmlPartManagerBase partManager)
		{
			uint colIdAttributeValue;
			bool hiddenButtonAttributeValue, showButtonAttributeValue;
			partManager.ReadFilterColumnElement(out colIdAttributeValue, out hiddenButtonAttributeValue, out showButtonAttributeValue);

			partManager.ContextStack.Push(new FilterColumnElementContext((int)colIdAttributeValue));
		}

		/// <summary>
		/// The filter is not set on the column here, because tableColumn elements, which create the
		/// columns, come later in the part. It is held in the TableContext, keyed by colId.
		/// </summary>
		internal static void LoadFilterColumnEndElement(XmlPartManagerBase partManager)
		{
			FilterColumnElementContext filterColumnContext = partManager.ContextStack.Get<FilterColumnElementContext>();
			TableContext tableContext = partManager.ContextStack.Get<TableContext>();
			if (filterColumnContext == null || tableContext == null)
				return;

			tableContext.AddFilter(filterColumnContext.ColumnIndex, filterColumnContext.Filter);
		}
		
		/// <summary>
		/// The new filter becomes the column's filter and is pushed as well, so filter and
		/// dateGroupItem children can add values and date groups to it.
		/// </summary>
		internal static void LoadFiltersElement(XmlPartManagerBase partManager)
		{
			FilterColumnElementContext filterColumnContext = partManager.ContextStack.Get<FilterColumnElementContext>();
			if (filterColumnContext == null)
				return;

			bool blankAttributeValue;
			ST_CalendarType calendarTypeAttributeValue;
			partManager.ReadFiltersElement(out blankAttributeValue, out calendarTypeAttributeValue);

			FixedValuesFilter filter = new FixedValuesFilter(null)
			{
				CalendarType = calendarTypeAttributeValue.ToCalendarType(),
				IncludeBlanks = blankAttributeValue
			};

			filterColumnContext.Filter = filter;
			partManager.ContextStack.Push(filter);
		}
		
		/// <summary>
		/// Icon set and optional icon id are kept as read; the owner is set later, like the other
		/// filters.
		/// </summary>
		internal static void LoadIconFilterElement(XmlPartManagerBase partManager)
		{
			FilterColumnElementContext filterColumnContext = partManager.ContextStack.Get<FilterColumnElementContext>();
			if (filterColumnContext == null)
				return;

			ST_IconSetType iconSetAttributeValue;
			uint? iconIdAttributeValue;
			partManager.ReadIconFilterElement(out iconSetAttributeValue, out iconIdAttributeValue);
			
			filterColumnContext.Filter = new IconFilter(null, iconSetAttributeValue, iconIdAttributeValue);
		}

		/// <summary>
		/// Sort conditions are kept with the absolute sheet column of their ref; OnLoaded converts
		/// that to a table column. Elements without a ref, with an unknown sortBy, or whose factory
		/// returns null are ignored.
		/// </summary>
		private static void LoadSortConditionElement(XmlPartManagerBase partManager)
		{
			TableContext tableContext = partManager.ContextStack.Get<TableContext>();
			if (tableContext == null)
				return;

			string refAttributeValue;
			bool descendingAttributeValue;
			ST_SortBy sortByAttributeValue;
			string customListAttributeValue;
			uint? dxfIdAttributeValue;
			ST_IconSetType iconSetAttributeValue;
			uint? iconIdAttributeValue;
			partManager.ReadSortConditionElement(out refAttributeValue, out descendingAttributeValue, out sortByAttributeValue,
				out customListAttributeValue, out dxfIdAttributeValue, out iconSetAttributeValue, out iconIdAttributeValue);

			if (string.IsNullOrEmpty(refAttributeValue))
				return;

			ObjectModelExcelDocumentManager docManager = GetExcelDocumentManager(partManager);
			Workbook workbook = docManager.Workbook;

			int referenceLeft, referenceRight;
			short firstColumnIndex, lastColumnIndex;
			// Only the first column of the parsed ref is used, since a sort condition targets one
			// column.
			Utilities.ParseRegionAddress(refAttributeValue, workbook.CurrentFormat, CellReferenceMode.A1, 
				CultureInfo.InvariantCulture, null, -1, out referenceLeft, out firstColumnIndex, out referenceRight, out lastColumnIndex);
			
			SortDirection sortDirection = descendingAttributeValue ? SortDirection.Descending : SortDirection.Ascending;
			SortCondition sortCondition;
			switch (sortByAttributeValue)
			{
				case ST_SortBy.cellColor:
					sortCondition = FillSortCondition.CreateFillSortCondition(docManager.LoadManager, dxfIdAttributeValue, sortDirection);
					break;

				case ST_SortBy.fontColor:
					sortCondition = FontColorSortCondition.CreateFontColorSortCondition(docManager.LoadManager, dxfIdAttributeValue, sortDirection);
					break;

				case ST_SortBy.icon:
					// IconSortCondition takes a boolean that is true for ascending, not the
					// SortDirection itself.
					sortCondition = new IconSortCondition(sortDirection == SortDirection.Ascending, iconSetAttributeValue, iconIdAttributeValue);
					break;

				case ST_SortBy.value:
					// Without a custom list, the sort is a plain value sort. With one, the list is
					// split on commas, so "Low,Medium,High" becomes three entries in that order.
					if (customListAttributeValue == null)
						sortCondition = new OrderedSortCondition(sortDirection);
					else
						sortCondition = new CustomListSortCondition(sortDirection, customListAttributeValue.Split(','));
					break;

				default:
					return;
			}

			if (sortCondition == null)
				return;

			tableContext.AddSortCondition(firstColumnIndex, sortCondition);
		}

		/// <summary>
		/// Restores only case sensitivity and sort method on the table's sort settings. A missing
		/// caseSensitive attribute means false, and an empty ref leaves the settings untouched.
		/// </summary>
		private static void LoadSortStateElement(XmlPartManagerBase partManager)
		{
			WorksheetTable table = partManager.ContextStack.Get<WorksheetTable>();
			if (table == null)
				return;

			string refAttributeValue;
			bool? descendingAttributeValue, caseSensitiveAttributeValue;
			ST_SortMethod? sortMethodAttributeValue;
			partManager.ReadSortStateElement(out refAttributeValue, out descendingAttributeValue, out caseSensitiveAttributeValue, out sortMethodAttributeValue);

			if (string.IsNullOrEmpty(refAttributeValue))
				return;

			table.SortSettings.CaseSensitive = caseSensitiveAttributeValue ?? false;
			table.SortSettings.SortMethod = sortMethodAttributeValue;
		}

		/// <summary>
		/// Builds the WorksheetTable from the table element's attributes. When ref is empty or the
		/// table type is not worksheet, it returns before pushing any context, so every child
		/// handler finds no table and does nothing.
		/// </summary>
		private static void LoadTableElement(XmlPartManagerBase partManager)
		{
			uint idAttributeValue;
			string nameAttributeValue, displayNameAttributeValue, commentAttributeValue, refAttributeValue;
			ST_TableType tableTypeAttributeValue;
			uint displayHeaderRowAttributeValue;
			bool insertRowAttributeValue, insertRowShiftAttributeValue;
			uint totalsRowAttributeValue;
			bool totalsRowEverBeenPublishedAttributeValue, published;
			uint? headerRowDxfId, dataAreaDxfId, totalsRowDxfId, headerRowBorderDxfId, wholeTableBorderDxfId, totalsRowBorderDxfId;
			string headerRowStyleAttributeValue, dataAreaStyleAttributeValue, totalsRowStyleAttributeValue;
			uint? connectionIdAttributeValue;
			partManager.ReadTableElement(out idAttributeValue, out nameAttributeValue, out displayNameAttributeValue, out commentAttributeValue, out refAttributeValue,
				out tableTypeAttributeValue, out displayHeaderRowAttributeValue, out insertRowAttributeValue, out insertRowShiftAttributeValue,
				out totalsRowAttributeValue, out totalsRowEverBeenPublishedAttributeValue, out published,
				out headerRowDxfId, out dataAreaDxfId, out totalsRowDxfId, out headerRowBorderDxfId, out wholeTableBorderDxfId, out totalsRowBorderDxfId,
				out headerRowStyleAttributeValue, out dataAreaStyleAttributeValue, out totalsRowStyleAttributeValue,
				out connectionIdAttributeValue);

			ObjectModelExcelDocumentManager docManager = GetExcelDocumentManager(partManager);
			Workbook workbook = docManager.Workbook;

			if (string.IsNullOrEmpty(refAttributeValue))
				return;

			if (tableTypeAttributeValue != ST_TableType.worksheet)
				return;

			int referenceTop, referenceBottom;
			short firstColumnIndex, lastColumnIndex;
			// Splits the A1 ref into first and last row and first and last column, which fix the
			// table's position on the sheet.
			Utilities.ParseRegionAddress(refAttributeValue, workbook.CurrentFormat, CellReferenceMode.A1, 
				CultureInfo.InvariantCulture, null, -1, out referenceTop, out firstColumnIndex, out referenceBottom, out lastColumnIndex);

			WorksheetTable table = new WorksheetTable(nameAttributeValue, idAttributeValue, referenceTop, referenceBottom, firstColumnIndex, lastColumnIndex);
			// Exposes the new table as this part's loaded result.
			partManager.LoadedData = table;

			table.Comment = commentAttributeValue;
			// Header and totals rows count as shown only when the stored count is exactly 1; 0 or
			// any other value hides them.
			table.IsHeaderRowVisible = displayHeaderRowAttributeValue == 1;
			table.IsInsertRowVisible = insertRowAttributeValue;
			table.IsTotalsRowVisible = totalsRowAttributeValue == 1;
			table.HasTotalsRowEverBeenVisible = totalsRowEverBeenPublishedAttributeValue;
			table.Name = nameAttributeValue;
			table.Published = published;
			// Starts false; a later autoFilter child may switch it on.
			table.IsFilterUIVisible = false;
			table.WereCellsShiftedToShowInsertRow = insertRowShiftAttributeValue;

			LoadAreaFormat(docManager, table.AreaFormats, WorksheetTableArea.DataArea, WorksheetTable.CanAreaFormatValueBeSet, dataAreaStyleAttributeValue, dataAreaDxfId);
			LoadAreaFormat(docManager, table.AreaFormats, WorksheetTableArea.HeaderRow, WorksheetTable.CanAreaFormatValueBeSet, headerRowStyleAttributeValue, headerRowDxfId,
				headerRowBorderDxfId, CellFormatValue.BottomBorderColorInfo, CellFormatValue.BottomBorderStyle);
			LoadAreaFormat(docManager, table.AreaFormats, WorksheetTableArea.TotalsRow, WorksheetTable.CanAreaFormatValueBeSet, totalsRowStyleAttributeValue, totalsRowDxfId,
				totalsRowBorderDxfId, CellFormatValue.TopBorderColorInfo, CellFormatValue.TopBorderStyle);
			// The whole table has no style name or dxf of its own on this element, only a border
			// dxf covering all four outer borders.
			LoadAreaFormat(docManager, table.AreaFormats, WorksheetTableArea.WholeTable, WorksheetTable.CanAreaFormatValueBeSet, null, null, wholeTableBorderDxfId,
				CellFormatValue.LeftBorderColorInfo, CellFormatValue.LeftBorderStyle, CellFormatValue.TopBorderColorInfo, CellFormatValue.TopBorderStyle,
				CellFormatValue.RightBorderColorInfo, CellFormatValue.RightBorderStyle, CellFormatValue.BottomBorderColorInfo, CellFormatValue.BottomBorderStyle);

			// The TableContext gathers filters and sort conditions until the end element. The
			// table itself is pushed so children can reach it through Get.
			TableContext tableContext = new TableContext(table);
			partManager.ContextStack.Push(tableContext);
			partManager.ContextStack.Push(table);
		}

		/// <summary>
		/// Runs after all children, when every tableColumn has created its column. This is the
		/// point where deferred filters and sort conditions can be attached.
		/// </summary>
		private static void LoadTableEndElement(XmlPartManagerBase partManager)
		{
			TableContext tableContext = partManager.ContextStack.Get<TableContext>();
			if (tableContext == null)
				return;

			tableContext.OnLoaded();
		}
		
		/// <summary>
		/// Creates one table column by id and applies its name, total label and per-area formats.
		/// It then pushes the column so calculatedColumnFormula and totalsRowFormula children can
		/// find it.
		/// </summary>
		private static void LoadTableColumnElement(XmlPartManagerBase partManager)
		{
			WorksheetTable table = partManager.ContextStack.Get<WorksheetTable>();
			if (table == null)
				return;

			uint idAttributeValue;
			string uniqueNameAttributeValue, nameAttributeValue, totalLabelAttributeValue;
			ST_TotalsRowFunction totalFunction;
			uint? queryTableFieldIdAttributeValue, headerRowDxfId, dataAreaDxfId, totalsRowDxfId;
			string headerRowStyleAttributeValue, dataAreaStyleAttributeValue, totalsRowStyleAttributeValue;
			partManager.ReadTableColumnElement(out idAttributeValue, out uniqueNameAttributeValue, out nameAttributeValue, out totalFunction, out totalLabelAttributeValue,
				out queryTableFieldIdAttributeValue, out headerRowDxfId, out dataAreaDxfId, out totalsRowDxfId,
				out headerRowStyleAttributeValue, out dataAreaStyleAttributeValue, out totalsRowStyleAttributeValue);

			if (partManager.XmlReadManager.CurrentElementIndex < 0)
				return;

			ObjectModelExcelDocumentManager docManager = GetExcelDocumentManager(partManager);
			Workbook workbook = docManager.Workbook;

			WorksheetTableColumn column = table.InsertColumn(idAttributeValue);
			column.Name = nameAttributeValue;
			column.TotalLabel = totalLabelAttributeValue;
			// The totals formula comes from the totals row function first. A custom function's
			// totalsRowFormula child later replaces it.
			column.TotalFormula = workbook.GetTotalFormula(column, totalFunction);

			LoadAreaFormat(docManager, column.AreaFormats, WorksheetTableColumnArea.DataArea, WorksheetTableColumn.CanAreaFormatValueBeSet, dataAreaStyleAttributeValue, dataAreaDxfId);
			LoadAreaFormat(docManager, column.AreaFormats, WorksheetTableColumnArea.HeaderCell, WorksheetTableColumn.CanAreaFormatValueBeSet, headerRowStyleAttributeValue, headerRowDxfId);
			LoadAreaFormat(docManager, column.AreaFormats, WorksheetTableColumnArea.TotalCell, WorksheetTableColumn.CanAreaFormatValueBeSet, totalsRowStyleAttributeValue, totalsRowDxfId);

			partManager.ContextStack.Push(column);
		}
		
		private static void LoadTableColumnsElement(XmlPartManagerBase partManager)
		{
			uint? countAttributeValue;
			partManager.ReadTableColumnsElement(out countAttributeValue);
		}
		
		/// <summary>
		/// Applies the named table style and its four display flags; a missing flag counts as
		/// false.
		/// </summary>
		private static void LoadTableStyleInfoElement(XmlPartManagerBase partManager)
		{
			WorksheetTable table = partManager.ContextStack.Get<WorksheetTable>();
			if (table == null)
				return;

			ObjectModelExcelDocumentManager docManager = GetExcelDocumentManager(partManager);
			Workbook workbook = docManager.Workbook;

			string nameAttributeValue;
			bool? showFirstColumnAttributeValue, showLastColumnAttributeValue,
				showRowStripesAttributeValue, showColumnStripesAttributeValue;
			partManager.ReadTableStyleInfoElement(out nameAttributeValue, 
				out showFirstColumnAttributeValue, out showLastColumnAttributeValue,
				out showRowStripesAttributeValue, out showColumnStripesAttributeValue);
			
			WorksheetTableStyle style = workbook.GetTableStyle(nameAttributeValue);

			table.Style = style;
			table.DisplayBandedColumns = showColumnStripesAttributeValue ?? false;
			table.DisplayBandedRows = showRowStripesAttributeValue ?? false;
			table.DisplayFirstColumnFormatting = showFirstColumnAttributeValue ?? false;
			table.DisplayLastColumnFormatting = showLastColumnAttributeValue ?? false;
		}

		/// <summary>
		/// Builds a top or bottom filter, choosing percent or count and top or bottom from the two
		/// flags. The value is truncated to an int, so 10.7 becomes 10, and a missing filterVal
		/// becomes 0.
		/// </summary>
		internal static void LoadTop10Element(XmlPartManagerBase partManager)
		{
			FilterColumnElementContext filterColumnContext = partManager.ContextStack.Get<FilterColumnElementContext>();
			if (filterColumnContext == null)
				return;

			double valAttributeValue;
			bool topAttributeValue, percentAttributeValue;
			double? filterValAttributeValue;
			partManager.ReadTop10Element(out valAttributeValue, out topAttributeValue, out percentAttributeValue, out filterValAttributeValue);

			TopOrBottomFilterType filterType = TopOrBottomFilter.GetFilterType(percentAttributeValue, topAttributeValue);
			filterColumnContext.Filter = new TopOrBottomFilter(null, filterType, (int)valAttributeValue, filterValAttributeValue ?? 0);
		}

		/// <summary>
		/// Overwrites the totals formula set from the function in LoadTableColumnElement with the
		/// stored custom formula.
		/// </summary>
		private static void LoadTotalsRowFormulaElement(XmlPartManagerBase partManager)
		{
			WorksheetTableColumn column = partManager.ContextStack.Get<WorksheetTableColumn>();
			if (column == null)
				return;

			string valAttributeValue;
			bool arrayAttributeValue;
			partManager.ReadTotalsRowFormulaElement(out valAttributeValue, out arrayAttributeValue);

			ObjectModelExcelDocumentManager docManager = GetExcelDocumentManager(partManager);
			Workbook workbook = docManager.Workbook;

			column.TotalFormula = ParseCT_TableFormula(workbook, valAttributeValue, arrayAttributeValue, docManager.LoadManager.OrderedExternalReferences);
		}

		/// <summary>
		/// Stored table formulas have no leading equals sign, so one is added before parsing:
		/// "SUM(Table1[Sales])" is parsed as "=SUM(Table1[Sales])". Parsing uses A1 references and
		/// the invariant culture. The array flag selects an ArrayFormula, whose parse failure is
		/// rethrown as the exception TryParse returned; otherwise a table formula is parsed
		/// directly.
		/// </summary>
		private static Formula ParseCT_TableFormula(Workbook workbook, string value, bool array, List<WorkbookReferenceBase> indexedReferencesDuringLoad)
		{
			if (array)
			{
				ArrayFormula arrayFormula;
				FormulaParseException parseException;
				if (!ArrayFormula.TryParse("=" + value, CellReferenceMode.A1, workbook.CurrentFormat, CultureInfo.InvariantCulture,
					out arrayFormula, out parseException, indexedReferencesDuringLoad))
				{
					throw parseException;
				}
				return arrayFormula;
			}
			else
			{
				return Formula.Parse("=" + value, CellReferenceMode.A1, FormulaType.TableFormula, workbook.CurrentFormat, CultureInfo.InvariantCulture, indexedReferencesDuringLoad);
			}
		}
		#endregion //Load


		#region Save

		/// <summary>
		/// Overload for areas without border values; the border dxf id it gets back is dropped.
		/// </summary>
		private static void SaveAreaFormat<T>(    
            WorkbookSaveManagerExcel2007 saveManager, WorksheetTableAreaFormatsCollection<T> areaFormats, T area, out string styleAttributeName, out uint? dxfIdAttributeName)
		{
			uint? borderDxfIdAttYalue;
			SaveAreaFormat(saveManager, areaFormats, area, out styleAttributeName, out dxfIdAttributeName, out borderDxfIdAttYalue);
		}

		/// <summary>
		/// All outputs start as null, so an area with nothing set writes no attribute. Each
		/// non-null format is registered with AddDxf, whose returned id becomes the dxfId
		/// attribute. The style contributes only its name.
		/// </summary>
		private static void SaveAreaFormat<T>(
            WorkbookSaveManagerExcel2007 saveManager, WorksheetTableAreaFormatsCollection<T> areaFormats, 
            T area, out string styleAttributeName, out uint? dxfIdAttributeName, out uint? borderDxfIdAttributeName, 
			params CellFormatValue[] borderValues)
		{
			styleAttributeName = null;
			dxfIdAttributeName = null;
			borderDxfIdAttributeName = null;

			WorkbookStyle style;
			WorksheetCellFormatData cellFormat, borderFormat;

			saveManager.GetAreaFormatInfo(areaFormats, area, out style, out cellFormat, out borderFormat, borderValues);

			if (style != null)
				styleAttributeName = style.Name;

			if (cellFormat != null)
				dxfIdAttributeName = saveManager.AddDxf(cellFormat);

			if (borderFormat != null)
				borderDxfIdAttributeName = saveManager.AddDxf(borderFormat);
		}

		/// <summary>
		/// Writes autoFilter over the table's filter region, with one filterColumn per filtered
		/// column. colId is the column's Index, the same position OnLoaded uses to look columns up
		/// again. The two flags are written as hiddenButton false and showButton true.
		/// </summary>
		private void SaveAutoFilterElement(WorkbookSaveManagerExcel2007 saveManager, WorksheetTable table)
		{
			this.WriteAutoFilterElement(table.FilterRegion.ToString(CellReferenceMode.A1, false, true, true));

			foreach (WorksheetTableColumn column in table.Columns)
			{
				if (column.Filter != null)
				{
					this.WriteFilterColumnElement((uint)column.Index, false, true);
					SaveFilter(this, this.ExcelDocumentManager, saveManager, column.Filter);
					this.XmlWriteManager.WriteEndElement();
				}
			}

			this.XmlWriteManager.WriteEndElement();
		}

		/// <summary>
		/// Picks the writer by the filter's runtime type, checking in a fixed order; the first
		/// match writes and returns. A filter matching none of the checks writes nothing inside its
		/// filterColumn element.
		/// </summary>
		internal static void SaveFilter(XmlPartManagerBase partManager, ObjectModelExcelDocumentManager excelDocManager, WorkbookSaveManagerExcel2007 saveManager, Filter filter)
		{
			FixedValuesFilter fvf = filter as FixedValuesFilter;
			if (fvf != null)
			{
				SaveFixedValuesFilter(partManager, fvf);
				return;
			}

			TopOrBottomFilter tobf = filter as TopOrBottomFilter;
			if (tobf != null)
			{
				SaveTopOrBottomFilter(partManager, tobf);
				return;
			}

			CustomFilter cf = filter as CustomFilter;
			if (cf != null)
			{
				SaveCustomFilter(partManager, saveManager, cf);
				return;
			}

			DynamicValuesFilter dvf = filter as DynamicValuesFilter;
			if (dvf != null)
			{
				SaveDynamicValuesFilter(partManager, excelDocManager, dvf);
				return;
			}

			IColorFilter cof = filter as IColorFilter;
			if (cof != null)
			{
				SaveColorFilter(partManager, saveManager, cof);
				return;
			}

			IconFilter iconFilter = filter as IconFilter;
			if (iconFilter != null)
			{
				SaveIconFilter(partManager, iconFilter);
				return;
			}
		}

		/// <summary>
		/// Rebuilds a differential format from the filter and registers it, so the colorFilter's
		/// dxfId points at the colour to match. The cell-colour flag tells the loader whether to
		/// recreate a fill filter or a font colour filter.
		/// </summary>
		private static void SaveColorFilter(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, IColorFilter colorFilter)
		{
			uint dxfId = saveManager.AddDxf(saveManager.CreateDxf(colorFilter));

			partManager.WriteColorFilterElement(dxfId, colorFilter.IsCellColorFilter);
			partManager.XmlWriteManager.WriteEndElement();
		}

		/// <summary>
		/// The second condition is optional. On load, CustomFilterContext keeps at most two
		/// conditions, matching what is written here.
		/// </summary>
		private static void SaveCustomFilter(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, CustomFilter customFilter)
		{
			partManager.WriteCustomFiltersElement(customFilter.ConditionalOperator == ConditionalOperator.And);
			SaveCustomFilterCondition(partManager, saveManager, customFilter.Condition1);

			if (customFilter.Condition2 != null)
				SaveCustomFilterCondition(partManager, saveManager, customFilter.Condition2);

			partManager.XmlWriteManager.WriteEndElement();
		}

		/// <summary>
		/// The condition supplies both its operator and its value in save form; the value is
		/// written as text.
		/// </summary>
		private static void SaveCustomFilterCondition(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, CustomFilterCondition customFilterCondition)
		{
			ST_FilterOperator filterOperator;
			object value;
			customFilterCondition.GetSaveValues(saveManager, out filterOperator, out value);

			partManager.WriteCustomFilterElement(value.ToString(), filterOperator);
			partManager.XmlWriteManager.WriteEndElement();
		}

		/// <summary>
		/// A date range writes its start and end, an average filter writes its average, and other
		/// dynamic types write only their type.
		/// </summary>
		private static void SaveDynamicValuesFilter(
            XmlPartManagerBase partManager, ObjectModelExcelDocumentManager excelDocManager, DynamicValuesFilter dynamicValuesFilter)
		{
			Workbook workbook = excelDocManager.Workbook;

			DateRangeFilter dateRangeDynamicValuesFilter = dynamicValuesFilter as DateRangeFilter;
            DateTime? maxVal = null, valIso = null;
			double? val;

			if (dateRangeDynamicValuesFilter != null)
			{
				valIso = dateRangeDynamicValuesFilter.Start;
				maxVal = dateRangeDynamicValuesFilter.End;
				val = null;
			}
			else
			{
				AverageFilter averageFilter = dynamicValuesFilter as AverageFilter;
				if (averageFilter != null)
					val = averageFilter.Average;
				else
					val = null;
			}

			// Strict conformance keeps the date-times. Otherwise both date bounds become Excel
			// serial numbers through the workbook's date system; a date range then writes its
			// start in val and its end in maxVal, the form the transitional load branch reads
			// back.
			if (excelDocManager.Conformance == ST_ConformanceClass.strict)
				partManager.WriteDynamicFilterElement(
					dynamicValuesFilter.Type2007, 
					val,
					valIso,
					maxVal);
			else
				partManager.WriteDynamicFilterElement(
					dynamicValuesFilter.Type2007, 
					val ?? (valIso.HasValue ? ExcelCalcValue.DateTimeToExcelDate(workbook, valIso.Value) : (double?)null),
					maxVal.HasValue ? ExcelCalcValue.DateTimeToExcelDate(workbook, maxVal.Value) : (double?)null);

			partManager.XmlWriteManager.WriteEndElement();
		}

		/// <summary>
		/// Writes each display value as a filter element, then each date group as a dateGroupItem,
		/// then closes the filters element.
		/// </summary>
		private static void SaveFixedValuesFilter(XmlPartManagerBase partManager, FixedValuesFilter fixedValuesFilter)
		{
			partManager.WriteFiltersElement(fixedValuesFilter.IncludeBlanks, fixedValuesFilter.CalendarType.ToST_CalendarType());

			foreach (string blank in fixedValuesFilter.DisplayValues)
			{
				partManager.WriteFilterElement(blank);
				partManager.XmlWriteManager.WriteEndElement();
			}

			foreach (FixedDateGroup dateGroup in fixedValuesFilter.DateGroups)
			{
				ST_DateTimeGrouping dateTimeGroupingTypeAttributeValue = dateGroup.DateTimeGrouping;
				ushort yearAttributeValue = (ushort)dateGroup.Value.Year;
				ushort? monthAttributeValue = null;
				ushort? dayAttributeValue = null;
				ushort? hourAttributeValue = null;
				ushort? minuteAttributeValue = null;
				ushort? secondAttributeValue = null;

				// Cases fall through toward Year, so each group writes its own unit and all larger
				// units. A Day group writes year, month and day and leaves hour, minute and second
				// null; year is always written.
				switch (dateGroup.Type)
				{
					case FixedDateGroupType.Second:
						secondAttributeValue = (ushort)dateGroup.Value.Second;
						goto case FixedDateGroupType.Minute;

					case FixedDateGroupType.Minute:
						minuteAttributeValue = (ushort)dateGroup.Value.Minute;
						goto case FixedDateGroupType.Hour;

					case FixedDateGroupType.Hour:
						hourAttributeValue = (ushort)dateGroup.Value.Hour;
						goto case FixedDateGroupType.Day;

					case FixedDateGroupType.Day:
						dayAttributeValue = (ushort)dateGroup.Value.Day;
						goto case FixedDateGroupType.Month;

					case FixedDateGroupType.Month:
						monthAttributeValue = (ushort)dateGroup.Value.Month;
						goto case FixedDateGroupType.Year;

					case FixedDateGroupType.Year:
						break;
				}

				partManager.WriteDateGroupItemElement(dateTimeGroupingTypeAttributeValue, yearAttributeValue,
					monthAttributeValue, dayAttributeValue, hourAttributeValue, minuteAttributeValue, secondAttributeValue);
				partManager.XmlWriteManager.WriteEndElement();
			}

			partManager.XmlWriteManager.WriteEndElement();
		}

		private static void SaveIconFilter(XmlPartManagerBase partManager, IconFilter iconFilter)
		{
			partManager.WriteIconFilterElement(iconFilter.IconSetInternal, iconFilter.IconIndexInternal);
		}

		/// <summary>
		/// The sort method is written only when the settings hold an alternate method; otherwise
		/// none is written. Each condition's ref is its column's sort region, which gives the
		/// loader the absolute column back.
		/// </summary>
		private void SaveSortStateElement(WorkbookSaveManagerExcel2007 saveManager, WorksheetTable table)
		{
			this.WriteSortStateElement(table.SortAndHeadersRegion.ToString(CellReferenceMode.A1, false, true, true), false,
				table.SortSettings.CaseSensitive, table.SortSettings.HasAlternateSortMethod ? table.SortSettings.SortMethod.ToST_SortMethod() : ST_SortMethod.none);

			foreach (KeyValuePair<WorksheetTableColumn, SortCondition> kvp in table.SortSettings.SortConditions)
			{
				WorksheetTableColumn column = kvp.Key;
				SortCondition sortCondition = kvp.Value;

				string customListValue = null;
				ST_IconSetType iconSetAttributeValue = ST_IconSetType.NoIcons;
				uint? iconIdAttributeValue = null;

				// Only custom-list and icon conditions add extra attributes; the others keep a
				// null list and the NoIcons default.
				CustomListSortCondition customListSortCondition = sortCondition as CustomListSortCondition;
				if (customListSortCondition != null)
					customListValue = customListSortCondition.GetListString();

				IconSortCondition iconSortCondition = sortCondition as IconSortCondition;
				if (iconSortCondition != null)
				{
					iconSetAttributeValue = iconSortCondition.IconSetInternal;
					iconIdAttributeValue = iconSortCondition.IconIndexInternal;
				}

				this.WriteSortConditionElement(column.SortRegion.ToString(CellReferenceMode.A1, false, true, true), 
					sortCondition.SortDirection == SortDirection.Descending, sortCondition.SortByValue, customListValue, 
					saveManager.GetColumnSortConditionDxfIds(column), iconSetAttributeValue, iconIdAttributeValue);
			}
			
			this.XmlWriteManager.WriteEndElement();
		}

		/// <summary>
		/// The count attribute is the number of columns, followed by one tableColumn per column in
		/// order.
		/// </summary>
		private void SaveTableColumnsElement(WorkbookSaveManagerExcel2007 saveManager, WorksheetTable table)
		{
			Workbook workbook = saveManager.Workbook;

			this.WriteTableColumnsElement((uint)table.Columns.Count);
			foreach (WorksheetTableColumn column in table.Columns)
			{
				string dataAreaStyleAttributeName;
				uint? dataAreaDxfIdAttributeName;
				SaveAreaFormat(saveManager, column.AreaFormats, WorksheetTableColumnArea.DataArea, out dataAreaStyleAttributeName, out dataAreaDxfIdAttributeName);
				
				string headerRowStyleAttributeName = null;
				uint? headerRowDxfIdAttributeName = null;
				// Header-cell formatting is written only while the table's header row is hidden.
				// With a visible header, headerRowDxfId and headerRowCellStyle stay null.
				if (!column.Table.IsHeaderRowVisible)
					SaveAreaFormat(saveManager, column.AreaFormats, WorksheetTableColumnArea.HeaderCell, out headerRowStyleAttributeName, out headerRowDxfIdAttributeName);

				string totalsRowStyleAttributeName;
				uint? totalsRowDxfIdAttributeName;
				SaveAreaFormat(saveManager, column.AreaFormats, WorksheetTableColumnArea.TotalCell, out totalsRowStyleAttributeName, out totalsRowDxfIdAttributeName);

				ST_TotalsRowFunction totalsRowFunction = workbook.GetTotalRowFunction(column);

				// Newlines in the column name and total label are written as _x000a_, because
				// attribute text cannot hold them directly.
				this.WriteTableColumnElement(column.Id, null, ObjectModelCommonPartHelpers.EscapeNewLine(column.Name, "_x000a_"),
					totalsRowFunction, ObjectModelCommonPartHelpers.EscapeNewLine(column.TotalLabel, "_x000a_"), null,
					headerRowDxfIdAttributeName, dataAreaDxfIdAttributeName, totalsRowDxfIdAttributeName, headerRowStyleAttributeName,
					dataAreaStyleAttributeName, totalsRowStyleAttributeName);
				
				if (column.ColumnFormula != null)
				{
                    this.WriteCalculatedColumnFormulaElement(saveManager.GetSerializableFormula(column.ColumnFormula), column.ColumnFormula is ArrayFormula);

                    this.XmlWriteManager.WriteEndElement();
				}

				// Only a custom totals function has a formula element; the built-in functions are
				// written just through the totalsRowFunction attribute.
				if (totalsRowFunction == ST_TotalsRowFunction.custom)
				{
					this.WriteTotalsRowFormulaElement(saveManager.GetSerializableFormula(column.TotalFormula), column.TotalFormula is ArrayFormula);

					this.XmlWriteManager.WriteEndElement();
				}

				this.XmlWriteManager.WriteEndElement();
			}

			this.XmlWriteManager.WriteEndElement();
		}

		/// <summary>
		/// Writes the style name and four display flags that LoadTableStyleInfoElement reads back.
		/// The table must have a style, since its Name is read.
		/// </summary>
		private void SaveTableStyleInfo(WorksheetTable table)
		{
			this.WriteTableStyleInfoElement(table.Style.Name, table.DisplayFirstColumnFormatting, table.DisplayLastColumnFormatting,
				table.DisplayBandedRows, table.DisplayBandedColumns);

			this.XmlWriteManager.WriteEndElement();
		}

		/// <summary>
		/// The count or percent value is widened to double for the val attribute; ReferenceValue
		/// goes to filterVal.
		/// </summary>
		private static void SaveTopOrBottomFilter(XmlPartManagerBase partManager, TopOrBottomFilter topOrBottomFilter)
		{
			partManager.WriteTop10Element((double)topOrBottomFilter.Value, topOrBottomFilter.IsTop, topOrBottomFilter.IsPercent, topOrBottomFilter.ReferenceValue);
			partManager.XmlWriteManager.WriteEndElement();
		}
		#endregion //Save

		#region Helper Methods

		/// <summary>
		/// Gets our Excel document manager.
		/// </summary>
		public ObjectModelExcelDocumentManager ExcelDocumentManager
		{
			get { return GetExcelDocumentManager(this); }
		}

		/// <summary>
		/// A hard cast, so a part manager whose document manager is of another type throws
		/// InvalidCastException.
		/// </summary>
		private static ObjectModelExcelDocumentManager GetExcelDocumentManager(XmlPartManagerBase partManager)
		{
			return (ObjectModelExcelDocumentManager)partManager.DocumentManager;
		}

		#endregion //Helper Methods

		#region FilterColumnElementContext

		/// <summary>
		/// Holds one filterColumn's zero-based column position and the filter its child element
		/// builds. If several children set Filter, the last one wins.
		/// </summary>
		internal class FilterColumnElementContext
		{
			private readonly int columnIndex;
			private Filter filter;

			public FilterColumnElementContext(int columnIndex)
			{
				this.columnIndex = columnIndex;
			}

			public int ColumnIndex
			{
				get { return this.columnIndex; }
			}

			public Filter Filter
			{
				get { return this.filter; }
				set { this.filter = value; }
			}
		}

		#endregion //FilterColumnElementContext

		#region CustomFilterContext

		/// <summary>
		/// Gathers the customFilter conditions of one customFilters element and the And or Or
		/// joining them.
		/// </summary>
		internal class CustomFilterContext
		{
			private readonly ConditionalOperator conditionalOperator;
			private CustomFilterCondition condition1;
			private CustomFilterCondition condition2;

			public CustomFilterContext(ConditionalOperator conditionalOperator)
			{
				this.conditionalOperator = conditionalOperator;
			}

			/// <summary>
			/// Fills the first slot, then the second; any condition after two is ignored.
			/// </summary>
			public void AddCondition(CustomFilterCondition condition)
			{
				if (this.condition1 == null)
				{
					this.condition1 = condition;
					return;
				}

				if (this.condition2 == null)
				{
					this.condition2 = condition;
					return;
				}
			}

			/// <summary>
			/// Because conditions always fill the first slot first, this returns null exactly when
			/// no condition was added.
			/// </summary>
			public CustomFilter CreateFilter()
			{
				if (this.condition1 == null && this.condition2 == null)
					return null;

				return new CustomFilter(null, this.condition1, this.condition2, this.conditionalOperator);
			}
		}

		#endregion //CustomFilterContext

		#region TableContext

		/// <summary>
		/// Per-table staging for filters and sort conditions that can only be attached once all
		/// columns exist. Both collections are created lazily, on first use.
		/// </summary>
		private class TableContext
		{
			private readonly WorksheetTable _table;
			/// <summary>
			/// Keyed by colId, so a repeated colId keeps only the last filter.
			/// </summary>
			private Dictionary<int, Filter> _columnFilters;
			/// <summary>
			/// A list of absolute sheet column indexes, kept in document order; repeated columns
			/// are not merged here.
			/// </summary>
			private List<KeyValuePair<short, SortCondition>>_columnSortConditions;

			public TableContext(WorksheetTable table)
			{
				_table = table;
			}

			/// <summary>
			/// A null filter, for example from an empty customFilters element, adds nothing.
			/// </summary>
			public void AddFilter(int columnIdex, Filter filter)
			{
				if (filter == null)
					return;

				if (_columnFilters == null)
					_columnFilters = new Dictionary<int, Filter>();

				_columnFilters[columnIdex] = filter;
			}

			public void AddSortCondition(short columnIndex, SortCondition sortCondition)
			{
				if (_columnSortConditions == null)
					_columnSortConditions = new List<KeyValuePair<short, SortCondition>>();

				_columnSortConditions.Add(new KeyValuePair<short, SortCondition>(columnIndex, sortCondition));
			}

			/// <summary>
			/// Attaches staged filters by table position, skipping positions outside the current
			/// columns, and sets each filter's owner before assigning it. It then turns each sort
			/// condition's absolute column into a table position and adds it to the sort settings.
			/// </summary>
			public void OnLoaded()
			{
				if (_columnFilters != null)
				{
					foreach (KeyValuePair<int, Filter> kvp in _columnFilters)
					{
						int index = kvp.Key;

						if (index < 0 || _table.Columns.Count <= index)
							continue;

						WorksheetTableColumn column = _table.Columns[index];

						if (column == null)
							continue;

						Filter filter = kvp.Value;
						filter.SetOwner(column);
						column.Filter = filter;
					}
				}

				if (_columnSortConditions != null)
				{
					foreach (KeyValuePair<short, SortCondition> kvp in _columnSortConditions)
					{
						// Subtracting the table's first column gives the position within the
						// table. For a table starting at column C (index 2), a condition on column
						// D (index 3) lands on position 1, the second column.
						int index = kvp.Key - _table.WholeTableAddress.FirstColumnIndex;

						if (index < 0 || _table.Columns.Count <= index)
							continue;

						WorksheetTableColumn column = _table.Columns[index];
						// Conditions are added in the order the sortCondition elements appeared.
						_table.SortSettings.SortConditions.Add(column, kvp.Value);
					}
				}
			}
		}
		#endregion //TableContext
	}
}
