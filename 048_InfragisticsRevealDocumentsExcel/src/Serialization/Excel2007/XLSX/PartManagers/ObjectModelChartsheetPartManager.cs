/*
 * Reads and writes the XML of chartsheet parts, moving values between the part's elements and a
 * Chartsheet object. Loading is driven by callbacks that the constructor registers against element
 * names. Each static callback casts the part manager back to this type and calls an instance
 * method, which reads one element and updates the sheet held in _chartsheet; some of them push
 * print or display options onto the context stack for the child elements that follow. LoadCore
 * must run before any callback, because it finds the sheet from the active part's URI. SaveCore
 * creates the related image, drawing and VML parts in order, keeps their relationship ids, and
 * then writes the chartsheet element and its children in a fixed order.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
	using System;
	using System.Collections.Generic;
	using System.Linq;
	using Infragistics.Reveal.Documents.Core;
	using Infragistics.Reveal.Documents.Core.MsoCrypto;
	using Infragistics.Reveal.Documents.Core.Packaging;
	using Infragistics.Reveal.Documents.Excel;
	using Infragistics.Reveal.Documents.Excel.Charts;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers;

	// The ObjectModelChartsheetPartManager class is responsible
	// for loading and saving the data in chartsheet parts in
	// the object model.
	internal sealed class ObjectModelChartsheetPartManager : ChartsheetPartManager
	{
		/// <summary>
		/// The one shared instance; the constructor is private. Because per-sheet state lives in
		/// the fields below, each load or save overwrites what the previous sheet left there.
		/// </summary>
		public static readonly ObjectModelChartsheetPartManager Instance = new ObjectModelChartsheetPartManager();

		/// <summary>
		/// Replaced on every save by PopulateLegacyShapeAndControlCollections, along with the
		/// legacy shape list below.
		/// </summary>
		private List<UnknownShape> _controlShapesInCurrentWorksheet;
		private WorkbookFormat _currentFormatDuringSave;
		/// <summary>
		/// Shapes sent to a VML drawing part; SaveCore creates that part only when this list is
		/// non-empty.
		/// </summary>
		private List<WorksheetShape> _legacyShapesInCurrentWorksheet;

		/// <summary>
		/// The sheet being loaded or saved, set by LoadCore or SaveCore. Every Load and Save
		/// handler reads it, so they depend on one of those methods having run first.
		/// </summary>
		private Chartsheet _chartsheet;

		#region Constructor

		private ObjectModelChartsheetPartManager()
		{
			// The headerFooter, oddHeader, oddFooter, pageMargins and pageSetup elements reuse the
			// worksheet manager's handlers. They work on the print options that
			// LoadChartsheetElement or LoadCustomSheetViewElement push onto the context stack.
			this.RegisterOnElementLoadedCallback(
				"http://purl.oclc.org/ooxml/spreadsheetml/main/chartsheet",
				LoadChartsheetElement,
				true);

			// The children-loaded callback runs after every child of the chartsheet has been read,
			// so shapes attached by the drawing element already exist when it runs.
			this.RegisterOnChildrenLoadedCallback(
				"http://purl.oclc.org/ooxml/spreadsheetml/main/chartsheet",
				LoadChartsheetEndElement,
				true);

			this.RegisterOnElementLoadedCallback(
				"http://purl.oclc.org/ooxml/spreadsheetml/main/customSheetView",
				LoadCustomSheetViewElement,
				true);

			this.RegisterOnElementLoadedCallback(
				"http://purl.oclc.org/ooxml/spreadsheetml/main/customSheetViews",
				LoadCustomSheetViewsElement,
				true);

			this.RegisterOnElementLoadedCallback(
				"http://purl.oclc.org/ooxml/spreadsheetml/main/drawing",
				LoadDrawingElement,
				true);

			this.RegisterOnElementLoadedCallback(
				"http://purl.oclc.org/ooxml/spreadsheetml/main/headerFooter",
				ObjectModelWorksheetPartManager.LoadHeaderFooterElement,
				true);

			this.RegisterOnElementLoadedCallback(
				"http://purl.oclc.org/ooxml/spreadsheetml/main/oddFooter",
				ObjectModelWorksheetPartManager.LoadOddFooterElement,
				true);

			this.RegisterOnElementLoadedCallback(
				"http://purl.oclc.org/ooxml/spreadsheetml/main/oddHeader",
				ObjectModelWorksheetPartManager.LoadOddHeaderElement,
				true);

			this.RegisterOnElementLoadedCallback(
				"http://purl.oclc.org/ooxml/spreadsheetml/main/pageMargins",
				ObjectModelWorksheetPartManager.LoadPageMarginsElement,
				true);

			this.RegisterOnElementLoadedCallback(
				"http://purl.oclc.org/ooxml/spreadsheetml/main/pageSetup",
				ObjectModelWorksheetPartManager.LoadPageSetupElement,
				true);

			this.RegisterOnElementLoadedCallback(
				"http://purl.oclc.org/ooxml/spreadsheetml/main/picture",
				LoadPictureElement,
				true);

			this.RegisterOnElementLoadedCallback(
				"http://purl.oclc.org/ooxml/spreadsheetml/main/sheetPr",
				LoadSheetPrElement,
				true);

			this.RegisterOnElementLoadedCallback(
				"http://purl.oclc.org/ooxml/spreadsheetml/main/sheetProtection",
				LoadSheetProtectionElement,
				true);

			this.RegisterOnElementLoadedCallback(
				"http://purl.oclc.org/ooxml/spreadsheetml/main/sheetView",
				LoadSheetViewElement,
				true);

			this.RegisterOnElementLoadedCallback(
				"http://purl.oclc.org/ooxml/spreadsheetml/main/sheetViews",
				LoadSheetViewsElement,
				true);

			this.RegisterOnElementLoadedCallback(
				"http://purl.oclc.org/ooxml/spreadsheetml/main/tabColor",
				LoadTabColorElement,
				true);
		}

		#endregion // Constructor

		#region Base class overrides

		#region LoadCore

		protected override WorkItem<object> LoadCore()
		{
			var manager = this.ExcelDocumentManager;
			var partName = manager.ActivePart.Uri.ToString();
			// The sheet was registered under its part URI string before this part loads. The cast
			// fails if that entry is not a Chartsheet.
			_chartsheet = (Chartsheet)manager.LoadManager.GetSheet(partName);

			// With no matching sheet, the base load is skipped and none of the element callbacks
			// run.
			if (_chartsheet == null)
				return null;

			return base.LoadCore();
		}

		#endregion // LoadCore

		#region SaveCore

		protected override WorkItem SaveCore(object context)
		{
			// Any context that is not a Chartsheet makes the save produce nothing.
			var sheet = context as Chartsheet;

			if (sheet == null)
				return null;

			_chartsheet = sheet;
			_currentFormatDuringSave = _chartsheet.Workbook.CurrentFormat;

			var manager = this.ExcelDocumentManager;
			var saveManager = manager.SaveManager;
			var cache = saveManager.GetSheetSerializationCache(sheet);
			this.PopulateLegacyShapeAndControlCollections(sheet, cache);

			// Need to check for resolved shapes.
			bool currentWorksheetHasShapes = false;
			// A shape counts only if the save manager resolves it to a non-null shape. The loop
			// stops at the first one, since a single shape is enough to need a drawing part.
			for (int i = 0; i < sheet.ShapesInternal.Count; i++)
			{
				var shape = saveManager.GetResolvedShape(sheet.ShapesInternal[i]);
				if (shape != null)
				{
					currentWorksheetHasShapes = true;
					break;
				}
			}

			var relationships = new SheetRelationships();
			// The background is converted in its preferred format here, so the image part and the
			// later picture element agree on that format.
			var imageBackground = sheet.ImageBackground == null
									? null
									: sheet.ImageBackground.ToImage(sheet.PreferredImageBackgroundFormat);

			// The steps run in order: background image, drawing, VML shapes, then VML
			// header/footer images, and only then the chartsheet element. Each step fills a
			// relationship id that SaveChartsheetElement writes out. For example, a sheet with no
			// background and no shapes skips every part creation and writes the element with all
			// ids still null.
			return
				Async.If(imageBackground != null,
					() => manager.CreateImagePart(imageBackground, sheet.PreferredImageBackgroundFormat)
								 .Then(t => cache.ImageBackgroundId = t.GetResult().Item2))
				.Then(() => Async.If(currentWorksheetHasShapes, () => this.DocumentManager.CreatePart(
					ObjectModelDrawingPartManager.Instance, sheet)
					.Then(t => relationships.DrawingRelationshipId = t.GetResult().Item2)))
				.Then(() => Async.If(_legacyShapesInCurrentWorksheet.Count > 0, () =>
					{
						return this.DocumentManager.CreatePart(
							ObjectModelVmlDrawingPartManager.Instance,
							_legacyShapesInCurrentWorksheet)
							.Then(t => relationships.LegacyDrawingRelationshipId = t.GetResult().Item2);
					}))
				.Then(() => Async.If(sheet.LegacyDrawingHFInfo != null, () =>
					{
						return this.DocumentManager.CreatePart(
							ObjectModelVmlDrawingPartManager.Instance,
							sheet.LegacyDrawingHFInfo)
							.Then(t => relationships.LegacyDrawingHFRelationshipId = t.GetResult().Item2);
					}))
				.Then(() =>
					{
						return this.SaveChartsheetElement(saveManager, relationships);
					});
		}

		#endregion // SaveCore

		#region ShouldLoadChildren

		public override bool ShouldLoadChildren(string strictElementName)
		{
			// The ext element is read completely by ReadExtElement. Returning false stops the base
			// from walking its children a second time. The culture name it returns is not used.
			if (strictElementName == "http://purl.oclc.org/ooxml/spreadsheetml/main/ext")
			{
				string cultureName;
				SpreadsheetMLMain.ReadExtElement(this, out cultureName);
				return false;
			}

			return base.ShouldLoadChildren(strictElementName);
		}

		#endregion // ShouldLoadChildren

		#endregion // Base class overrides

		/// <summary>
		/// Hides the base property to expose the derived manager type. The cast fails if the
		/// document manager is of another type.
		/// </summary>
		public new ObjectModelExcelDocumentManager ExcelDocumentManager
		{
			get { return GetExcelDocumentManager(this); }
		}

		private static ObjectModelExcelDocumentManager GetExcelDocumentManager(XmlPartManagerBase partManager)
		{
			return (ObjectModelExcelDocumentManager)partManager.DocumentManager;
		}

		#region Load

		private static void LoadChartsheetElement(XmlPartManagerBase partManager)
		{
			((ObjectModelChartsheetPartManager)partManager).LoadChartsheetElement();
		}

		private void LoadChartsheetElement()
		{
			// The sheet's print options go on the context stack so that the page margin, setup and
			// header/footer handlers registered in the constructor have something to work on.
			this.ContextStack.Push(_chartsheet.PrintOptionsBase);
		}

		private static void LoadChartsheetEndElement(XmlPartManagerBase partManager)
		{
			((ObjectModelChartsheetPartManager)partManager).LoadChartsheetEndElement();
		}

		private void LoadChartsheetEndElement()
		{
			// Runs only after all children have loaded, so it sees every shape attached by
			// LoadDrawingElement.
			_chartsheet.ShapesInternal.RemoveInvalidShapes();
		}

		private static void LoadCustomSheetViewElement(XmlPartManagerBase partManager)
		{
			((ObjectModelChartsheetPartManager)partManager).LoadCustomSheetViewElement();
		}

		private void LoadCustomSheetViewElement()
		{
			ST_Guid id;
			uint scale;
			ST_SheetState state;
			bool showRuler;
			// The showRuler value read here is stored in SizeWithWindow further down.
			SpreadsheetMLMain.ReadCustomChartSheetViewElement(this, out id, out scale, out state, out showRuler);

			var manager = this.ExcelDocumentManager;
			var workbook = manager.Workbook;
			var views = workbook.CustomViews;
			// The view is looked up by its GUID. An element whose id matches no custom view in the
			// workbook is ignored completely.
			var view = views[id];

			if (view == null)
				return;

			var printOptions = (PrintOptionsBase)view.GetSheetPrintOptions(_chartsheet, true);

			// Print options are pushed before display options are checked. If the display options
			// turn out to be null, the print options still stay on the stack for the child
			// elements.
			if (printOptions != null)
				this.ContextStack.Push(printOptions);

			var displayOptions = (CustomViewChartDisplayOptions)view.GetSheetDisplayOptions(_chartsheet, true);
			if (displayOptions == null)
				return;

			this.ContextStack.Push(displayOptions);

			displayOptions.Magnification = (int)scale;
			displayOptions.Visibility = state.ToWorksheetVisibility();
			displayOptions.SizeWithWindow = showRuler;
		}

		private static void LoadCustomSheetViewsElement(XmlPartManagerBase partManager)
		{
			// Do nothing.
		}

		private static void LoadDrawingElement(XmlPartManagerBase partManager)
		{
			((ObjectModelChartsheetPartManager)partManager).LoadDrawingElement();
		}

		private void LoadDrawingElement()
		{
			string rId;
			SpreadsheetMLMain.ReadDrawingElement(this, out rId);

			var manager = this.ExcelDocumentManager;
			var loadManager = manager.LoadManager;

			// The drawing relationship resolves to a part path. Shapes loaded earlier from that
			// drawing part are stored under the same path string, so the lookup only succeeds if
			// both use the original, unnormalized string.
			var targetPartPath = manager.GetRelationshipFromActivePart(rId)
										.GetTargetPartPath()
										.OriginalString;
			List<WorksheetShape> shapes;
			if (loadManager.RootLevelShapesByDrawingPartName.TryGetValue(targetPartPath, out shapes))
			{
				foreach (var shape in shapes)
					loadManager.AttachRootLevelShapeToWorksheet(_chartsheet, shape);
			}
		}

		private static void LoadPictureElement(XmlPartManagerBase partManager)
		{
			((ObjectModelChartsheetPartManager)partManager).LoadPictureElement();
		}

		private void LoadPictureElement()
		{
			string rId;
			SpreadsheetMLMain.ReadPictureElement(this, out rId);

			// A relationship that does not yield ImageData leaves the background unchanged.
			// Otherwise the bitmap and its preferred format are both kept so that a save can write
			// the image back in that format.
			var imageData = this.ExcelDocumentManager.GetRelationshipDataFromActivePart(rId) as ImageData;
			if (imageData != null)
			{
				var imageHolder = imageData.GetImageHolder();
				_chartsheet.ImageBackground = imageHolder.ToBitmap();
				_chartsheet.PreferredImageBackgroundFormat = imageHolder.PreferredFormat;
			}
		}

		private static void LoadSheetPrElement(XmlPartManagerBase partManager)
		{
			((ObjectModelChartsheetPartManager)partManager).LoadSheetPrElement();
		}

		private void LoadSheetPrElement()
		{
			bool published;
			string codeName;
			// Only the code name is kept; the published flag is read and then dropped.
			SpreadsheetMLMain.ReadChartsheetPrElement(this, out published, out codeName);
			_chartsheet.VBAObjectName = codeName;
		}

		private static void LoadSheetViewElement(XmlPartManagerBase partManager)
		{
			((ObjectModelChartsheetPartManager)partManager).LoadSheetViewElement();
		}

		private void LoadSheetViewElement()
		{
			uint windowProtection;
			bool tabSelected;
			uint magnification;
			bool showRuler;

			SpreadsheetMLMain.ReadChartsheetViewElement(this, out windowProtection, out tabSelected, out magnification, out showRuler);

			var displayOptions = _chartsheet.DisplayOptions;

			// Display options are pushed before the check below. Children of a repeated sheetView
			// therefore still have a context, even though that view's own values are ignored.
			this.ContextStack.Push(displayOptions);

			// Ignore sheet view if one is already set.
			if (_chartsheet.HasLoadedSheetView)
				return;

			_chartsheet.HasLoadedSheetView = true;
			_chartsheet.IsTabSelected = tabSelected;

			int value = (int)magnification;
			// Magnification is passed through EnsureMagnificationIsValid before it is stored. The
			// window protection value is read but not used.
			Utilities.EnsureMagnificationIsValid(ref value);
			displayOptions.Magnification = value;

			displayOptions.SizeWithWindow = showRuler;
		}

		private static void LoadSheetViewsElement(XmlPartManagerBase partManager)
		{
			// Do nothing.
		}

		private static void LoadSheetProtectionElement(XmlPartManagerBase partManager)
		{
			((ObjectModelChartsheetPartManager)partManager).LoadSheetProtectionElement();
		}

		private void LoadSheetProtectionElement()
		{
			ProtectionValidationInfo validationInfo = null;

			bool allowEditObjects, allowEditContents;
			// The strict form carries an algorithm name with a base64 hash, salt and spin count.
			// The other form carries a 16-bit hash.
			if (SpreadsheetMLMain.ShouldReadStrictSheetProtectionElement(this))
			{
				string algorithmName;
				string hashValue, salt;
				uint? spinCount;
				SpreadsheetMLMain.ReadChartSheetProtectionElement(this, out algorithmName, out hashValue, out salt, out spinCount, out allowEditObjects, out allowEditContents);
				// Validation info is created only when hash, salt and spin count are all present;
				// the algorithm name may still be null.
				if (hashValue != null && salt != null && spinCount != null)
				{
					validationInfo = ProtectionValidationInfo.Create(
						algorithmName,
						Convert.FromBase64String(hashValue),
						Convert.FromBase64String(salt),
						(uint)spinCount);
				}
			}
			else
			{
				ST_UnsignedShortHex? hashValue;
				SpreadsheetMLMain.ReadChartSheetProtectionElement(this, out hashValue, out allowEditObjects, out allowEditContents);
				if (hashValue != null)
					validationInfo = ProtectionValidationInfo.Create(hashValue.Value.ToUnsignedShort());
			}

			var protection = _chartsheet.Protection;
			// The file's flags mean "protected", so the Allow properties are their negation. For
			// example, objects=true and contents=false give AllowEditObjects=false,
			// AllowEditContents=true and IsProtected=true.
			protection.AllowEditObjects = !allowEditObjects;
			protection.AllowEditContents = !allowEditContents;
			// The password is kept as pending validation info rather than being checked here.
			protection.PasswordInfo.PendingValidationInfo = validationInfo;
			protection.PasswordInfo.InitializeIsProtected(allowEditObjects || allowEditContents);
		}

		private static void LoadTabColorElement(XmlPartManagerBase partManager)
		{
			((ObjectModelChartsheetPartManager)partManager).LoadTabColorElement();
		}

		private void LoadTabColorElement()
		{
			_chartsheet.TabColorInfo = ObjectModelCommonPartHelpers.LoadColorInfo(
				this,
				SpreadsheetMLMain.ReadTabColorElement);
		}

		#endregion // Load

		#region Save

		/// <summary>
		/// Gathers the list of shapes that are can be persisted to a VML drawing file
		/// </summary>
		/// <param name="sheet"></param>
		public void PopulateLegacyShapeAndControlCollections(Chartsheet sheet, SheetSerializationCache cache)
		{
			// New lists on every call, so shapes from a previously saved sheet never carry over.
			_controlShapesInCurrentWorksheet = new List<UnknownShape>();
			_legacyShapesInCurrentWorksheet = new List<WorksheetShape>();

			// Populate the shape lists.
			ObjectModelWorksheetPartManager.PopulateLegacyShapeAndControlCollections(
				sheet.ShapesInternal,
				_controlShapesInCurrentWorksheet,
				_legacyShapesInCurrentWorksheet);
		}

		private WorkItem SaveChartsheetElement(
			WorkbookSaveManagerExcel2007 saveManager, SheetRelationships relationships)
		{
			var workbook = saveManager.Workbook;
			var printOptions = _chartsheet.PrintOptions;
			var cache = saveManager.GetSheetSerializationCache(_chartsheet);

			// Opens the chartsheet element. The children below must follow in this order to keep
			// the element's schema order.
			SpreadsheetMLMain.WriteChartsheetElement(this);

			// The VML namespace is declared only when a legacy drawing or header/footer VML
			// relationship exists.
			if (relationships.LegacyDrawingRelationshipId != null ||
				relationships.LegacyDrawingHFRelationshipId != null)
			{
				XmlWriteManager.WriteNamespaceDeclaration(VmlNamespace.Instance, false);
			}

			this.SaveSheetPrElement();
			this.SaveSheetViewsElement();
			this.SaveSheetProtectionElement();
			this.SaveCustomSheetViewsElement();
			ObjectModelWorksheetPartManager.SavePageMarginsElement(this, printOptions);
			this.SavePageSetupElement(printOptions);
			ObjectModelWorksheetPartManager.SaveHeaderFooterElement(this, printOptions);
			ObjectModelWorksheetPartManager.SaveDrawingElement(this, relationships.DrawingRelationshipId);
			ObjectModelWorksheetPartManager.SaveLegacyDrawingElement(this, relationships.LegacyDrawingRelationshipId);
			ObjectModelWorksheetPartManager.SaveLegacyDrawingHFElement(this, relationships.LegacyDrawingHFRelationshipId);
			ObjectModelWorksheetPartManager.SavePictureElement(this, saveManager, cache);

			// No further asynchronous work is needed after writing, so the chain ends with null.
			return null;
		}

		private void SavePageSetupElement(ChartsheetPrintOptions printOptions)
		{
			// Page setup is written only when the print options say it needs to be serialized.
			if (!printOptions.ShouldSerializePageSetupInfo())
				return;

			string printerSettingsRelationshipId = null;
			if (printOptions.PrinterSettings != null)
			{
				// The printer settings part is created and waited on at once with GetResult,
				// because its relationship id has to appear in the element's attributes.
				var relationship = this.DocumentManager.CreatePart(
					ObjectModelPrinterSettingsPartManager.Instance,	printOptions.PrinterSettings).GetResult();

				if (relationship != null)
					printerSettingsRelationshipId = relationship.Item2;
			}

			// Several arguments are fixed constants rather than print option values. The paper
			// size enum is cast through int to uint.
			SpreadsheetMLMain.WritePageSetupElement(
				this,
				(uint)(int)printOptions.PaperSize,
				null,
				null,
				100u,
				(uint)printOptions.StartPageNumber,
				1u,
				1u,
				ST_PageOrder.DownThenOver,
				printOptions.Orientation.ToST_Orientation(),
				true,
				printOptions.PrintInBlackAndWhite,
				printOptions.DraftQuality,
				printOptions.PrintNotes.ToST_CellComments(),
				printOptions.PageNumbering == PageNumbering.UseStartPageNumber,
				printOptions.PrintErrors.ToST_PrintError(),
				(uint)printOptions.Resolution,
				(uint)printOptions.VerticalResolution,
				(uint)printOptions.NumberOfCopies,
				printerSettingsRelationshipId);

			// Closes the element opened by WritePageSetupElement.
			XmlWriteManager.WriteEndElement();
		}

		private void SaveCustomSheetViewElement(CustomView customView)
		{
			// Custom views that have no display options for this sheet write nothing.
			var displayOptions = (ChartsheetDisplayOptionsBase)customView.GetSheetDisplayOptions(_chartsheet, false);
			if (displayOptions == null)
				return;

			SpreadsheetMLMain.WriteCustomChartSheetViewElement(
				this,
				customView.Id,
				(uint)displayOptions.Magnification,
				displayOptions.Visibility.ToST_SheetState(),
				displayOptions.SizeWithWindow);

			// The print elements sit inside the customSheetView element. They are written only
			// when the view saves print options and actually has them for this sheet.
			if (customView.SavePrintOptions)
			{
				var printOptions = customView.GetSheetPrintOptions(_chartsheet, false);
				if (printOptions != null)
				{
					ObjectModelWorksheetPartManager.SavePageMarginsElement(this, printOptions);
					ObjectModelWorksheetPartManager.SavePageSetupElement(this, printOptions);
					ObjectModelWorksheetPartManager.SaveHeaderFooterElement(this, printOptions);
				}
			}

			XmlWriteManager.WriteEndElement();
		}

		private void SaveCustomSheetViewsElement()
		{
			var workbook = this.ExcelDocumentManager.Workbook;
			if (!workbook.HasCustomViews)
				return;

			// The customSheetViews wrapper is written only if at least one view has display
			// options for this sheet, so no empty wrapper is produced.
			if (!workbook.CustomViews.Any(v => v.GetSheetDisplayOptions(_chartsheet, false) != null))
				return;

			SpreadsheetMLMain.WriteCustomSheetViewsElement(this);
			workbook.CustomViews.ForEach(this.SaveCustomSheetViewElement);
			XmlWriteManager.WriteEndElement();
		}

		private void SaveSheetPrElement()
		{
			string codeName = null;
			// The code name is written only when the workbook carries VBA data; otherwise null is
			// passed.
			if (_chartsheet.Workbook.VBAData2007 != null)
				codeName = _chartsheet.VBAObjectName;

			SpreadsheetMLMain.WriteSheetPrElement(
				this,
				false,
				false,
				null,
				false,
				false,
				true,
				codeName,
				false,
				true);

			// The tab color is a child of sheetPr, so it must be written before the end element.
			this.SaveTabColorElement();

			XmlWriteManager.WriteEndElement();
		}

		private void SaveSheetProtectionElement()
		{
			var protection = _chartsheet.Protection;

			bool useTransitionalElement = base.DocumentManager.Conformance == ST_ConformanceClass.Transitional;
			if (useTransitionalElement)
			{
				var xorValue = protection.PasswordInfo.GetXorPasswordValue();
				// In Transitional conformance, a zero XOR value switches to the strict form. A
				// null value does not, because (int?)null == 0 is false, so the transitional
				// element is written with no hash.
				if ((int?)xorValue == 0)
					useTransitionalElement = false;
			}

			if (!useTransitionalElement)
			{
				string algorithmName;
				byte[] hashValue, salt;
				uint? spinCount;
				protection.PasswordInfo.GetStrictPasswordValue(out algorithmName, out hashValue, out salt, out spinCount);

				SpreadsheetMLMain.WriteChartSheetProtectionElement(
					this,
					algorithmName,
					hashValue != null ? Convert.ToBase64String(hashValue) : null,
					salt != null ? Convert.ToBase64String(salt) : null,
					spinCount,
					!protection.AllowEditObjects,
					!protection.AllowEditContents);
			}
			else
			{
				var xorValue = protection.PasswordInfo.GetXorPasswordValue();
				ST_UnsignedShortHex? value = xorValue != null ? (ST_UnsignedShortHex?)new ST_UnsignedShortHex(xorValue.Value) : null;

				SpreadsheetMLMain.WriteChartSheetProtectionElement(
					this,
					value,
					!protection.AllowEditObjects,
					!protection.AllowEditContents);
			}

			XmlWriteManager.WriteEndElement();
		}

		private void SaveSheetViewElement()
		{
			var workbook = this.ExcelDocumentManager.Workbook;
			var displayOptions = _chartsheet.DisplayOptions;
			// The tab is written as selected if it is the workbook's selected sheet or was
			// selected when loaded. Window protection is always written as 0.
			SpreadsheetMLMain.WriteChartsheetViewElement(
				this,
				0u,
				workbook.WindowOptions.SelectedSheet == _chartsheet || _chartsheet.IsTabSelected,
				(uint)displayOptions.Magnification,
				displayOptions.SizeWithWindow);

			XmlWriteManager.WriteEndElement();
		}

		private void SaveSheetViewsElement()
		{
			// Exactly one sheetView is written inside sheetViews.
			SpreadsheetMLMain.WriteSheetViewsElement(this);
			this.SaveSheetViewElement();
			XmlWriteManager.WriteEndElement();
		}

		private void SaveTabColorElement()
		{
			// Without tab color info, no tabColor element is written.
			if (_chartsheet.TabColorInfo == null)
				return;

			ObjectModelCommonPartHelpers.SaveColorInfo(
				this,
				_chartsheet.TabColorInfo,
				ColorableItem.WorksheetTab,
				SpreadsheetMLMain.WriteTabColorElement);
		}

		#endregion // Save
	}
}
