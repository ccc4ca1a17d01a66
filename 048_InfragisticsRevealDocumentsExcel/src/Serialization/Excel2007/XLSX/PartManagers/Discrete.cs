/*
 * Reads and writes a spreadsheet package's theme, theme-manager and VBA project parts against the
 * workbook object model. While a theme part loads, element callbacks push either a color slot or a
 * font collection onto the part manager's context stack. The color and font elements that follow
 * look that context up to fill the workbook's theme colors and its major and minor fonts. The raw
 * theme bytes are also cached on the workbook while reading. Saving writes those bytes back, or
 * the embedded default theme if nothing was cached, swapping the DrawingML namespace when
 * conformance differs. VBA project bytes are stored whole on load and written back as stored.
 */
using System;
using System.IO;
using System.Linq;
using System.Text;
using System.Xml;
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007;


namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
	#region ObjectModelThemeManagerPartManager class

	/// <summary>
	/// Handles the theme-manager part: on save it writes the theme manager element, then has the
	/// document manager create the theme part through
	/// ObjectModelThemePartManager.ThemeManagerInstance.
	/// </summary>
	internal sealed class ObjectModelThemeManagerPartManager : Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.ThemeManagerPartManager
	{
		#region Constructors

		/// <summary>
		/// Private, so the static Instance is the only object created; the constructor binds the
		/// theme manager element to LoadThemeManagerElement.
		/// </summary>
		private ObjectModelThemeManagerPartManager() : base()
		{
			this.RegisterOnElementLoadedCallback(Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLMain.ThemeManager, LoadThemeManagerElement, isOverride: true);
		}

		#endregion //Constructors

		#region Base Class Overrides

		/// <summary>
		/// Reports unsupported content unless the unknown structure's root element has the Office
		/// extensions is-supported attribute set to true. A value that ST_OnOff.ParseBool reads as
		/// false sets the flag, as does a missing attribute; only a true value leaves the document
		/// manager untouched.
		/// </summary>
		public override void OnUnknownStructureLoaded(Infragistics.Reveal.Documents.OfficeOpenXml.Core.UnknownStructure unknownStructure)
		{
			var unsupportedFlag = unknownStructure.RootElement.Attributes.FirstOrDefault(v =>
			{
				// Names are compared in the strict qualified form resolved through the document
				// manager, not as the raw attribute name.
				Infragistics.Reveal.Documents.OfficeOpenXml.Core.QualifiedNameInfo qualifiedName = v.AttributeName;
				return (qualifiedName.GetStrictQualifiedName(this.DocumentManager) == Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.OfficeExtensions.IsSupportedAttributeName);
			});

			bool unsupportedFocusDetected = false;
			// A null Value means no matching attribute was found, which is reported just like an
			// explicit false.
			if (unsupportedFlag.Value != null)
			{
				if (!Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(unsupportedFlag.Value))
					unsupportedFocusDetected = true;
			}
			else
			{
				unsupportedFocusDetected = true;
			}

			if (unsupportedFocusDetected)
				this.DocumentManager.OnUnsupportedContentDetected();
		}

		#region SaveCore

		/// <summary>
		/// The end element is written first so this part's XML is complete before CreatePart hands
		/// off to ThemeManagerInstance; the work item returned is the one CreatePart gives back.
		/// </summary>
		protected override Infragistics.Reveal.Documents.Core.WorkItem SaveCore(object context)
		{
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLMain.WriteThemeManagerElement(this);
			this.XmlWriteManager.WriteEndElement();

			var documentManager = this.DocumentManager;
			return documentManager.CreatePart(	ObjectModelThemePartManager.ThemeManagerInstance,
												context: null, id: null);
		}

		#endregion //SaveCore

		#endregion //Base Class Overrides

		#region Methods

		#region LoadThemeManagerElement

		/// <summary>
		/// Bound to the theme manager element in the constructor; the empty body makes no
		/// object-model changes for that element.
		/// </summary>
		private static void LoadThemeManagerElement(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
		}

		#endregion //LoadThemeManagerElement

		#endregion //Methods

		#region Properties

		#region Instance

		public static readonly ObjectModelThemeManagerPartManager Instance = new ObjectModelThemeManagerPartManager();

		#endregion //Instance	

		#endregion //Properties
	}

	#endregion //ObjectModelThemeManagerPartManager class

	#region ObjectModelThemePartManager class

	/// <summary>
	/// Loads theme colors and fonts into the workbook and writes the theme part from cached or
	/// default bytes. Two instances exist, differing only in the isForThemeManager flag passed to
	/// the base constructor.
	/// </summary>
	internal sealed class ObjectModelThemePartManager : Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.ThemePartManager
	{
		#region Constructors

		private ObjectModelThemePartManager(bool isForThemeManager)
			: base(isForThemeManager)
		{
			// Each accent, dark, light and hyperlink handler only pushes a WorkbookThemeColorType;
			// the srgbClr or sysClr handler inside that element reads it back from the context
			// stack to pick the slot to fill.
			this.RegisterOnElementLoadedCallback(Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLMain.Accent1, LoadAccent1Element, isOverride: true);
			this.RegisterOnElementLoadedCallback(Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLMain.Accent2, LoadAccent2Element, isOverride: true);
			this.RegisterOnElementLoadedCallback(Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLMain.Accent3, LoadAccent3Element, isOverride: true);
			this.RegisterOnElementLoadedCallback(Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLMain.Accent4, LoadAccent4Element, isOverride: true);
			this.RegisterOnElementLoadedCallback(Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLMain.Accent5, LoadAccent5Element, isOverride: true);
			this.RegisterOnElementLoadedCallback(Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLMain.Accent6, LoadAccent6Element, isOverride: true);
			this.RegisterOnElementLoadedCallback(Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLMain.ClrScheme, LoadClrSchemeElement, isOverride: true);
			this.RegisterOnElementLoadedCallback(Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLMain.Dk1, LoadDk1Element, isOverride: true);
			this.RegisterOnElementLoadedCallback(Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLMain.Dk2, LoadDk2Element, isOverride: true);
			this.RegisterOnElementLoadedCallback(Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLMain.FolHlink, LoadFolHlinkElement, isOverride: true);
			this.RegisterOnElementLoadedCallback(Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLMain.Font, LoadFontElement, isOverride: true);
			this.RegisterOnElementLoadedCallback(Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLMain.FontScheme, LoadFontSchemeElement, isOverride: true);
			this.RegisterOnElementLoadedCallback(Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLMain.Hlink, LoadHlinkElement, isOverride: true);
			this.RegisterOnElementLoadedCallback(Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLMain.Latin, LoadLatinElement, isOverride: true);
			this.RegisterOnElementLoadedCallback(Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLMain.Lt1, LoadLt1Element, isOverride: true);
			this.RegisterOnElementLoadedCallback(Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLMain.Lt2, LoadLt2Element, isOverride: true);
			// The major and minor font handlers push a font collection, which the font and latin
			// handlers later fetch from the context stack.
			this.RegisterOnElementLoadedCallback(Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLMain.MajorFont, LoadMajorFontElement, isOverride: true);
			this.RegisterOnElementLoadedCallback(Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLMain.MinorFont, LoadMinorFontElement, isOverride: true);
			this.RegisterOnElementLoadedCallback(Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLMain.SrgbClr, LoadSrgbClrElement, isOverride: true);
			this.RegisterOnElementLoadedCallback(Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLMain.SysClr, LoadSysClrElement, isOverride: true);
			this.RegisterOnElementLoadedCallback(Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLMain.Theme, LoadThemeElement, isOverride: true);
			this.RegisterOnElementLoadedCallback(Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLMain.ThemeElements, LoadThemeElementsElement, isOverride: true);

			// Format scheme elements get their own callbacks; the srgbClr and sysClr handlers give
			// FormatSchemeDeserializer the first chance at each color.
			FormatSchemeDeserializer.RegisterElementCallbacks(this);
		}

		#endregion //Constructors

		#region Base Class Overrides

		#region CreateXmlReader

		/// <summary>
		/// Caches the part's bytes and the current conformance on the workbook before parsing
		/// starts; Save later writes these bytes back.
		/// </summary>
		protected override System.Xml.XmlReader CreateXmlReader()
		{
			// The whole theme is not round tripped, so the original theme file is kept on the workbook
			// and written out again when the workbook is saved.
			if (this.PartStream.CanSeek)
			{
				// The position is saved and restored around StreamToArray so the base reader
				// starts where it would have without caching. A non-seekable stream is not cached,
				// so Save falls back to the default theme.
				long originalPosition = this.PartStream.Position;
				byte[] data = Infragistics.Reveal.Documents.Core.Utilities.StreamToArray(this.PartStream);
				this.PartStream.Position = originalPosition;

				ExcelDocumentManager.Workbook.ThemeFileCache = data;
				// Conformance is stored as a byte; Save casts it back to ST_ConformanceClass to
				// decide whether namespaces must be rewritten.
				ExcelDocumentManager.Workbook.ThemeFileConformance = (byte)((Infragistics.Reveal.Documents.OfficeOpenXml.Core.OfficeDocumentManager)this.ExcelDocumentManager).Conformance;
			}

			return base.CreateXmlReader();
		}

		#endregion //CreateXmlReader      

		#region GetDefaultTheme

		private static Stream GetDefaultTheme()
		{
			// Opens the embedded DefaultTheme.xml resource; the caller's using block disposes the
			// stream.
			return XlsxUtilities.GetEmbeddedResourceStream("DefaultTheme.xml");
		} 

		#endregion //GetDefaultTheme

		#region Save

		/// <summary>
		/// Writes the cached theme bytes when loading captured them, otherwise the embedded default
		/// theme, which is treated as Transitional. For example, a workbook with no cached theme
		/// saved as Strict gets the default theme with its Transitional DrawingML namespace
		/// rewritten to the Strict one. Returns null, so no follow-up work item is produced.
		/// </summary>
		public override Infragistics.Reveal.Documents.Core.WorkItem Save(object context)
		{
			Workbook workbookData = this.ExcelDocumentManager.Workbook;

			if (workbookData.ThemeFileCache != null)
			{
				using (MemoryStream memoryStream = new MemoryStream(workbookData.ThemeFileCache))
					SaveTheme(memoryStream, (Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_ConformanceClass)workbookData.ThemeFileConformance);
			}
			else
			{
				using (Stream defaultThemeStream = GetDefaultTheme())
					SaveTheme(defaultThemeStream, Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_ConformanceClass.Transitional);
			}

			return null;
		}


		/// <summary>
		/// Copies a theme stream into the part, converting namespaces only when the source
		/// conformance differs from the document manager's target conformance.
		/// </summary>
		private void SaveTheme(Stream stream, Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_ConformanceClass sourceConformance)
		{
			if (this.DocumentManager.Conformance != sourceConformance)
			{
				using (StreamReader reader = new StreamReader(stream))
				{
					// The whole text is loaded, the DrawingML main namespace URI is swapped by
					// plain string replacement, and the result is written as UTF-8.
					string xmlContent = reader.ReadToEnd();

					xmlContent = xmlContent.Replace(Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLMain.Instance.GetNamespaceUri(sourceConformance), Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLMain.Instance.GetNamespaceUri(this.DocumentManager.Conformance));

					byte[] buffer = System.Text.Encoding.UTF8.GetBytes(xmlContent);

					this.PartStream.Write(buffer, 0, buffer.Length);
				}
			}
			else
			{
				// With matching conformance, bytes are copied in 1024-byte chunks without
				// decoding, so the content stays byte for byte; Read returning 0 ends the loop.
				const int bufferSize = 1024;
				int bytesRead;
				byte[] buffer = new byte[bufferSize];
				while ((bytesRead = stream.Read(buffer, 0, bufferSize)) != 0)
					this.PartStream.Write(buffer, 0, bytesRead);

				this.PartStream.Flush();
			}
		}

		#region SaveCore

		/// <summary>
		/// Writes nothing; Save above produces the part itself without calling SaveCore.
		/// </summary>
		protected override Infragistics.Reveal.Documents.Core.WorkItem SaveCore(object context)
		{
			return null;
		}

		#endregion // SaveCore

		#endregion //Save  

		#endregion //Base Class Overrides

		#region Methods


		#region LoadAccent1Element

		private static void LoadAccent1Element(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			partManager.ContextStack.Push(WorkbookThemeColorType.Accent1);
		}

		#endregion //LoadAccent1Element

		#region LoadAccent2Element

		private static void LoadAccent2Element(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			partManager.ContextStack.Push(WorkbookThemeColorType.Accent2);
		}

		#endregion //LoadAccent2Element

		#region LoadAccent3Element

		private static void LoadAccent3Element(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			partManager.ContextStack.Push(WorkbookThemeColorType.Accent3);
		}

		#endregion //LoadAccent3Element

		#region LoadAccent4Element

		private static void LoadAccent4Element(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			partManager.ContextStack.Push(WorkbookThemeColorType.Accent4);
		}

		#endregion //LoadAccent4Element

		#region LoadAccent5Element

		private static void LoadAccent5Element(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			partManager.ContextStack.Push(WorkbookThemeColorType.Accent5);
		}

		#endregion //LoadAccent5Element

		#region LoadAccent6Element

		private static void LoadAccent6Element(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			partManager.ContextStack.Push(WorkbookThemeColorType.Accent6);
		}

		#endregion //LoadAccent6Element

		#region LoadClrSchemeElement

		private static void LoadClrSchemeElement(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			string name;
			// The color scheme name goes into a discarded local; only the child color elements
			// affect the workbook.
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLMain.ReadClrSchemeElement(partManager, out name);
		}

		#endregion //LoadClrSchemeElement

		#region LoadDk1Element

		private static void LoadDk1Element(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			partManager.ContextStack.Push(WorkbookThemeColorType.Dark1);
		}

		#endregion //LoadDk1Element

		#region LoadDk2Element

		private static void LoadDk2Element(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			partManager.ContextStack.Push(WorkbookThemeColorType.Dark2);
		}

		#endregion //LoadDk2Element

		#region LoadFolHlinkElement

		private static void LoadFolHlinkElement(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			partManager.ContextStack.Push(WorkbookThemeColorType.FollowedHyperlink);
		}

		#endregion //LoadFolHlinkElement

		#region LoadFontElement

		/// <summary>
		/// Adds one script-to-typeface mapping to the collection pushed by majorFont or minorFont.
		/// Nothing is recorded when no collection is on the stack or when either attribute is
		/// missing.
		/// </summary>
		private static void LoadFontElement(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			WorkbookLoadManagerExcel2007.FontCollection fontCollection = partManager.ContextStack.Get<WorkbookLoadManagerExcel2007.FontCollection>();
			if (fontCollection == null)
				return;

			string script;
			string typeFace;
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLMain.ReadFontElement(partManager, out script, out typeFace);

			if (script == null || typeFace == null)
				return;

			fontCollection.AddFontScript(script, typeFace);
		}

		#endregion //LoadFontElement

		#region LoadFontSchemeElement

		private static void LoadFontSchemeElement(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			string name;
			// The font scheme name is read and discarded.
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLMain.ReadFontSchemeElement(partManager, out name);
		}

		#endregion //LoadFontSchemeElement

		#region LoadHlinkElement

		private static void LoadHlinkElement(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			partManager.ContextStack.Push(WorkbookThemeColorType.Hyperlink);
		}

		#endregion //LoadHlinkElement

		#region LoadLatinElement

		/// <summary>
		/// Sets the current font collection's default font name from the latin typeface; of the
		/// values read, only the typeface is kept.
		/// </summary>
		private static void LoadLatinElement(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			WorkbookLoadManagerExcel2007.FontCollection fontCollection = partManager.ContextStack.Get<WorkbookLoadManagerExcel2007.FontCollection>();
			if (fontCollection == null)
				return;

			string typeface;
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_Panose panose;
			sbyte? pitchFamily;
			sbyte charset;

			Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLMain.ReadLatinElement(partManager, out typeface, out panose, out pitchFamily, out charset);

			fontCollection.DefaultFontName = typeface;
		}

		#endregion //LoadLatinElement

		#region LoadLt1Element

		private static void LoadLt1Element(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			partManager.ContextStack.Push(WorkbookThemeColorType.Light1);
		}

		#endregion //LoadLt1Element

		#region LoadLt2Element

		private static void LoadLt2Element(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			partManager.ContextStack.Push(WorkbookThemeColorType.Light2);
		}

		#endregion //LoadLt2Element

		#region LoadMajorFontElement

		private static void LoadMajorFontElement(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			// Pushes the document manager's MajorFonts collection so the following font and latin
			// elements fill it.
			partManager.ContextStack.Push(GetExcelDocumentManager(partManager).MajorFonts);
		}

		#endregion //LoadMajorFontElement

		#region LoadMinorFontElement

		private static void LoadMinorFontElement(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			// Pushes MinorFonts; the same font and latin handlers then fill this collection
			// instead.
			partManager.ContextStack.Push(GetExcelDocumentManager(partManager).MinorFonts);
		}

		#endregion //LoadMinorFontElement

		#region LoadSrgbClrElement

		/// <summary>
		/// Example: inside an accent2 element, Accent2 is on the context stack, so the parsed RGB
		/// value lands in ThemeColors[(int)WorkbookThemeColorType.Accent2].
		/// </summary>
		private static void LoadSrgbClrElement(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			// Try FormatSchemeDeserializer first.
			if ( FormatSchemeDeserializer.LoadSrgbClr(partManager))
			{
				return;
			}

			// Null means no enclosing element pushed a color slot, and the color is ignored.
			WorkbookThemeColorType? workbookThemeColorType = partManager.ContextStack.Get<WorkbookThemeColorType?>();
			if (workbookThemeColorType == null)
				return;

			Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_HexColorRGB sRGBValue = default(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_HexColorRGB);
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLMain.ReadSrgbClrElement(partManager, ref sRGBValue);

			// The enum's integer value is the array index, so ThemeColors needs a slot for each
			// color type pushed above.
			GetExcelDocumentManager(partManager).Workbook.ThemeColors[(int)workbookThemeColorType] = sRGBValue.Color.ToStorage();
		}

		#endregion //LoadSrgbClrElement

		#region LoadSysClrElement

		private static void LoadSysClrElement(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			// Try FormatSchemeDeserializer first.
			if (FormatSchemeDeserializer.LoadSysClr(partManager))
			{
				return;
			}

			WorkbookThemeColorType? workbookThemeColorType = partManager.ContextStack.Get<WorkbookThemeColorType?>();
			if (workbookThemeColorType == null)
				return;

			// The stored color comes from converting the system color value; lastColor is filled
			// by the reader but not stored.
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_SystemColorVal val = default(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_SystemColorVal);
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_HexColorRGB lastColor = default(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_HexColorRGB);
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLMain.ReadSysClrElement(partManager, ref val, ref lastColor);

			GetExcelDocumentManager(partManager).Workbook.ThemeColors[(int)workbookThemeColorType] = val.ToColor().ToStorage();
		}

		#endregion //LoadSysClrElement

		#region LoadThemeElement

		private static void LoadThemeElement(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			string name;
			// The theme name is read and discarded; only the namespace check below has an effect.
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLMain.ReadThemeElement(partManager, out name);

			// If the file is loaded with an unverified conformance and the namespaces are in the Strict format, update the conformance of the DocumentManager to Strict.
			if (partManager.DocumentManager.Conformance == Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_ConformanceClass.Transitional && partManager.XmlReadManager.NamespaceUriRaw == Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLMain.Instance.GetNamespaceUri(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_ConformanceClass.Strict))
				partManager.DocumentManager.UpdateConformance(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_ConformanceClass.Strict);
		}

		#endregion //LoadThemeElement

		#region LoadThemeElementsElement

		private static void LoadThemeElementsElement(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
		}

		#endregion //LoadThemeElementsElement

		#endregion // Methods

		#region Properties

		#region DocumentInstance

		/// <summary>
		/// Created with isForThemeManager false; ThemeManagerInstance, created with true, is the
		/// one that the theme-manager part's SaveCore passes to CreatePart.
		/// </summary>
		public static readonly ObjectModelThemePartManager DocumentInstance = new ObjectModelThemePartManager(isForThemeManager: false);

		#endregion //DocumentInstance	

		#region ThemeManagerInstance

		public static readonly ObjectModelThemePartManager ThemeManagerInstance = new ObjectModelThemePartManager(isForThemeManager: true);

		#endregion //ThemeManagerInstance	

		#region ExcelDocumentManager

		/// <summary>
		/// Casts DocumentManager on each access; an InvalidCastException results if the part runs
		/// under another manager type.
		/// </summary>
		public ExcelWorkbookDocumentManager ExcelDocumentManager { get { return GetExcelDocumentManager(this); } }

		#endregion // ExcelDocumentManager

		#region GetExcelDocumentManager

		private static ExcelWorkbookDocumentManager GetExcelDocumentManager(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.PartManagerBase partManager)
		{
			return (ExcelWorkbookDocumentManager)partManager.DocumentManager;
		}

		#endregion //GetExcelDocumentManager

		#endregion //Properties
	}

	#endregion //ObjectModelThemePartManager class

	#region ObjectModelVbaProjectPartManager class

	
	/// <summary>
	/// Keeps the VBA project part as opaque bytes: Load stores the whole stream on the workbook,
	/// and Save writes those bytes back.
	/// </summary>
	internal sealed class ObjectModelVbaProjectPartManager : Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.VbaProjectPartManager
	{
		#region Constructors

		private ObjectModelVbaProjectPartManager()
		{
		} 

		#endregion //Constructors

		#region Base Class Overrides

		#region Load

		public override Infragistics.Reveal.Documents.Core.WorkItem<object> Load()
		{
			Workbook workbookData = this.ExcelDocumentManager.Workbook;
			// The complete stream is copied into BinaryData, so the bytes stay on the workbook
			// after the part stream is gone.
			workbookData.VBAData2007 = new BinaryData(Infragistics.Reveal.Documents.Core.Utilities.StreamToArray(this.PartStream));

			// The result is already complete, so the work item wraps it directly.
			return WorkItem.FromResult<object>(workbookData.VBAData2007);
		}  

		#endregion //Load    
    
		#region Save

		/// <summary>
		/// Expects VBAData2007 to be set, as Load sets it; a null value throws here. Returns null,
		/// so no follow-up work item is produced.
		/// </summary>
		public override Infragistics.Reveal.Documents.Core.WorkItem Save(object context)
		{
			Workbook workbookData = this.ExcelDocumentManager.Workbook;
			this.PartStream.Write(workbookData.VBAData2007.Buffer, 0, workbookData.VBAData2007.Buffer.Length);
			return null;
		}  

		#endregion //Save

		#endregion //Base Class Overrides

		#region Private Methods
		#region GetExcelDocumentManager

		private static ObjectModelExcelDocumentManager GetExcelDocumentManager(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.PartManagerBase partManager)
		{
			// Unlike the theme part manager, this casts to ObjectModelExcelDocumentManager.
			return (ObjectModelExcelDocumentManager)partManager.DocumentManager;
		}
		#endregion //GetExcelDocumentManager
		#endregion //Private Methods  

		#region Properties

		#region Instance
		
		public static readonly ObjectModelVbaProjectPartManager Instance = new ObjectModelVbaProjectPartManager();

		#endregion //Instance	

		#region ExcelDocumentManager

		public ObjectModelExcelDocumentManager ExcelDocumentManager { get { return GetExcelDocumentManager(this); } }

		#endregion // ExcelDocumentManager

		#endregion //Properties
	}

	#endregion // ObjectModelVbaProjectPartManager class
}
