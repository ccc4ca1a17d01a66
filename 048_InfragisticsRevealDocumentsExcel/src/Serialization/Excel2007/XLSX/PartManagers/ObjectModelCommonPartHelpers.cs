/*
 * Static helpers that XLSX part managers share to read and write fonts, colors, defined names,
 * rich-text strings, drawing anchors and cell values. On load, the Register methods bind element
 * names to callbacks. Each callback looks for the nearest suitable object on the part manager's
 * ContextStack, such as a font, marker, anchor, ColorInfo or string element, and fills it from
 * values read by SpreadsheetMLMain or DrawingMLSpreadsheetDrawing. Some callbacks push new context
 * objects so that later child elements have a target. On save, each SpreadsheetMLMain write call
 * opens an element that a matching XmlWriteManager.WriteEndElement closes, so the calls must stay
 * paired and in order. Numeric cell text is parsed through a small per-thread cache.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Windows;
using System.Windows.Media;



using System.Diagnostics.CodeAnalysis;


using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions;


using Utilities = Infragistics.Reveal.Documents.Excel.Utilities;
namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
	internal static class ObjectModelCommonPartHelpers
	{
		/// <summary>
		/// Replaces CRLF before lone LF; in the other order each CRLF would leave a stray CR ahead
		/// of the replacement. With replacement "|", "a\r\nb\nc" becomes "a|b|c". A lone CR is left
		/// as is, and null is returned unchanged.
		/// </summary>
		internal static string EscapeNewLine(string text, string replacement)
		{
			if (text != null)
			{
				text = text.Replace("\r\n", replacement);
				text = text.Replace("\n", replacement);
			}

			return text;
		}

		#region GetExcelDocumentManager

		/// <summary>
		/// A direct cast, so a part manager whose DocumentManager is of another type causes an
		/// InvalidCastException in every helper that calls this.
		/// </summary>
		private static ObjectModelExcelDocumentManager GetExcelDocumentManager(XmlPartManagerBase partManager)
		{
			return (ObjectModelExcelDocumentManager)partManager.DocumentManager;
		}

		#endregion //GetExcelDocumentManager

		#region LoadXyzElement methods

		#region AbsoluteAnchor

		/// <summary>
		/// Pushes an empty anchor that the pos and ext callbacks later find on the stack and fill.
		/// </summary>
		private static void LoadAbsoluteAnchorElement(XmlPartManagerBase partManager)
		{
			partManager.ContextStack.Push(new CT_AbsoluteAnchor());
		}

		#endregion //AbsoluteAnchor

		#region Anchor

		/// <summary>
		/// When no WorksheetShape is in context, the element is not read at all.
		/// </summary>
		private static void LoadAnchorElement(XmlPartManagerBase partManager)
		{
			// only supported for worksheet shapes
			WorksheetShape shape = partManager.ContextStack.Get<WorksheetShape>();
			if (shape == null)
				return;

			bool moveWithCells;
			bool sizeWithCells;
			SpreadsheetMLMain.ReadAnchorElement(partManager, out moveWithCells, out sizeWithCells);

			ST_EditAs editAs;
			// The flags map to an edit mode: move and size gives TwoCell, move only gives OneCell,
			// and no move gives Absolute whatever sizeWithCells says.
			if (moveWithCells)
			{
				if (sizeWithCells)
				{
					editAs = ST_EditAs.TwoCell;
				}
				else
				{
					editAs = ST_EditAs.OneCell;
				}
			}
			else // !moveWithCells
			{
				editAs = ST_EditAs.Absolute;
			}

			// Pushed as a two-cell anchor so that the from and to callbacks can attach their
			// markers to it.
			CT_TwoCellAnchor twoCellAnchor = new CT_TwoCellAnchor() { EditAs = editAs };
			partManager.ContextStack.Push(twoCellAnchor);
		}

		#endregion //Anchor

		#region B

		/// <summary>
		/// Sets bold on the nearest font in context, converting the flag to a defaultable boolean;
		/// with no font in context the element is skipped.
		/// </summary>
		private static void LoadBElement(XmlPartManagerBase partManager)
		{
			IWorkbookFont font = partManager.ContextStack.Get<IWorkbookFont>();
			if (font == null)
				return;

			bool isBold;
			SpreadsheetMLMain.ReadBElement(partManager, out isBold);

			font.Bold = XlsxUtilities.ToExcelDefaultableBoolean(isBold);
		}

		#endregion //B

		#region ClientData

		/// <summary>
		/// Attaches the lock and print flags to the nearest anchor in context; with no anchor
		/// nothing is read.
		/// </summary>
		private static void LoadClientDataElement(XmlPartManagerBase partManager)
		{
			EG_Anchor anchorElement = partManager.ContextStack.Get<EG_Anchor>();
			if (anchorElement == null)
				return;

			bool locksWithSheet;
			bool printsWithSheet;
			DrawingMLSpreadsheetDrawing.ReadClientDataElement(partManager, out locksWithSheet, out printsWithSheet);
			anchorElement.ClientData = new CT_AnchorClientData() { FLocksWithSheet = locksWithSheet, FPrintsWithSheet = printsWithSheet };
		}

		#endregion //ClientData

		#region Col

		/// <summary>
		/// Sets the column index on the marker pushed by the from or to callback.
		/// </summary>
		private static void LoadColElement(XmlPartManagerBase partManager)
		{
			CT_Marker marker = partManager.ContextStack.Get<CT_Marker>();
			if (marker == null)
				return;

			int col;
			DrawingMLSpreadsheetDrawing.ReadColElement(partManager, out col);
			marker.Col = col;
		}

		#endregion //Col

		#region ColOff

		/// <summary>
		/// Sets the column offset on the same marker that the col callback fills.
		/// </summary>
		private static void LoadColOffElement(XmlPartManagerBase partManager)
		{
			CT_Marker marker = partManager.ContextStack.Get<CT_Marker>();
			if (marker == null)
				return;

			ST_Coordinate col;
			DrawingMLSpreadsheetDrawing.ReadColOffElement(partManager, out col);
			marker.ColOff = col;
		}

		#endregion //ColOff

		#region Color (BorderColor)

		private static void LoadColorElement(XmlPartManagerBase partManager)
		{
			// Conditional formats keep their own color handling, so a worksheet part with a
			// ConditionalFormatInfo in context hands the element to the worksheet part manager
			// instead.
			ObjectModelWorksheetPartManager worksheetPartManager = partManager as ObjectModelWorksheetPartManager;
			ConditionalFormatInfo cfInfo = worksheetPartManager != null ? worksheetPartManager.ContextStack.Get<ConditionalFormatInfo>() : null;
			if (cfInfo != null)
			{
				ObjectModelWorksheetPartManager.LoadColorElement(partManager);
				return;
			}

			// Otherwise the raw attributes are copied onto the ColorInfo pushed for a run's rPr.
			// They are resolved into a workbook color only when that rPr closes.
			ColorInfo colorInfo = partManager.ContextStack.Get<ColorInfo>();
			if (colorInfo == null)
				return;

			bool? auto;
			uint? indexed;
			ST_UnsignedIntHex? rgb;
			uint? theme;
			double tint;
			SpreadsheetMLMain.ReadColorElement(partManager, out auto, out indexed, out rgb, out theme, out tint);

			colorInfo.Auto = auto;
			colorInfo.Indexed = indexed;
			colorInfo.RGB = rgb;
			colorInfo.Theme = theme;
			colorInfo.Tint = tint;
		}

		#endregion //Color (BorderColor)

		#region LoadColorInfo

		/// <summary>
		/// Loads color info. If it cannot be loaded, Automatic is returned.
		/// </summary>
		public static WorkbookColorInfo LoadColorInfo(XmlPartManagerBase partManager, ReadCT_ColorElementCallback callback)
		{
			bool? auto;
			uint? indexed;
			ST_UnsignedIntHex? rgb;
			uint? theme;
			double tint;
			callback(partManager, out auto, out indexed, out rgb, out theme, out tint);

			// Auto takes precedence over every other attribute.
			if (auto == true)
				return WorkbookColorInfo.Automatic;

			// A zero tint counts as no tint, so 0 becomes null and nonzero values such as -0.25
			// are kept.
			double? tintValue = tint != 0
				? tint
				: (double?)null;

			// Priority is rgb, then theme, then indexed. An element that carries both rgb and
			// theme loads as the rgb color.
			if (rgb != null)
			{
				// The value is cast through uint to int so that the high alpha bits survive:
				// 0xFF000000 becomes a negative int and keeps its bit pattern.
				return new WorkbookColorInfo(Utilities.ColorFromArgb((int)(uint)rgb), tint: tintValue);
			}
			else if (theme != null)
			{
				return new WorkbookColorInfo(theme: (WorkbookThemeColorType)(int)theme, tint: tintValue);
			}
			else if (indexed != null)
			{
				// Indexed colors are looked up against the workbook and are built without the
				// tint.
				return new WorkbookColorInfo(GetExcelDocumentManager(partManager).Workbook, (int)indexed);
			}

			return WorkbookColorInfo.Automatic;
		}

		/// <summary>
		/// Loads a ColorInfo. If it cannot be loaded, null is returned.
		/// </summary>
		/// <remarks>This method loads a ColorInfo without an LoadManager which is needed in case the color is the result of a conditional format and has an Indexed value.</remarks>
		public static ColorInfo LoadColorInfoInternal(XmlPartManagerBase partManager, ReadCT_ColorElementCallback callback)
		{
			bool? auto;
			uint? indexed;
			ST_UnsignedIntHex? rgb;
			uint? theme;
			double tint;
			callback(partManager, out auto, out indexed, out rgb, out theme, out tint);

			// Unlike LoadColorInfo, every raw value is stored as read, including a zero tint and
			// an auto flag.
			ColorInfo color = new ColorInfo();
			color.Auto = auto;
			color.Indexed = indexed;
			color.RGB = rgb;
			color.Theme = theme;
			color.Tint = tint;

			return color;
		}

		#endregion //LoadColorInfo

		#region DefinedName

		private static void LoadDefinedNameElement(XmlPartManagerBase partManager)
		{
			ObjectModelExcelDocumentManager manager = GetExcelDocumentManager(partManager);
			Workbook workbook = manager.Workbook;

			// assert that we are not in an external workbook reference
			ExternalWorkbookReference externalWorkbook = partManager.ContextStack.Get<ExternalWorkbookReference>();
			if (externalWorkbook != null)
			{
				LoadDefinedNameElement_External(partManager, manager, workbook, externalWorkbook);
				return;
			}

			string formula;
			string name;
			string comment;
			string requiresFunctionNamespace;
			string functionGroupId;
			string shortcutKey;
			string help;
			uint? worksheetId;
			bool hidden;
			bool function;
			bool statusBarText;
			bool publish;
			uint? functionGroupIndex;
			string description;
			bool vbProcedure;
			bool xlm;
			SpreadsheetMLMain.ReadDefinedNameElement(partManager, out formula, out name, out comment, out requiresFunctionNamespace, out functionGroupId, out shortcutKey, out help, out worksheetId, out hidden, out function, out statusBarText, out publish, out functionGroupIndex, out description, out vbProcedure, out xlm);


			// The reserved "_xlnm." prefix marks a built-in name. It is stripped here and recorded
			// as IsBuiltIn; SaveDefinedNameElement puts it back. For example "_xlnm.Foo" loads as
			// "Foo" with IsBuiltIn true.
			bool isBuiltIn = false;
			if (name.StartsWith("_xlnm."))
			{
				name = name.Substring("_xlnm.".Length);
				isBuiltIn = true;
			}

			object parent;
			// A sheet id inside the worksheet range scopes the name to that sheet, and anything
			// else scopes it to the workbook. With three worksheets, an id of 5 gives workbook
			// scope.
			if (worksheetId != null && worksheetId < workbook.Worksheets.Count)
				parent = workbook.Worksheets[(int)worksheetId];
			else
				parent = workbook;

            NamedReference namedReference = new NamedReference(workbook.NamedReferences, parent, hidden);
            namedReference.Name = name;
            namedReference.IsFunction = function == true;
            namedReference.Comment = comment;
            namedReference.IsBuiltIn = isBuiltIn;

			// Preprocess the load formula for any potentially bad external reference syntax. This
			// should appear at most only once per file as the new syntax now guarantees it won't
			// appear again.
			WorkbookLoadManagerExcel2007.PreprocessLoadedFormula(ref formula);

			// Parsed in the workbook's own reference mode, against the load manager's ordered
			// external references so that indices in the formula text match them.
			SingleTargetFormula parsedFormula = (SingleTargetFormula)Formula.Parse(formula, workbook.CellReferenceMode, FormulaType.Normal, workbook.CurrentFormat, CultureInfo.InvariantCulture, manager.LoadManager.OrderedExternalReferences);
            namedReference.SetFormulaInternal(parsedFormula, false);

			// The hidden flag is kept alongside the reference in the load manager's list.
			WorkbookLoadManagerExcel2007.NamedReferenceInfo namedReferenceInfo = new WorkbookLoadManagerExcel2007.NamedReferenceInfo();
			namedReferenceInfo.Hidden = hidden;
			namedReferenceInfo.Reference = namedReference;

			manager.LoadManager.NamedReferenceInfos.Add(namedReferenceInfo);
		}

		private static void LoadDefinedNameElement_External(XmlPartManagerBase partManager, ObjectModelExcelDocumentManager manager, Workbook workbook, ExternalWorkbookReference externalWorkbook)
		{
			string formula;
			string name;
			uint? localSheetId;
			SpreadsheetMLMain.ReadDefinedNameElement(partManager, out name, out formula, out localSheetId);

			List<WorkbookReferenceBase> workbookReferences = manager.LoadManager.WorkbookReferences;
			// The names belong to the most recently added workbook reference, so that reference
			// must already be in the list; an empty list makes this indexer throw.
			WorkbookReferenceBase workbookReference = workbookReferences[workbookReferences.Count - 1];

			object parent = workbookReference;
			// A local sheet id scopes the name to that sheet of the external workbook instead of
			// the whole reference.
			if (localSheetId != null)
				parent = workbookReference.GetWorksheetReference((int)localSheetId);

			// Fetched before the null-formula check, so this runs even for a name that has no
			// formula.
			NamedReferenceBase namedReference = workbookReference.GetNamedReference(name, parent, true);

			// if it cannot be loaded we are done
			if (formula == null)
				return;

			// The parser expects a leading "=". For example "Sheet1!$A$1" becomes "=Sheet1!$A$1".
			if (formula.StartsWith("=") == false)
				formula = "=" + formula;

			Formula parsedFormula;
			FormulaParseException ex;
			// Text that fails to parse as a name formula is replaced by a #REF! error formula, so
			// loading goes on.
			if (!Formula.TryParse(formula, CellReferenceMode.A1, FormulaType.Name, workbook.CurrentFormat, CultureInfo.InvariantCulture, manager.LoadManager.OrderedExternalReferences, out parsedFormula, out ex))
				parsedFormula = Formula.Parse("=#REF!", CellReferenceMode.A1, FormulaType.Name, workbook.CurrentFormat, CultureInfo.InvariantCulture, manager.LoadManager.OrderedExternalReferences);

			int length = parsedFormula.PostfixTokenList.Length;
			// Each 3D reference token is rebound to the external workbook, so its sheet references
			// point into that workbook rather than the one being loaded.
			for (int i = 0; i < length; i++)
			{
				ReferenceToken refToken = parsedFormula.PostfixTokenList[i] as ReferenceToken;
				if (refToken != null && refToken.Is3DReference)
					refToken.SetWorkbookReference(externalWorkbook);
			}

			namedReference.FormulaInternal = (SingleTargetFormula)parsedFormula;
		}

		#endregion //DefinedName

		#region DefinedNames

		/// <summary>
		/// Each child definedName element is handled on its own, so the container needs no work.
		/// </summary>
		private static void LoadDefinedNamesElement(XmlPartManagerBase partManager)
		{
			// Intentionally left blank.
			//
			// The defined name collection itself is stored in the WorkbookLoadManager, so there
			// is nothing to do for this element.
		}

		#endregion //DefinedNames

		#region Ext

		private static void LoadExtElement(XmlPartManagerBase partManager)
		{
			// The size is read before the context check; a one-cell anchor takes it first, then an
			// absolute anchor, and a two-cell anchor ignores it.
			ST_PositiveCoordinate cx, cy;
			DrawingMLSpreadsheetDrawing.ReadExtElement(partManager, out cx, out cy);

			CT_PositiveSize2D size = new CT_PositiveSize2D() { CX = cx, CY = cy };

			CT_OneCellAnchor oneCellAnchor = partManager.ContextStack.Get<CT_OneCellAnchor>();
			if (oneCellAnchor != null)
			{
				oneCellAnchor.Ext = size;
				return;
			}

			CT_AbsoluteAnchor absoluteAnchor = partManager.ContextStack.Get<CT_AbsoluteAnchor>();
			if (absoluteAnchor != null)
			{
				absoluteAnchor.Ext = size;
				return;
			}

			// If we reached here, we didn't populate anything in the contexts.
		}

		#endregion //Ext

		#region Family

		private static void LoadFamilyElement(XmlPartManagerBase partManager)
		{
			// The value is read and dropped; on save the family is derived from the font name.
			int familyValue;
			SpreadsheetMLMain.ReadFamilyElement(partManager, out familyValue);

			// Note: We don't do anything with the family element anymore since we determine its value based on FontName.
		}

		#endregion //Family

		#region From

		private static void LoadFromElement(XmlPartManagerBase partManager)
		{
			// The marker is pushed before the anchor lookup, so the col, row and offset callbacks
			// still have a target when no anchor is in context. A two-cell anchor takes it before
			// a one-cell anchor.
			CT_Marker marker = new CT_Marker();
			partManager.ContextStack.Push(marker);

			CT_TwoCellAnchor anchorElement = partManager.ContextStack.Get<CT_TwoCellAnchor>();
			if (anchorElement != null)
			{
				anchorElement.From = marker;
				return;
			}

			CT_OneCellAnchor oneCellAnchor = partManager.ContextStack.Get<CT_OneCellAnchor>();
			if (oneCellAnchor != null)
			{
				oneCellAnchor.From = marker;
				return;
			}

			// If we reached here, we didn't populate anything in the contexts.
		}

		#endregion //From

		#region I

		private static void LoadIElement(XmlPartManagerBase partManager)
		{
			IWorkbookFont font = partManager.ContextStack.Get<IWorkbookFont>();
			if (font == null)
				return;

			bool isItalic;
			SpreadsheetMLMain.ReadIElement(partManager, out isItalic);

			font.Italic = XlsxUtilities.ToExcelDefaultableBoolean(isItalic);
		}

		#endregion //I

		#region Name (FontName)

		/// <summary>
		/// The reader is passed in so that one loader serves both the font name element and the
		/// rFont element of rich-text runs.
		/// </summary>
		private static void LoadNameElement(XmlPartManagerBase partManager, ReadFontNameElementCallback readElement)
		{
			IWorkbookFont font = partManager.ContextStack.Get<IWorkbookFont>();
			if (font == null)
				return;

			string name;
			readElement(partManager, out name);

			font.Name = name;
		}

		#endregion //Name (FontName)

		#region OneCellAnchor

		private static void LoadOneCellAnchorElement(XmlPartManagerBase partManager)
		{
			partManager.ContextStack.Push(new CT_OneCellAnchor());
		}

		#endregion //OneCellAnchor

		#region Pos

		private static void LoadPosElement(XmlPartManagerBase partManager)
		{
			// The position applies only to absolute anchors.
			CT_AbsoluteAnchor anchorElement = partManager.ContextStack.Get<CT_AbsoluteAnchor>();
			if (anchorElement == null)
				return;

			ST_Coordinate x, y;
			DrawingMLSpreadsheetDrawing.ReadPosElement(partManager, out x, out y);

			anchorElement.Pos = new CT_Point2D() { X = x, Y = y };
		}

		#endregion //Pos

		#region R

		/// <summary>
		/// Nothing to do: a run's properties arrive through rPr and its text through t.
		/// </summary>
		private static void LoadRElement(XmlPartManagerBase partManager)
		{
		}

		#endregion //R

		#region Row

		private static void LoadRowElement(XmlPartManagerBase partManager)
		{
			CT_Marker marker = partManager.ContextStack.Get<CT_Marker>();
			if (marker == null)
				return;

			int row;
			DrawingMLSpreadsheetDrawing.ReadRowElement(partManager, out row);
			marker.Row = row;
		}

		#endregion //Row

		#region RowOff

		private static void LoadRowOffElement(XmlPartManagerBase partManager)
		{
			CT_Marker marker = partManager.ContextStack.Get<CT_Marker>();
			if (marker == null)
				return;

			ST_Coordinate row;
			DrawingMLSpreadsheetDrawing.ReadRowOffElement(partManager, out row);
			marker.RowOff = row;
		}

		#endregion //RowOff

		#region RPr

		private static void LoadRPrElement(XmlPartManagerBase partManager)
		{
			FormattedStringElement formattedString = partManager.ContextStack.Get<FormattedStringElement>();
			if (formattedString == null)
				return;

			// The run starts at the current length of the accumulated text, because t elements
			// append in document order. If "Hello " is already loaded, the new run starts at index
			// 6.
			int floorStartIndex = 0;
			string unformattedString = formattedString.UnformattedString;
			if (unformattedString != null)
			{
				floorStartIndex = formattedString.UnformattedString.Length;
			}

			FormattedStringRun run = new FormattedStringRun(formattedString, floorStartIndex);
			formattedString.FormattingRuns.Add(run);

			// The run's font is pushed first, then a fresh ColorInfo, so the b, i, sz and color
			// callbacks for this rPr fill them. LoadRPrEndElement reads both back.
			partManager.ContextStack.Push(run.GetFontInternal(GetExcelDocumentManager(partManager).Workbook));

			ColorInfo colorInfo = new ColorInfo();
			partManager.ContextStack.Push(colorInfo);
		}

		/// <summary>
		/// Runs after the children of rPr have loaded, when the collected color and font settings
		/// are complete.
		/// </summary>
		private static void LoadRPrEndElement(XmlPartManagerBase partManager)
		{
			ColorInfo colorInfo = partManager.ContextStack.Get<ColorInfo>();
			WorkbookFontProxy font = partManager.ContextStack.Get<WorkbookFontProxy>();
			if (colorInfo == null || font == null)
				return;

			ObjectModelExcelDocumentManager manager = GetExcelDocumentManager(partManager);

			// A color that no child element set is left alone, so the font keeps whatever color it
			// resolves to by default.
			if (!colorInfo.IsDefault)
				font.ColorInfo = colorInfo.ResolveColorInfo(manager.LoadManager);

			// resolve the font in case any resolved information was not loaded in part
			font.SetFontFormatting(font.Element.ResolvedFontData(partManager.ContextStack.Get<IWorkbookFontDefaultsResolver>()));
		}

		#endregion //RPr

		#region Strike

		private static void LoadStrikeElement(XmlPartManagerBase partManager)
		{
			IWorkbookFont font = partManager.ContextStack.Get<IWorkbookFont>();
			if (font == null)
				return;

			bool isStrikeout;
			SpreadsheetMLMain.ReadStrikeElement(partManager, out isStrikeout);

			font.Strikeout = XlsxUtilities.ToExcelDefaultableBoolean(isStrikeout);
		}

		#endregion //Strike

		#region Sz

		private static void LoadSzElement(XmlPartManagerBase partManager)
		{
			IWorkbookFont font = partManager.ContextStack.Get<IWorkbookFont>();
			if (font == null)
				return;

			double height;
			SpreadsheetMLMain.ReadSzElement(partManager, out height);

			// The size is read in points and stored in twentieths of a point: 11 becomes 220 and
			// 10.5 becomes 210. The save side divides by 20.
			font.Height = Convert.ToInt32(height * 20.0);
		}

		#endregion //Sz

		#region T

		private static void LoadTElement(XmlPartManagerBase partManager)
		{
			StringElement stringElement = partManager.ContextStack.Get<StringElement>();
			if (stringElement == null)
				return;

			string text;
			SpreadsheetMLMain.ReadTElement(partManager, out text);

			// Text is appended, so several t elements, such as one per run, build up the whole
			// string. Concatenation treats a null current value as empty, and a null read value
			// leaves the string unchanged.
			stringElement.UnformattedString = text == null ? stringElement.UnformattedString : stringElement.UnformattedString + text;
		}

		#endregion //T

		#region To

		/// <summary>
		/// An end marker exists only for two-cell anchors; under any other anchor the element is
		/// ignored.
		/// </summary>
		private static void LoadToElement(XmlPartManagerBase partManager)
		{
			CT_TwoCellAnchor anchorElement = partManager.ContextStack.Get<CT_TwoCellAnchor>();
			if (anchorElement == null)
				return;

			CT_Marker to = new CT_Marker();
			anchorElement.To = to;
			// Pushed so that the following col, row and offset callbacks fill this marker rather
			// than the from marker.
			partManager.ContextStack.Push(to);
		}

		#endregion //To

		#region TwoCellAnchor

		private static void LoadTwoCellAnchorElement(XmlPartManagerBase partManager)
		{
			ST_EditAs editAs;
			// Unlike the worksheet anchor element, the edit mode here comes straight from the
			// element's attribute.
			DrawingMLSpreadsheetDrawing.ReadTwoCellAnchorElement(partManager, out editAs);
			partManager.ContextStack.Push(new CT_TwoCellAnchor() { EditAs = editAs });
		}

		#endregion //TwoCellAnchor

		#region U

		private static void LoadUElement(XmlPartManagerBase partManager)
		{
			IWorkbookFont font = partManager.ContextStack.Get<IWorkbookFont>();
			if (font == null)
				return;

			ST_UnderlineValues underline;
			SpreadsheetMLMain.ReadUElement(partManager, out underline);

			font.UnderlineStyle = XlsxUtilities.ToFontUnderlineStyle(underline);
		}

		#endregion //U

		#region V

		/// <summary>
		/// Converts the text of a v element according to the cell type found in context.
		/// </summary>
		public static object LoadVElementHelper(this XmlPartManagerBase partManager, short columnIndex)
		{
			string text;
			SpreadsheetMLMain.ReadVElement(partManager, out text);

			ObjectModelExcelDocumentManager manager = GetExcelDocumentManager(partManager);
			ST_CellType cellType = partManager.ContextStack.Get<ST_CellType>();

			switch (cellType)
			{
				case ST_CellType.b: // bool
					return ST_OnOff.ParseBool(text);

				case ST_CellType.d: // DateTime
					return DateTime.Parse(text);

				case ST_CellType.e: // error
					return FormulaParser.ParseError(text, CultureInfo.InvariantCulture);

				case ST_CellType.n: //double
					// A number cell without text yields null rather than zero.
					if (text == null)
						return null;

					// Common values are not parsed repeatedly.
					switch (text)
					{
						case "0":
							return KnownBoxes.Double_Zero;
						case "1":
							return KnownBoxes.Double_One;
						default:
							return ObjectModelCommonPartHelpers.DoubleValueCache.Get(text);
					}

				case ST_CellType.str: // string
                    // A string-typed cell with no text becomes an empty string, not null.
                    return text ?? string.Empty;

				case ST_CellType.s: //SharedString
					{
                        // Text that is missing, non-numeric or at or past the table's count yields
                        // null instead of a value.
                        if (text == null)
                            return null;

						int sharedStringIndex;
						if (false == int.TryParse(text, out sharedStringIndex))
							return null;

						// find the StringElemnet in the SharedStringTable by index
						WorkbookLoadManagerExcel2007 loadManager = manager.LoadManager;
						if (sharedStringIndex >= loadManager.SharedStringTable.Count)
							return null;

						StringElement stringElement = loadManager.SharedStringTable[sharedStringIndex];
						FormattedStringElement formattedStringElement = stringElement as FormattedStringElement;
						// Only strings with formatting runs are wrapped in a FormattedString.
						// Plain entries are returned as the shared StringElement itself rather
						// than as a string.
						if (formattedStringElement != null && formattedStringElement.HasFormatting)
							return new FormattedString(manager.Workbook, formattedStringElement);

						return stringElement;
					}

				default:
					// Any other cell type, such as inline strings, falls back to the raw text.
					return text ?? string.Empty;
			}
		}

		#endregion //V

		#region VertAlign

		private static void LoadVertAlignElement(XmlPartManagerBase partManager)
		{
			IWorkbookFont font = partManager.ContextStack.Get<IWorkbookFont>();
			if (font == null)
				return;

			ST_VerticalAlignRun superscriptSubscriptStyle;
			SpreadsheetMLMain.ReadVertAlignElement(partManager, out superscriptSubscriptStyle);

			font.SuperscriptSubscriptStyle = XlsxUtilities.ToFontSuperscriptSubscriptStyle(superscriptSubscriptStyle);
		}

		#endregion //VertAlign

		#region Scheme

		private static void LoadSchemeElement(XmlPartManagerBase partManager)
		{
			IWorkbookFont font = partManager.ContextStack.Get<IWorkbookFont>();
			if (font == null)
				return;

			ST_FontScheme scheme;
			SpreadsheetMLMain.ReadSchemeElement(partManager, out scheme);

			WorkbookLoadManagerExcel2007 workbookLoadManager = GetExcelDocumentManager(partManager).LoadManager;

			WorkbookLoadManagerExcel2007.FontCollection fontCollection = null;
			// Major and minor schemes replace the font name with the load manager's current font
			// for that scheme, overriding any name an earlier name element set. A scheme of none,
			// or a null current font, leaves the name as it is.
			switch (scheme)
			{
				case ST_FontScheme.major:
					fontCollection = workbookLoadManager.MajorFonts;
					break;

				case ST_FontScheme.minor:
					fontCollection = workbookLoadManager.MinorFonts;
					break;

				case ST_FontScheme.none:
					break;
			}

			if (fontCollection != null)
			{
				string currentName = fontCollection.GetCurrentFont();

				if (currentName != null)
					font.Name = currentName;
			}
		}

		#endregion //Scheme

		#endregion //LoadXyzElement methods


		#region RegisterXyzElementCallbacks methods

		#region DefinedNames

		/// <summary>
		/// Adds load callbacks for the definedNames container and its definedName children.
		/// </summary>
		public static void RegisterDefinedNamesElementCallbacks(XmlPartManagerBase partManager)
		{
			partManager.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/definedName", LoadDefinedNameElement, true);
			partManager.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/definedNames", LoadDefinedNamesElement, true);
		}

		#endregion //DefinedNames

		#region FontPropertyElements

		/// <summary>
		/// The font name element differs by context (name in fonts, rFont in runs), so its element
		/// name and reader are passed in. All other properties use the main namespace names.
		/// </summary>
		public static void RegisterFontPropertyElementCallbacks(XmlPartManagerBase partManager, string fontNameStrictElementName, ReadFontNameElementCallback readFontNameElement)
		{
			// B

			partManager.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/b", LoadBElement, true);

			// Color

			partManager.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/color", LoadColorElement, true);

			// Family

			partManager.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/family", LoadFamilyElement, true);

			// I

			partManager.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/i", LoadIElement, true);

			// FontName

			partManager.RegisterOnElementLoadedCallback(fontNameStrictElementName, (p) => LoadNameElement(p, readFontNameElement), true);

			// Strike

			partManager.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/strike", LoadStrikeElement, true);

			// Sz

			partManager.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/sz", LoadSzElement, true);

			// U

			partManager.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/u", LoadUElement, true);

			// VertAlign

			partManager.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/vertAlign", LoadVertAlignElement, true);

			// Scheme

			partManager.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/scheme", LoadSchemeElement, true);
		}

		#endregion //FontPropertyElements

		#region FormattedStringElement

		/// <summary>
		/// rPr gets two callbacks: the start pushes the run's font and color context, and the
		/// children-loaded callback resolves them once every property has been read.
		/// </summary>
		public static void RegisterFormattedStringElementCallbacks(XmlPartManagerBase partManager)
		{
			// R

			partManager.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/r", LoadRElement, true);

			// RPr

			partManager.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/rPr", LoadRPrElement, true);

			// RPr end element

			partManager.RegisterOnChildrenLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/rPr", LoadRPrEndElement, true);

			// T

			partManager.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/t", LoadTElement, true);

			// Font property elements

			RegisterFontPropertyElementCallbacks(partManager, "http://purl.oclc.org/ooxml/spreadsheetml/main/rFont", SpreadsheetMLMain.ReadRFontElement);
		}

		#endregion //FormattedStringElement

		#region ShapeAnchorElement

		/// <summary>
		/// Adds load callbacks for every anchor element and the markers, offsets and sizes nested
		/// in them.
		/// </summary>
		public static void RegisterShapeAnchorElementCallbacks(XmlPartManagerBase partManager)
		{
			// anchor (used for worksheet shapes)

			partManager.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/anchor", LoadAnchorElement, true);

			// absoluteAnchor

			partManager.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/spreadsheetDrawing/absoluteAnchor", LoadAbsoluteAnchorElement, true);

			// clientData

			partManager.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/spreadsheetDrawing/clientData", LoadClientDataElement, true);

			// col

			partManager.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/spreadsheetDrawing/col", LoadColElement, true);

			// colOff

			partManager.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/spreadsheetDrawing/colOff", LoadColOffElement, true);

			// ext

			partManager.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/spreadsheetDrawing/ext", LoadExtElement, true);

			// from

			partManager.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/spreadsheetDrawing/from", LoadFromElement, true);

			// oneCellAnchor

			partManager.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/spreadsheetDrawing/oneCellAnchor", LoadOneCellAnchorElement, true);

			// pos

			partManager.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/spreadsheetDrawing/pos", LoadPosElement, true);

			// row

			partManager.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/spreadsheetDrawing/row", LoadRowElement, true);

			// rowOff

			partManager.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/spreadsheetDrawing/rowOff", LoadRowOffElement, true);

			// to

			partManager.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/spreadsheetDrawing/to", LoadToElement, true);

			// twoCellAnchor

			partManager.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/spreadsheetDrawing/twoCellAnchor", LoadTwoCellAnchorElement, true);
		}

		#endregion //ShapeAnchorElement

		#endregion //RegisterXyzElementCallbacks methods


		#region SaveXyzElement methods

		#region DefinedName

		public static void SaveDefinedNamesElement(this XmlPartManagerBase partManager, WorkbookReferenceBase workbookReference)
		{
			// With no names at all nothing is written. Names whose formula is null or has no
			// tokens are skipped, so the container can still come out empty.
			if (workbookReference.NamedReferences.Count == 0)
				return;

			SpreadsheetMLMain.WriteDefinedNamesElement(partManager);

			// for each defined name, if there's data write the definedName child
			foreach (NamedReferenceBase namedReference in workbookReference.NamedReferences)
			{
				if (namedReference.FormulaInternal != null && 0 < namedReference.FormulaInternal.PostfixTokenList.Length)
					SaveDefinedNameElement(partManager, namedReference);
			}

			partManager.XmlWriteManager.WriteEndElement();
		}

		/// <summary>
		/// Workbook names carry scope and attributes. Any other NamedReferenceBase is written with
		/// its name only.
		/// </summary>
		private static void SaveDefinedNameElement(this XmlPartManagerBase partManager, NamedReferenceBase namedReferenceBase)
		{
			string definedName = namedReferenceBase.Name;

			NamedReference namedReference = namedReferenceBase as NamedReference;
			if (namedReference != null)
			{
				// Adds back the reserved prefix that LoadDefinedNameElement strips from built-in
				// names.
				if (namedReference.IsBuiltIn)
					definedName = "_xlnm." + definedName;

				uint? localSheetId = null;
				Worksheet sheet = namedReference.Scope as Worksheet;
				if (sheet != null)
					localSheetId = (uint)GetExcelDocumentManager(partManager).SaveManager.Sheets.IndexOf(sheet);

				string formula = null;
				if (namedReference.FormulaInternal != null)
					formula = GetExcelDocumentManager(partManager).SaveManager.GetSerializableFormula(namedReference.FormulaInternal);

				// Attributes that the model does not hold are written as null or false.
				SpreadsheetMLMain.WriteDefinedNameElement(partManager,
														  formula,
														  definedName,
														  namedReference.Comment,
													 /* requiresFunctionNamespace: */ null,
													 /* functionGroupId: */ null,
													 /* shortcutKey: */ null,
													 /* help: */ null,
														  localSheetId,
														  namedReference.Hidden,
														  namedReference.IsFunction,
													 /* statusBarText: */ false,
													 /* publish: */ false,
													 /* functionGroupIndex: */ null,
													 /* description: */ null,
													 /* vbProcedure: */ false,
													 /* xlm: */ false);
				partManager.XmlWriteManager.WriteEndElement();
			}
			else
			{
				// this is an external name because it has no methods for scope and attributes
				SpreadsheetMLMain.WriteDefinedNameElement(partManager, namedReferenceBase.Name, null, null);
				partManager.XmlWriteManager.WriteEndElement();
			}
		}

		#endregion //DefinedName

		#region SaveColorInfo

		/// <summary>
		/// Writes a color node depending on the model color. If colorInfo is null, it is skipped.
		/// </summary>
		public static void SaveColorInfo(XmlPartManagerBase partManager, WorkbookColorInfo colorInfo, ColorableItem item, Action<XmlPartManagerBase, bool?, uint?, ST_UnsignedIntHex?, uint?, double> saveMethod)
		{
			Workbook workbook = GetExcelDocumentManager(partManager).Workbook;

			bool? auto = null;
			uint? indexed = null;
			ST_UnsignedIntHex? rgb = null;
			uint? theme = null;
			double tint = 0.0;

			// Precedence is automatic, then explicit color, then theme color. System colors are
			// saved as a palette index and all other colors as ARGB.
			if (colorInfo.IsAutomatic)
			{
				auto = true;
			}
			else if (colorInfo.Color != null)
			{
				Color color = colorInfo.Color.Value;

				if (Utilities.ColorIsSystem(color))
					indexed = (uint)colorInfo.GetIndex(workbook, item);
				else
					rgb = new ST_UnsignedIntHex((uint)Utilities.ColorToArgb(color));
			}
			else if (colorInfo.ThemeColorType != null)
			{
				theme = (uint)colorInfo.ThemeColorType;
			}

			// The tint is passed in every case, including automatic, and is 0 when unset.
			if (colorInfo.Tint != null)
				tint = colorInfo.Tint.Value;

			// The save method opens the color element, and the next line closes it.
			saveMethod(partManager, auto, indexed, rgb, theme, tint);
			partManager.XmlWriteManager.WriteEndElement();
		}

		public static void SaveColorInfo(XmlPartManagerBase partManager, ColorInfo colorInfo, Action<XmlPartManagerBase, bool?, uint?, ST_UnsignedIntHex?, uint?, double> saveMethod)
		{
			// A null or default ColorInfo writes nothing, so no empty color element appears. Other
			// values are written raw, with no resolution.
			if (colorInfo == null || colorInfo.IsDefault)
				return;

			saveMethod(partManager, colorInfo.Auto, colorInfo.Indexed, colorInfo.RGB, colorInfo.Theme, colorInfo.Tint);
			partManager.XmlWriteManager.WriteEndElement();
		}

		#endregion //SaveColorInfo

		#region SaveFontElement

		public static void SaveFontElementHelper(XmlPartManagerBase partManager, IWorkbookFont font)
		{
            // Calls the extension overload, which supplies the font and name element writers.
            SaveFontElement(partManager, font);
		}

		public static void SaveFontElement(this XmlPartManagerBase partManager, IWorkbookFont font)
		{
            SaveFontElementHelper(partManager, font, SpreadsheetMLMain.WriteFontElement, SpreadsheetMLMain.WriteNameElement);
		}

		/// <summary>
		/// Children are written in a fixed order: name, family, b, i, strike, color, sz, u,
		/// vertAlign, scheme. That order must stay the same across the root element and the rPr
		/// variant.
		/// </summary>
		private static void SaveFontElementHelper(this XmlPartManagerBase partManager, IWorkbookFont font, Action<XmlPartManagerBase> writeRootElement, Action<XmlPartManagerBase, string> writeFontNameElement)
		{
			if (font == null)
				return;

			writeRootElement(partManager);

			// Swiss is the family used when the font has no name. A name replaces it with the
			// family derived from that name.
			FontFamilyInternal fontFamily = FontFamilyInternal.Swiss;

			// Name
			if (string.IsNullOrEmpty(font.Name) == false)
			{
                writeFontNameElement(partManager, font.Name);
				partManager.XmlWriteManager.WriteEndElement();

				fontFamily = Utilities.GetFontFamilyInternal(font.Name);
			}

			// Family
			if (fontFamily != default(FontFamilyInternal))
			{
				SpreadsheetMLMain.WriteFamilyElement(partManager, (int)fontFamily);
				partManager.XmlWriteManager.WriteEndElement();
			}

			// B
			if (font.Bold == ExcelDefaultableBoolean.True)
			{
				SpreadsheetMLMain.WriteBElement(partManager, true);
				partManager.XmlWriteManager.WriteEndElement();
			}

			// I
			if (font.Italic == ExcelDefaultableBoolean.True)
			{
				SpreadsheetMLMain.WriteIElement(partManager, true);
				partManager.XmlWriteManager.WriteEndElement();
			}

			// Strike
			if (font.Strikeout == ExcelDefaultableBoolean.True)
			{
				SpreadsheetMLMain.WriteStrikeElement(partManager, true);
				partManager.XmlWriteManager.WriteEndElement();
			}

			// Color
			if (font.ColorInfo != null)
				ObjectModelCommonPartHelpers.SaveColorInfo(partManager, font.ColorInfo, ColorableItem.CellFont, SpreadsheetMLMain.WriteColorElement);

			// Sz
			SpreadsheetMLMain.WriteSzElement(partManager, font.Height / 20.0);
			partManager.XmlWriteManager.WriteEndElement();

			// U
			if (font.UnderlineStyle != FontUnderlineStyle.None &&
				font.UnderlineStyle != FontUnderlineStyle.Default)
			{
				SpreadsheetMLMain.WriteUElement(partManager, XlsxUtilities.ToST_UnderlineValues(font.UnderlineStyle));
				partManager.XmlWriteManager.WriteEndElement();
			}

			// VertAlign
			if (font.SuperscriptSubscriptStyle != FontSuperscriptSubscriptStyle.None &&
				font.SuperscriptSubscriptStyle != FontSuperscriptSubscriptStyle.Default)
			{
				SpreadsheetMLMain.WriteVertAlignElement(partManager, XlsxUtilities.ToST_VerticalAlignRun(font.SuperscriptSubscriptStyle));
				partManager.XmlWriteManager.WriteEndElement();
			}

			ST_FontScheme scheme = ST_FontScheme.none;

			// The scheme is inferred from the name: Calibri is written as minor and Cambria as
			// major. Other names get no scheme element.
			if (font.Name == "Calibri")
				scheme = ST_FontScheme.minor;
			else if (font.Name == "Cambria")
				scheme = ST_FontScheme.major;

			if (scheme != ST_FontScheme.none)
			{
				SpreadsheetMLMain.WriteSchemeElement(partManager, scheme);
				partManager.XmlWriteManager.WriteEndElement();
			}

			// Closes the root element opened by writeRootElement.
			partManager.XmlWriteManager.WriteEndElement();
		}

		#endregion //SaveFontElement

		#region SaveFormattedStringElement

		public static void SaveFormattedStringElement(this XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, StringElement element, Action<XmlPartManagerBase> writeStartElement)
		{
			// The caller's delegate opens the container element, and the last line of this method
			// closes it.
			writeStartElement(partManager);

			string unformattedText = element.UnformattedString;
			FormattedStringElement formattedStringElement = element as FormattedStringElement;

			if (formattedStringElement != null && formattedStringElement.HasFormatting)
			{
				// write any text before the first run as its own run with no properties
				List<FormattingRunBase> runs = formattedStringElement.FormattingRuns;
				// Text before the first run gets its own t element with no properties. For "Hello
				// World" with the first run at 6, "Hello " is written plain before the runs.
				int firstRunStart = runs[0].FirstFormattedCharAbsolute;

				if (firstRunStart > 0)
				{
					SpreadsheetMLMain.WriteTElement(partManager, unformattedText.Substring(0, firstRunStart));
					partManager.XmlWriteManager.WriteEndElement();
				}

				// write runs
				for (int i = 0; i < runs.Count; i++)
                    SaveRElement(partManager, saveManager, (FormattedStringRun)runs[i]);
			}
			else
			{
				// A string without formatting runs is written as one t element.
				SpreadsheetMLMain.WriteTElement(partManager, unformattedText);
				partManager.XmlWriteManager.WriteEndElement();
			}

			partManager.XmlWriteManager.WriteEndElement();
		}

		#endregion //SaveFormattedStringElement

		#region SaveRElement

		private static void SaveRElement(this XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, FormattedStringRun run)
		{
			SpreadsheetMLMain.WriteRElement(partManager);

			// write the run properties if it is not the default font
			WorkbookFontProxy font = run.GetFontInternal(saveManager.Workbook);
			// Properties are written unless the run starts at 0 and uses save index 0. A null save
			// index counts as 0 in the first test and fails the range test, so no rPr is written
			// for it. An index at or past the font list's count is also skipped.
			if ((run.FirstFormattedCharAbsolute != 0 || font.SaveIndex.GetValueOrDefault() != 0) && font.SaveIndex < saveManager.Fonts.Count)
			{
                WorkbookFontData fontData = saveManager.Fonts[(int)font.SaveIndex.Value];
				SaveRPrElement(partManager, fontData);
			}

			// The t element holds only this run's own text.
			SpreadsheetMLMain.WriteTElement(partManager, run.UnformattedString);
			partManager.XmlWriteManager.WriteEndElement();

			partManager.XmlWriteManager.WriteEndElement();
		}

		/// <summary>
		/// Reuses the font writer with rPr as the root and rFont as the name element, so runs and
		/// fonts share one child order.
		/// </summary>
		public static void SaveRPrElement(this XmlPartManagerBase partManager, IWorkbookFont font)
		{
            SaveFontElementHelper(partManager, font, SpreadsheetMLMain.WriteRPrElement, SpreadsheetMLMain.WriteRFontElement);
		}

		#endregion //SaveRElement

		#endregion //SaveXyzElement methods

		#region ReadCT_ColorElementCallback

		/// <summary>
		/// The callback has the same shape as SpreadsheetMLMain.ReadColorElement, so the same
		/// loaders can take readers for other color elements.
		/// </summary>
		public delegate void ReadCT_ColorElementCallback(XmlPartManagerBase partManager, out bool? autoValue, out uint? indexedValue, out ST_UnsignedIntHex? rgbValue, out uint? themeValue, out double tintValue);

		#endregion //ReadCT_ColorElementCallback

		#region ReadFontNameElementCallback

		/// <summary>
		/// Lets LoadNameElement read either the name element or the rFont element.
		/// </summary>
		public delegate void ReadFontNameElementCallback(XmlPartManagerBase partManager, out string valValue);

		#endregion //ReadFontNameElementCallback

		#region DoubleValueCache

		/// <summary>
		/// A bounded map from number text to its boxed double. Repeated values skip parsing and
		/// share one box.
		/// </summary>
		class DoubleValueCache
		{
			/// <summary>
			/// Per-thread, so concurrent loads on other threads never share or lock the dictionary.
			/// </summary>
			[ThreadStatic]
			static DoubleValueCache _instance;

			readonly Dictionary<string, object> _cache = new Dictionary<string, object>();
			/// <summary>
			/// A ring of the last 512 distinct strings added; each entry matches a dictionary key.
			/// </summary>
			readonly string[] _cachedSources = new string[MaxCount];

			private const int MaxCount = 512;
			int _nextSourceIndex;

			public static object Get(string value)
			{
				// Created lazily, because a ThreadStatic field starts null on each thread.
				DoubleValueCache instance = _instance ?? (_instance = new DoubleValueCache());
				object item;

				if (false == instance._cache.TryGetValue(value, out item))
				{
					// When the ring wraps, the string in the reused slot is evicted from the
					// dictionary. The 513th distinct value removes the first.
					if (instance._cachedSources[instance._nextSourceIndex] != null)
						instance._cache.Remove(instance._cachedSources[instance._nextSourceIndex]);

					// The slot is claimed before parsing. If double.Parse throws, the string holds
					// the slot without a dictionary entry, and evicting it later removes nothing.
					instance._cachedSources[instance._nextSourceIndex] = value;
					instance._nextSourceIndex = (instance._nextSourceIndex + 1) % MaxCount;

					instance._cache[value] = item = double.Parse(value, CultureInfo.InvariantCulture);
				}
				
				return item;
			}
		}
		#endregion //DoubleValueCache
	}
}
