/*
 * Writes the attributes of the SpreadsheetML customSheetView element, and reads and writes
 * customWorkbookView, dataBar and dataValidation, through the part manager's XmlWriteManager and
 * XmlReadManager. The writers open their element with WriteStartElement and write no end element.
 * Required attributes are written on every call; optional ones are written only when they differ
 * from a default. The readers with out parameters first set them to the same defaults the matching
 * writer skips. They then walk the current element's attributes by strict qualified name, so an
 * absent attribute reads back as the value the writer would have left out. For customSheetViews
 * and customWorkbookViews, the writers emit only a start tag, and the DEBUG-only readers report
 * any attribute found.
 */
using System.Collections.Generic;
using System.Globalization;

using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Spreadsheets.Base.Core;


namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions
{
	/// <summary>
	/// Implements the ability to read and write specific elements in the SpreadsheetML namespace.
	/// </summary>
	internal sealed partial class SpreadsheetMLMain : XmlNamespaceDefinitionBase
	{
		#region customSheetView and its attributes

		/// <summary>
		/// Writes the customSheetView start tag and its attributes in a fixed order. Each boolean
		/// flag is written only when it differs from its parameter default. Example:
		/// showGridLinesValue false plus hiddenRowsValue true adds showGridLines and hiddenRows and
		/// no other flag. No end element is written here, so the element stays open after the call.
		/// </summary>
		public static void WriteCustomSheetViewElement(XmlPartManagerBase partManager, ST_Guid guidValue, uint scaleValue = 100, uint colorIdValue = 64, bool showPageBreaksValue = false, bool showFormulasValue = false, bool showGridLinesValue = true, bool showRowColValue = true, bool outlineSymbolsValue = true, bool zeroValuesValue = true, bool fitToPageValue = false, bool printAreaValue = false, bool filterValue = false, bool showAutoFilterValue = false, bool hiddenRowsValue = false, bool hiddenColumnsValue = false, ST_SheetState stateValue = ST_SheetState.visible, bool filterUniqueValue = false, ST_SheetViewType viewValue = ST_SheetViewType.normal, bool showRulerValue = true, string topLeftCellValue = null)
		{
			partManager.XmlWriteManager.WriteStartElement( SpreadsheetMLMain.customSheetView );

			// guid has no condition and is written on every call, before any optional attribute.
			string attribValString = guidValue.ToString();
			partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.guid_Attribute, attribValString );

			if ( scaleValue != SpreadsheetMLMain.defaultIterateCountValue )
			{
				attribValString = scaleValue.ToString( CultureInfo.InvariantCulture );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.scale_Attribute, attribValString );
			}

			// 64 is this parameter's default, so colorId appears only for any other number, e.g.
			// 10 is written as "10".
			if ( colorIdValue != 64 )
			{
				attribValString = colorIdValue.ToString( CultureInfo.InvariantCulture );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.colorId_Attribute, attribValString );
			}

			if ( showPageBreaksValue )
			{
				// Flags that default to false are written only inside this kind of branch, so the
				// text ST_OnOff produces here always encodes true.
				attribValString = ST_OnOff.ToString( showPageBreaksValue );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.showPageBreaks_Attribute, attribValString );
			}

			if ( showFormulasValue )
			{
				attribValString = ST_OnOff.ToString( showFormulasValue );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.showFormulas_Attribute, attribValString );
			}

			// Flags that default to true are inverted: they are written only when false, so the
			// text written here always encodes false.
			if ( !( showGridLinesValue ) )
			{
				attribValString = ST_OnOff.ToString( showGridLinesValue );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.showGridLines_Attribute, attribValString );
			}

			if ( !( showRowColValue ) )
			{
				attribValString = ST_OnOff.ToString( showRowColValue );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.showRowCol_Attribute, attribValString );
			}

			if ( !( outlineSymbolsValue ) )
			{
				attribValString = ST_OnOff.ToString( outlineSymbolsValue );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.outlineSymbols_Attribute, attribValString );
			}

			if ( !( zeroValuesValue ) )
			{
				attribValString = ST_OnOff.ToString( zeroValuesValue );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.zeroValues_Attribute, attribValString );
			}

			if ( fitToPageValue )
			{
				attribValString = ST_OnOff.ToString( fitToPageValue );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.fitToPage_Attribute, attribValString );
			}

			if ( printAreaValue )
			{
				attribValString = ST_OnOff.ToString( printAreaValue );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.printArea_Attribute, attribValString );
			}

			if ( filterValue )
			{
				attribValString = ST_OnOff.ToString( filterValue );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.filter_Attribute, attribValString );
			}

			if ( showAutoFilterValue )
			{
				attribValString = ST_OnOff.ToString( showAutoFilterValue );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.showAutoFilter_Attribute, attribValString );
			}

			if ( hiddenRowsValue )
			{
				attribValString = ST_OnOff.ToString( hiddenRowsValue );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.hiddenRows_Attribute, attribValString );
			}

			if ( hiddenColumnsValue )
			{
				attribValString = ST_OnOff.ToString( hiddenColumnsValue );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.hiddenColumns_Attribute, attribValString );
			}

			// Enum attributes are turned into text by GetEnumAttributeString and written only for
			// a value other than the one named in the condition.
			if ( stateValue != ST_SheetState.visible )
			{
				attribValString = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_SheetState>( stateValue );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.state_Attribute, attribValString );
			}

			if ( filterUniqueValue )
			{
				attribValString = ST_OnOff.ToString( filterUniqueValue );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.filterUnique_Attribute, attribValString );
			}

			if ( viewValue != ST_SheetViewType.normal )
			{
				attribValString = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_SheetViewType>( viewValue );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.view_Attribute, attribValString );
			}

			if ( !( showRulerValue ) )
			{
				attribValString = ST_OnOff.ToString( showRulerValue );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.showRuler_Attribute, attribValString );
			}

			// topLeftCell is passed on unchecked; WriteAttribute omits it when it is left at the null
			// default and writes any other value, including an empty string.
			attribValString = topLeftCellValue;
			partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.topLeftCell_Attribute, attribValString );
		}

		/// <summary>
		/// With Conditional("DEBUG"), calls to this method are removed when DEBUG is not defined,
		/// so release builds never inspect customSheetViews attributes.
		/// </summary>
		[System.Diagnostics.Conditional( "DEBUG" )]
		public static void ReadCustomSheetViewsElement( XmlPartManagerBase partManager )
		{
			List<AttributeValue> attributeIter = partManager.XmlReadManager.CurrentElementAttributes;
			for ( int attribute = 0; attribute < attributeIter.Count; ++attribute )
			{
				QualifiedNameInfo attributeName = attributeIter[ attribute ].AttributeName;
				// The switch has only a default branch, so every attribute on the element goes to
				// Debug.Fail; the element is expected to carry no attributes.
				switch ( attributeName.GetStrictQualifiedName( partManager.DocumentManager ) )
				{
					default:
						System.Diagnostics.Debug.Fail( "Unknown attribute!", "Found an unknown attribute: " + attributeName.ToString() );
						break;
				}
			}
		}

		/// <summary>
		/// Writes the start tag only, with no attributes, which matches the DEBUG reader that
		/// treats any attribute as unknown.
		/// </summary>
		public static void WriteCustomSheetViewsElement( XmlPartManagerBase partManager )
		{
			partManager.XmlWriteManager.WriteStartElement( SpreadsheetMLMain.customSheetViews );
		}

		#endregion // customSheetView and its attributes

		#region customWorkbookView and its attributes

		/// <summary>
		/// Fills one out parameter per customWorkbookView attribute. The defaults set first are
		/// replaced only by attributes actually present on the current element. This is the reading
		/// counterpart of WriteCustomWorkbookViewElement.
		/// </summary>
		public static void ReadCustomWorkbookViewElement(
			XmlPartManagerBase partManager,
			out string nameValue,
			out ST_Guid guidValue,
			out uint activeSheetIdValue,
			out uint windowWidthValue,
			out uint windowHeightValue,
			out bool autoUpdateValue,
			out uint? mergeIntervalValue,
			out bool changesSavedWinValue,
			out bool onlySyncValue,
			out bool personalViewValue,
			out bool includePrintSettingsValue,
			out bool includeHiddenRowColValue,
			out bool maximizedValue,
			out bool minimizedValue,
			out bool showHorizontalScrollValue,
			out bool showVerticalScrollValue,
			out bool showSheetTabsValue,
			out int xWindowValue,
			out int yWindowValue,
			out uint tabRatioValue,
			out bool showFormulaBarValue,
			out bool showStatusbarValue,
			out ST_Comments showCommentsValue,
			out ST_Objects showObjectsValue
		)
		{
			// Initialize all out parameters.
			nameValue = null;
			// These defaults mirror WriteCustomWorkbookViewElement's parameter defaults, so a
			// skipped attribute reads back unchanged. Example: a view written with
			// includePrintSettingsValue true has no includePrintSettings attribute and reads back
			// as true.
			guidValue = default(ST_Guid);
			autoUpdateValue = false;
			// mergeInterval stays null when absent, so callers can tell a missing attribute from
			// any number, including 0.
			mergeIntervalValue = default(uint?);
			changesSavedWinValue = false;
			onlySyncValue = false;
			personalViewValue = false;
			includePrintSettingsValue = true;
			includeHiddenRowColValue = true;
			maximizedValue = false;
			minimizedValue = false;
			showHorizontalScrollValue = true;
			showVerticalScrollValue = true;
			showSheetTabsValue = true;
			xWindowValue = 0;
			yWindowValue = 0;
			// windowWidth, windowHeight and activeSheetId are written on every call by the writer,
			// so these zeros remain only if the attribute is missing from the element.
			windowWidthValue = 0;
			windowHeightValue = 0;
			tabRatioValue = SpreadsheetMLMain.defaultTabRatioValue;
			activeSheetIdValue = 0;
			showFormulaBarValue = true;
			showStatusbarValue = true;
			showCommentsValue = ST_Comments.commIndicator;
			showObjectsValue = ST_Objects.all;

			// Read the attribute(s) of the element.
			List<AttributeValue> attributeIter = partManager.XmlReadManager.CurrentElementAttributes;
			// Attributes are handled in document order; a repeated name overwrites the earlier
			// value, and names that match no case fall out of the switch and are ignored.
			for ( int attribute = 0; attribute < attributeIter.Count; ++attribute )
			{
				QualifiedNameInfo attributeName = attributeIter[ attribute ].AttributeName;
				switch ( attributeName.GetStrictQualifiedName( partManager.DocumentManager ) )
				{
					case SpreadsheetMLMain.name_Attribute:
						nameValue = attributeIter[ attribute ].Value;
						break;
					case SpreadsheetMLMain.guid_Attribute:
						guidValue = ST_Guid.Parse( attributeIter[ attribute ].Value );
						break;
					case SpreadsheetMLMain.autoUpdate_Attribute:
						autoUpdateValue = ST_OnOff.ParseBool( attributeIter[ attribute ].Value );
						break;
					case SpreadsheetMLMain.mergeInterval_Attribute:
						// uint.Parse throws FormatException for non-numeric text and
						// OverflowException for negative or too large values, e.g. "-5"; nothing
						// here catches them, so they reach the caller.
						mergeIntervalValue = uint.Parse( attributeIter[ attribute ].Value, CultureInfo.InvariantCulture );
						break;
					case SpreadsheetMLMain.changesSavedWin_Attribute:
						changesSavedWinValue = ST_OnOff.ParseBool( attributeIter[ attribute ].Value );
						break;
					case SpreadsheetMLMain.onlySync_Attribute:
						onlySyncValue = ST_OnOff.ParseBool( attributeIter[ attribute ].Value );
						break;
					case SpreadsheetMLMain.personalView_Attribute:
						personalViewValue = ST_OnOff.ParseBool( attributeIter[ attribute ].Value );
						break;
					case SpreadsheetMLMain.includePrintSettings_Attribute:
						includePrintSettingsValue = ST_OnOff.ParseBool( attributeIter[ attribute ].Value );
						break;
					case SpreadsheetMLMain.includeHiddenRowCol_Attribute:
						includeHiddenRowColValue = ST_OnOff.ParseBool( attributeIter[ attribute ].Value );
						break;
					case SpreadsheetMLMain.maximized_Attribute:
						maximizedValue = ST_OnOff.ParseBool( attributeIter[ attribute ].Value );
						break;
					case SpreadsheetMLMain.minimized_Attribute:
						minimizedValue = ST_OnOff.ParseBool( attributeIter[ attribute ].Value );
						break;
					case SpreadsheetMLMain.showHorizontalScroll_Attribute:
						showHorizontalScrollValue = ST_OnOff.ParseBool( attributeIter[ attribute ].Value );
						break;
					case SpreadsheetMLMain.showVerticalScroll_Attribute:
						showVerticalScrollValue = ST_OnOff.ParseBool( attributeIter[ attribute ].Value );
						break;
					case SpreadsheetMLMain.showSheetTabs_Attribute:
						showSheetTabsValue = ST_OnOff.ParseBool( attributeIter[ attribute ].Value );
						break;
					case SpreadsheetMLMain.xWindow_Attribute:
						// xWindow and yWindow are parsed as int, so negative positions such as
						// "-120" are accepted, unlike the uint fields below.
						xWindowValue = int.Parse( attributeIter[ attribute ].Value, CultureInfo.InvariantCulture );
						break;
					case SpreadsheetMLMain.yWindow_Attribute:
						yWindowValue = int.Parse( attributeIter[ attribute ].Value, CultureInfo.InvariantCulture );
						break;
					case SpreadsheetMLMain.windowWidth_Attribute:
						windowWidthValue = uint.Parse( attributeIter[ attribute ].Value, CultureInfo.InvariantCulture );
						break;
					case SpreadsheetMLMain.windowHeight_Attribute:
						windowHeightValue = uint.Parse( attributeIter[ attribute ].Value, CultureInfo.InvariantCulture );
						break;
					case SpreadsheetMLMain.tabRatio_Attribute:
						tabRatioValue = uint.Parse( attributeIter[ attribute ].Value, CultureInfo.InvariantCulture );
						break;
					case SpreadsheetMLMain.activeSheetId_Attribute:
						activeSheetIdValue = uint.Parse( attributeIter[ attribute ].Value, CultureInfo.InvariantCulture );
						break;
					case SpreadsheetMLMain.showFormulaBar_Attribute:
						showFormulaBarValue = ST_OnOff.ParseBool( attributeIter[ attribute ].Value );
						break;
					case SpreadsheetMLMain.showStatusbar_Attribute:
						showStatusbarValue = ST_OnOff.ParseBool( attributeIter[ attribute ].Value );
						break;
					case SpreadsheetMLMain.showComments_Attribute:
						// The current value, the default set above, is passed as the second
						// argument of ParseAttributeEnumValue.
						showCommentsValue = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_Comments>( attributeIter[ attribute ].Value, showCommentsValue );
						break;
					case SpreadsheetMLMain.showObjects_Attribute:
						showObjectsValue = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_Objects>( attributeIter[ attribute ].Value, showObjectsValue );
						break;
				}
			}
		}

		/// <summary>
		/// Writes customWorkbookView in a fixed attribute order. name, guid, windowWidth,
		/// windowHeight and activeSheetId have no condition. Every other attribute is written only
		/// when it differs from its parameter default, the same default the reader assigns.
		/// </summary>
		public static void WriteCustomWorkbookViewElement(
			XmlPartManagerBase partManager,
			string nameValue,
			ST_Guid guidValue,
			uint activeSheetIdValue,
			uint windowWidthValue,
			uint windowHeightValue,
			bool autoUpdateValue = false,
			uint? mergeIntervalValue = default(uint?),
			bool changesSavedWinValue = false,
			bool onlySyncValue = false,
			bool personalViewValue = false,
			bool includePrintSettingsValue = true,
			bool includeHiddenRowColValue = true,
			bool maximizedValue = false,
			bool minimizedValue = false,
			bool showHorizontalScrollValue = true,
			bool showVerticalScrollValue = true,
			bool showSheetTabsValue = true,
			int xWindowValue = 0,
			int yWindowValue = 0,
			uint tabRatioValue = SpreadsheetMLMain.defaultTabRatioValue,
			bool showFormulaBarValue = true,
			bool showStatusbarValue = true,
			ST_Comments showCommentsValue = ST_Comments.commIndicator,
			ST_Objects showObjectsValue = ST_Objects.all
		)
		{
			partManager.XmlWriteManager.WriteStartElement( SpreadsheetMLMain.customWorkbookView );

			// name and guid are written on every call, ahead of all optional attributes.
			string attribValString = nameValue;
			partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.name_Attribute, attribValString );

			attribValString = guidValue.ToString();
			partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.guid_Attribute, attribValString );

			if ( autoUpdateValue )
			{
				attribValString = ST_OnOff.ToString( autoUpdateValue );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.autoUpdate_Attribute, attribValString );
			}

			// Any non-null mergeInterval is written, including 0, which keeps an explicit 0
			// distinct from an absent value on the read side.
			if ( mergeIntervalValue != null )
			{
				attribValString = mergeIntervalValue.Value.ToString( CultureInfo.InvariantCulture );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.mergeInterval_Attribute, attribValString );
			}

			if ( changesSavedWinValue )
			{
				attribValString = ST_OnOff.ToString( changesSavedWinValue );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.changesSavedWin_Attribute, attribValString );
			}

			if ( onlySyncValue )
			{
				attribValString = ST_OnOff.ToString( onlySyncValue );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.onlySync_Attribute, attribValString );
			}

			if ( personalViewValue )
			{
				attribValString = ST_OnOff.ToString( personalViewValue );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.personalView_Attribute, attribValString );
			}

			if ( !( includePrintSettingsValue ) )
			{
				attribValString = ST_OnOff.ToString( includePrintSettingsValue );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.includePrintSettings_Attribute, attribValString );
			}

			if ( !( includeHiddenRowColValue ) )
			{
				attribValString = ST_OnOff.ToString( includeHiddenRowColValue );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.includeHiddenRowCol_Attribute, attribValString );
			}

			if ( maximizedValue )
			{
				attribValString = ST_OnOff.ToString( maximizedValue );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.maximized_Attribute, attribValString );
			}

			if ( minimizedValue )
			{
				attribValString = ST_OnOff.ToString( minimizedValue );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.minimized_Attribute, attribValString );
			}

			if ( !( showHorizontalScrollValue ) )
			{
				attribValString = ST_OnOff.ToString( showHorizontalScrollValue );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.showHorizontalScroll_Attribute, attribValString );
			}

			if ( !( showVerticalScrollValue ) )
			{
				attribValString = ST_OnOff.ToString( showVerticalScrollValue );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.showVerticalScroll_Attribute, attribValString );
			}

			if ( !( showSheetTabsValue ) )
			{
				attribValString = ST_OnOff.ToString( showSheetTabsValue );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.showSheetTabs_Attribute, attribValString );
			}

			// Any nonzero position is written, negative ones included, e.g. -8 becomes "-8"; 0 is
			// the reader's default, so it is left out.
			if ( xWindowValue != 0 )
			{
				attribValString = xWindowValue.ToString( CultureInfo.InvariantCulture );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.xWindow_Attribute, attribValString );
			}

			if ( yWindowValue != 0 )
			{
				attribValString = yWindowValue.ToString( CultureInfo.InvariantCulture );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.yWindow_Attribute, attribValString );
			}

			// Width and height carry no default and are written even when 0.
			attribValString = windowWidthValue.ToString( CultureInfo.InvariantCulture );
			partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.windowWidth_Attribute, attribValString );

			attribValString = windowHeightValue.ToString( CultureInfo.InvariantCulture );
			partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.windowHeight_Attribute, attribValString );

			// tabRatio is compared with the same constant the reader assigns when the attribute is
			// absent.
			if ( tabRatioValue != SpreadsheetMLMain.defaultTabRatioValue )
			{
				attribValString = tabRatioValue.ToString( CultureInfo.InvariantCulture );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.tabRatio_Attribute, attribValString );
			}

			attribValString = activeSheetIdValue.ToString( CultureInfo.InvariantCulture );
			partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.activeSheetId_Attribute, attribValString );

			if ( !( showFormulaBarValue ) )
			{
				attribValString = ST_OnOff.ToString( showFormulaBarValue );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.showFormulaBar_Attribute, attribValString );
			}

			if ( !( showStatusbarValue ) )
			{
				attribValString = ST_OnOff.ToString( showStatusbarValue );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.showStatusbar_Attribute, attribValString );
			}

			if ( showCommentsValue != ST_Comments.commIndicator )
			{
				attribValString = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_Comments>( showCommentsValue );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.showComments_Attribute, attribValString );
			}

			if ( showObjectsValue != ST_Objects.all )
			{
				attribValString = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_Objects>( showObjectsValue );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.showObjects_Attribute, attribValString );
			}
		}

		/// <summary>
		/// Like ReadCustomSheetViewsElement, this exists only in DEBUG builds, and every attribute
		/// found reaches Debug.Fail.
		/// </summary>
		[System.Diagnostics.Conditional( "DEBUG" )]
		public static void ReadCustomWorkbookViewsElement( XmlPartManagerBase partManager )
		{
			List<AttributeValue> attributeIter = partManager.XmlReadManager.CurrentElementAttributes;
			for ( int attribute = 0; attribute < attributeIter.Count; ++attribute )
			{
				QualifiedNameInfo attributeName = attributeIter[ attribute ].AttributeName;
				switch ( attributeName.GetStrictQualifiedName( partManager.DocumentManager ) )
				{
					default:
						System.Diagnostics.Debug.Fail( "Unknown attribute!", "Found an unknown attribute: " + attributeName.ToString() );
						break;
				}
			}
		}

		/// <summary>
		/// Start tag only; customWorkbookViews carries no attributes of its own.
		/// </summary>
		public static void WriteCustomWorkbookViewsElement( XmlPartManagerBase partManager )
		{
			partManager.XmlWriteManager.WriteStartElement( SpreadsheetMLMain.customWorkbookViews );
		}

		#endregion // customWorkbookView and its attributes

		#region dataBar and its attributes

		/// <summary>
		/// The out parameters come in the order maxLength, minLength, while WriteDatabarElement
		/// takes minLength, maxLength. Positional callers must follow each method's own order.
		/// Every output is nullable and stays null when its attribute is absent.
		/// </summary>
		public static void ReadDatabarElement(
			XmlPartManagerBase partManager,
			out uint? maxLength,
			out uint? minLength,
			out bool? showValue
		)
		{
			// Initialize all out parameters.
			minLength = default(uint?);
			maxLength = default(uint?);
			showValue = default(bool?);

			// Read the attribute(s) of the element.
			List<AttributeValue> attributeIter = partManager.XmlReadManager.CurrentElementAttributes;
			for ( int attribute = 0; attribute < attributeIter.Count; ++attribute )
			{
				QualifiedNameInfo attributeName = attributeIter[ attribute ].AttributeName;
				switch ( attributeName.GetStrictQualifiedName( partManager.DocumentManager ) )
				{
					case SpreadsheetMLMain.minLength_Attribute:
						// uint.Parse throws on negative or non-numeric text, e.g. "-1", and the
						// exception is not caught here.
						minLength = uint.Parse( attributeIter[ attribute ].Value, CultureInfo.InvariantCulture );
						break;
					case SpreadsheetMLMain.maxLength_Attribute:
						maxLength = uint.Parse( attributeIter[ attribute ].Value, CultureInfo.InvariantCulture );
						break;
					case SpreadsheetMLMain.showValue_Attribute:
						// showValue becomes non-null only when the attribute is present; absence
						// leaves it null rather than false.
						showValue = ST_OnOff.ParseBool( attributeIter[ attribute ].Value );
						break;
				}
			}
		}

		/// <summary>
		/// Writes the dataBar start tag with minLength, maxLength and showValue in that order. Each
		/// is written only when HasValue, so null means "omit". A showValue of false is still
		/// written, and minLength 0 is written as "0".
		/// </summary>
		public static void WriteDatabarElement(
			XmlPartManagerBase partManager,
			uint? minLength,
			uint? maxLength,
			bool? showValue
		)
		{
			partManager.XmlWriteManager.WriteStartElement( SpreadsheetMLMain.dataBar );

			string attribValString;
			if ( minLength.HasValue )
			{

				attribValString = minLength.Value.ToString( CultureInfo.InvariantCulture );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.minLength_Attribute, attribValString );
			}

			if ( maxLength.HasValue )
			{

				attribValString = maxLength.Value.ToString( CultureInfo.InvariantCulture );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.maxLength_Attribute, attribValString );
			}

			if ( showValue.HasValue )
			{
				attribValString = ST_OnOff.ToString( showValue.Value );
				partManager.XmlWriteManager.WriteAttribute( SpreadsheetMLMain.showValue_Attribute, attribValString );
			}
		}

		#endregion // dataBar and its attributes

		#region dataValidation and its attributes

		/// <summary>
		/// Reads the element through the string overload, then passes the raw sqref text to
		/// ParseList with an identity selector, so the items stay strings. The write overload joins
		/// its list with single spaces.
		/// </summary>
		public static void ReadDataValidationElement(
			XmlPartManagerBase partManager,
			out List<string> sqrefValue,
			out ST_DataValidationType typeValue,
			out ST_DataValidationErrorStyle errorStyleValue,
			out ST_DataValidationImeMode imeModeValue,
			out ST_DataValidationOperator operatorValue,
			out bool allowBlankValue,
			out bool showDropDownValue,
			out bool showInputMessageValue,
			out bool showErrorMessageValue,
			out string errorTitleValue,
			out string errorValue,
			out string promptTitleValue,
			out string promptValue
		)
		{
			string sqrefValueStr;
			ReadDataValidationElement( partManager, out sqrefValueStr, out typeValue, out errorStyleValue, out imeModeValue, out operatorValue, out allowBlankValue, out showDropDownValue, out showInputMessageValue, out showErrorMessageValue, out errorTitleValue, out errorValue, out promptTitleValue, out promptValue );
			// sqrefValueStr is null when the element has no sqref attribute, and that null is what
			// ParseList receives.
			sqrefValue = XmlNamespaceDefinitionBase.ParseList(sqrefValueStr, a => a);
		}

		public static void WriteDataValidationElement(
			XmlPartManagerBase partManager,
			List<string> sqrefValue,
			ST_DataValidationType typeValue = ST_DataValidationType.none,
			ST_DataValidationErrorStyle errorStyleValue = ST_DataValidationErrorStyle.stop,
			ST_DataValidationImeMode imeModeValue = ST_DataValidationImeMode.noControl,
			ST_DataValidationOperator operatorValue = ST_DataValidationOperator.between,
			bool allowBlankValue = false,
			bool showDropDownValue = false,
			bool showInputMessageValue = false,
			bool showErrorMessageValue = false,
			string errorTitleValue = null,
			string errorValue = null,
			string promptTitleValue = null,
			string promptValue = null
		)
		{
			// A null list is passed on as null, an empty list becomes "" through string.Join, and
			// a list such as "A1:A10", "C3" becomes "A1:A10 C3".
			WriteDataValidationElement(partManager, (sqrefValue == null) ? null : string.Join(" ", sqrefValue), typeValue, errorStyleValue, imeModeValue, operatorValue, allowBlankValue, showDropDownValue, showInputMessageValue, showErrorMessageValue, errorTitleValue, errorValue, promptTitleValue, promptValue);
		}

		/// <summary>
		/// Reads dataValidation attributes into out parameters, keeping sqref as the raw attribute
		/// text. The list overload builds on this method.
		/// </summary>
		public static void ReadDataValidationElement(
			XmlPartManagerBase partManager,
			out string sqrefValue,
			out ST_DataValidationType typeValue,
			out ST_DataValidationErrorStyle errorStyleValue,
			out ST_DataValidationImeMode imeModeValue,
			out ST_DataValidationOperator operatorValue,
			out bool allowBlankValue,
			out bool showDropDownValue,
			out bool showInputMessageValue,
			out bool showErrorMessageValue,
			out string errorTitleValue,
			out string errorValue,
			out string promptTitleValue,
			out string promptValue
		)
		{
			// Initialize all out parameters.
			sqrefValue = null;
			// These defaults equal the list writer's parameter defaults, so attributes left out on
			// write read back as the same values.
			typeValue = ST_DataValidationType.none;
			errorStyleValue = ST_DataValidationErrorStyle.stop;
			imeModeValue = ST_DataValidationImeMode.noControl;
			operatorValue = ST_DataValidationOperator.between;
			allowBlankValue = false;
			showDropDownValue = false;
			showInputMessageValue = false;
			showErrorMessageValue = false;
			errorTitleValue = null;
			errorValue = null;
			promptTitleValue = null;
			promptValue = null;

			// Read the attribute(s) of the element.
			List<AttributeValue> attributeIter = partManager.XmlReadManager.CurrentElementAttributes;
			// As with the other readers, a repeated attribute overwrites the earlier value and
			// unknown attribute names are skipped without error.
			for ( int attribute = 0; attribute < attributeIter.Count; ++attribute )
			{
				QualifiedNameInfo attributeName = attributeIter[ attribute ].AttributeName;
				switch ( attributeName.GetStrictQualifiedName( partManager.DocumentManager ) )
				{
					case SpreadsheetMLMain.sqref_Attribute:
						// sqref and the four message strings are copied as-is, with no parsing or
						// checks.
						sqrefValue = attributeIter[ attribute ].Value;
						break;
					case SpreadsheetMLMain.type_Attribute:
						// Each enum parse receives the current value, the default assigned above
						// unless this attribute appeared earlier, as its second argument.
						typeValue = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_DataValidationType>( attributeIter[ attribute ].Value, typeValue );
						break;
					case SpreadsheetMLMain.errorStyle_Attribute:
						errorStyleValue = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_DataValidationErrorStyle>( attributeIter[ attribute ].Value, errorStyleValue );
						break;
					case SpreadsheetMLMain.imeMode_Attribute:
						imeModeValue = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_DataValidationImeMode>( attributeIter[ attribute ].Value, imeModeValue );
						break;
					case SpreadsheetMLMain.operator_Attribute:
						operatorValue = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_DataValidationOperator>( attributeIter[ attribute ].Value, operatorValue );
						break;
					case SpreadsheetMLMain.allowBlank_Attribute:
						allowBlankValue = ST_OnOff.ParseBool( attributeIter[ attribute ].Value );
						break;
					case SpreadsheetMLMain.showDropDown_Attribute:
						showDropDownValue = ST_OnOff.ParseBool( attributeIter[ attribute ].Value );
						break;
					case SpreadsheetMLMain.showInputMessage_Attribute:
						showInputMessageValue = ST_OnOff.ParseBool( attributeIter[ attribute ].Value );
						break;
					case SpreadsheetMLMain.showErrorMessage_Attribute:
						showErrorMessageValue = ST_OnOff.ParseBool( attributeIter[ attribute ].Value );
						break;
					case SpreadsheetMLMain.errorTitle_Attribute:
						errorTitleValue = attributeIter[ attribute ].Value;
						break;
					case SpreadsheetMLMain.error_Attribute:
						errorValue = attributeIter[ attribute ].Value;
						break;
					case SpreadsheetMLMain.promptTitle_Attribute:
						promptTitleValue = attributeIter[ attribute ].Value;
						break;
					case SpreadsheetMLMain.prompt_Attribute:
						promptValue = attributeIter[ attribute ].Value;
						break;
				}
			}
		}

		#endregion // dataValidation and its attributes

	}
}
