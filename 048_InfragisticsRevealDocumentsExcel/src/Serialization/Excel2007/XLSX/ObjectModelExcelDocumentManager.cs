/*
 * Binds a workbook to a package stream for loading or saving Excel 2007-style documents. One
 * constructor takes a load manager, with its major and minor fonts, and passes true to the base.
 * The other takes a save manager, passes null fonts and passes false. Initialize registers the
 * part manager prototypes and reads the workbook's extensibility caches. Saving chains work items:
 * extended properties, core properties, custom XML items, then the workbook part picked by the
 * workbook's current format. Image parts are made by mapping an image's format to an image part
 * manager, and bitmaps and unknown formats are routed to the PNG manager.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.Core.Packaging;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX
{
	internal class ObjectModelExcelDocumentManager : ExcelWorkbookDocumentManager
	{
		/// <summary>
		/// Only one of these two fields is set, depending on the constructor used; the other stays
		/// null for the life of the instance.
		/// </summary>
		private readonly WorkbookLoadManagerExcel2007 _loadManager;
		private readonly WorkbookSaveManagerExcel2007 _saveManager;

		/// <summary>
		/// Conformance is optional here and defaults to null; the workbook and both font sets come
		/// from the load manager.
		/// </summary>
		public ObjectModelExcelDocumentManager(WorkbookLoadManagerExcel2007 loadManager, IPackageFactory packageFactory, Stream stream, ST_ConformanceClass? conformance = null)
			: base(loadManager.Workbook, loadManager.MajorFonts, loadManager.MinorFonts, packageFactory, stream, true, conformance)
		{
			_loadManager = loadManager;
		}

		/// <summary>
		/// The save path has no font sets, so null is passed for both; conformance must be given,
		/// though it may still be null.
		/// </summary>
		public ObjectModelExcelDocumentManager(WorkbookSaveManagerExcel2007 saveManager, IPackageFactory packageFactory, Stream stream, ST_ConformanceClass? conformance)
			: base(saveManager.Workbook, null, null, packageFactory, stream, false, conformance)
		{
			_saveManager = saveManager;
		}

		public override void Initialize()
		{
			// The base setup runs before any prototype is registered here.
			base.Initialize();

			// Both extensibility managers pass false as the second argument, while every other
			// registration uses the parameter's default.
			this.RegisterPartManagerPrototype(Office2007ExtensibilityPartManager.Instance, false);
			this.RegisterPartManagerPrototype(Office2010ExtensibilityPartManager.Instance, false);
			this.RegisterPartManagerPrototype(ObjectModelActiveXBinaryPartManager.Instance);
			this.RegisterPartManagerPrototype(ObjectModelActiveXPartManager.Instance);
			this.RegisterPartManagerPrototype(ObjectModelCalcChainPartManager.Instance);
			this.RegisterPartManagerPrototype(ObjectModelChartPartManager.Instance);
			this.RegisterPartManagerPrototype(ObjectModelChartExPartManager.Instance);
			this.RegisterPartManagerPrototype(ObjectModelChartColorStylePartManager.Instance);
			this.RegisterPartManagerPrototype(ObjectModelChartsheetPartManager.Instance);
			this.RegisterPartManagerPrototype(ObjectModelChartStylePartManager.Instance);
			this.RegisterPartManagerPrototype(ObjectModelChartUserShapePartManager.Instance);
			this.RegisterPartManagerPrototype(ObjectModelCommentsPartManager.Instance);
			this.RegisterPartManagerPrototype(ObjectModelConnectionsPartManager.Instance);
			this.RegisterPartManagerPrototype(ObjectModelCorePropertiesPartManager.Instance);
			this.RegisterPartManagerPrototype(ObjectModelCtrlPropPartManager.Instance);
			this.RegisterPartManagerPrototype(ObjectModelCustomXmlItemPartManager.Instance);
			this.RegisterPartManagerPrototype(ObjectModelCustomXmlItemPropsPartManager.Instance);
			this.RegisterPartManagerPrototype(ObjectModelDrawingPartManager.Instance);
			this.RegisterPartManagerPrototype(ObjectModelExtendedPropertiesPartManager.Instance);
			this.RegisterPartManagerPrototype(ObjectModelExternalLinkPartManager.Instance);
			this.RegisterPartManagerPrototype(ObjectModelMacroEnabledTemplatePartManager.Instance);
			this.RegisterPartManagerPrototype(ObjectModelMacroEnabledWorkbookPartManager.Instance);
			this.RegisterPartManagerPrototype(ObjectModelPivotCacheDefinitionPartManager.Instance);
			this.RegisterPartManagerPrototype(ObjectModelPivotCacheRecordsPartManager.Instance);
			this.RegisterPartManagerPrototype(ObjectModelPivotTablePartManager.Instance);
			this.RegisterPartManagerPrototype(ObjectModelPrinterSettingsPartManager.Instance);
			this.RegisterPartManagerPrototype(ObjectModelSharedStringsPartManager.Instance);
			this.RegisterPartManagerPrototype(ObjectModelSlicerCachePartManager.Instance);
			this.RegisterPartManagerPrototype(ObjectModelSlicerPartManager.Instance);
			this.RegisterPartManagerPrototype(ObjectModelStylesPartManager.Instance);
			this.RegisterPartManagerPrototype(ObjectModelTablePartManager.Instance);
			this.RegisterPartManagerPrototype(ObjectModelTemplatePartManager.Instance);
			this.RegisterPartManagerPrototype(ObjectModelThemePartManager.DocumentInstance);
			this.RegisterPartManagerPrototype(ObjectModelVmlDrawingPartManager.Instance);
			this.RegisterPartManagerPrototype(ObjectModelWorkbookPartManager.Instance);
			this.RegisterPartManagerPrototype(ObjectModelWorksheetPartManager.Instance); 
			// This is a nullable comparison, so a null conformance also registers the VBA project
			// manager; only an explicit Strict value leaves it out.
			if (this.Conformance != ST_ConformanceClass.Strict)
				this.RegisterPartManagerPrototype(ObjectModelVbaProjectPartManager.Instance);

			// The extensibility caches are read from the workbook only after registration, so
			// these properties reflect the workbook's state at Initialize time.
			this.Office2007Extensibility = this.Workbook.Office2007ExtensibilityCache;
			this.Office2010Extensibility = this.Workbook.Office2010ExtensibilityCache;
		}

		protected override WorkItem LoadCore()
		{
			var workbook = this.Workbook;
			// A workbook marked Excel2007 but loaded with Strict conformance is relabeled
			// StrictOpenXml before the base load runs; other formats are left as they are.
			// GetWorkbookPartManager maps both values to the same workbook part manager.
			if (workbook.CurrentFormat == WorkbookFormat.Excel2007 && this.Conformance == ST_ConformanceClass.Strict)
				workbook.SetCurrentFormatInternal(WorkbookFormat.StrictOpenXml);

			return base.LoadCore();
		}

		/// <summary>
		/// Each step is chained with Then, so custom XML items are written after both property
		/// parts, and the workbook part is created last.
		/// </summary>
		protected override WorkItem SaveCore()
		{
			// first save this part manager so that it can tell us if it's generated a new part
			return base.CreatePart(ObjectModelExtendedPropertiesPartManager.Instance)
				.Then(() => base.CreatePart(ObjectModelCorePropertiesPartManager.Instance))
				.Then(this.SaveCustomXmlParts)
				.Then(this.CreateWorkbookPart);
		}

		/// <summary>
		/// Encodes a System.Drawing image into bytes for a new part and returns the work item from
		/// the base CreatePart, which yields a Uri and a string.
		/// </summary>
		public WorkItem<Tuple<Uri, string>> CreateImagePart(Image image, ImageFormat preferredFormat, string preferredRelationshipId = null)
		{
			// create a new part for this image
			ImagePartManagerBase partManager;

			Guid imageFormatGuid;
			try
			{
				// With no preferred format, the image's own RawFormat decides the part manager and
				// the encoding.
				if (preferredFormat == null)
					preferredFormat = image.RawFormat;
				imageFormatGuid = preferredFormat.Guid;
			}
			catch (Exception ex)
			{
				// Any failure while reading the format is rethrown as InvalidOperationException,
				// with the original exception kept as the inner exception.
				throw new InvalidOperationException(Utilities.GetString("LE_InvalidOperationException_ImageDisposed"), ex);
			}

			// Both Bmp and MemoryBmp count as DIB formats here.
			var isDib = imageFormatGuid == ImageFormat.Bmp.Guid || imageFormatGuid == ImageFormat.MemoryBmp.Guid;
			// Because DIBs are included in this test, a Bmp image takes this branch. For example,
			// a Bmp input selects the PNG manager and has preferredFormat reset to Png, so its
			// bytes are encoded as PNG below.
			var needsConversionToPng = isDib || imageFormatGuid == ImageFormat.Png.Guid;
			if (needsConversionToPng)
			{
				// convert it to a PNG as a general case even though it was instantiated as PNG originally since those really 
				// compress better than DIBs

				partManager = PngPartManager.Instance;

				// while this is not the same format as the 'image' that was specified want to preserve the fact it was a png. 
				// this is because the user may really be trying to preserve that this is an image with an alpha channel, but 
				// we won't know that. the use of this format when we re-save it will just loss losslessly convert it to a 
				// 24 bit bmp otherwise.
				preferredFormat = ImageFormat.Png;
				imageFormatGuid = preferredFormat.Guid;
			}
			else if (imageFormatGuid == ImageFormat.Jpeg.Guid)
			{
				partManager = JpegPartManager.Instance;
			}
			else if (imageFormatGuid == ImageFormat.Gif.Guid)
			{
				partManager = GifPartManager.Instance;
			}
			else if (imageFormatGuid == ImageFormat.Tiff.Guid)
			{
				partManager = TiffPartManager.Instance;
			}
			else if (imageFormatGuid == ImageFormat.Emf.Guid)
			{
				partManager = EmfPartManager.Instance;
			}
			else if (imageFormatGuid == ImageFormat.Wmf.Guid)
			{
				partManager = WmfPartManager.Instance;
			}
			else if (isDib)
			{
				partManager = BmpPartManager.BmpInstance;
			}
			else
			{
				// in case it's some other image format just back-convert it to png for now
				partManager = PngPartManager.Instance;
			}

			ImageData imageData;
			// The image is encoded in preferredFormat, which may be the PNG override. The format
			// recorded in ImageData comes from the chosen part manager, not from the image.
			using (var ms = new MemoryStream())
			{
				// WHY: shapes should be able to have multiple formats (which if specified could be saved even if they only have a single format)
				//      but we should be saving out to them the one that is preferred.
				Utilities.SaveImage(image, preferredFormat, ms);
				imageData = new ImageData(partManager.GetFormat(partManager.BaseExcelPartName), ms.ToArray());
			}
			// The preferred relationship id, possibly null, is passed through to the base
			// unchanged.
			return base.CreatePart(partManager, imageData, preferredRelationshipId);
		}

		/// <summary>
		/// Takes image data that is already encoded and picks a part manager from its format Guid.
		/// There is no encoding step: imageData goes to CreatePart as given.
		/// </summary>
		public WorkItem<Tuple<Uri, string>> CreateImagePart(ImageData imageData, string preferredRelationshipId = null)
		{
			// create a new part for this image
			ImagePartManagerBase partManager;

			// Matching uses the library's own Imaging.ImageFormat Guids rather than
			// System.Drawing's, and Bmp and Dib each get a separate BmpPartManager instance.
			var imageFormatGuid = imageData.Format.Guid;
			if (imageFormatGuid == Imaging.ImageFormat.PngGuid)
			{
				partManager = PngPartManager.Instance;
			}
			else if (imageFormatGuid == Imaging.ImageFormat.BmpGuid)
			{
				partManager = BmpPartManager.BmpInstance;
			}
			else if (imageFormatGuid == Imaging.ImageFormat.DibGuid)
			{
				partManager = BmpPartManager.DibInstance;
			}
			else if (imageFormatGuid == Imaging.ImageFormat.JpegGuid)
			{
				partManager = JpegPartManager.Instance;
			}
			else if (imageFormatGuid == Imaging.ImageFormat.GifGuid)
			{
				partManager = GifPartManager.Instance;
			}
			else if (imageFormatGuid == Imaging.ImageFormat.TiffGuid)
			{
				partManager = TiffPartManager.Instance;
			}
			else if (imageFormatGuid == Imaging.ImageFormat.EmfGuid)
			{
				partManager = EmfPartManager.Instance;
			}
			else if (imageFormatGuid == Imaging.ImageFormat.WmfGuid)
			{
				partManager = WmfPartManager.Instance;
			}
			else
			{
				// in case it's some other image format just back-convert it to png for now
				partManager = PngPartManager.Instance;
			}

			return base.CreatePart(partManager, imageData, preferredRelationshipId);
		}

		/// <summary>
		/// The relationship type depends on the document's conformance, so Strict and transitional
		/// documents can differ.
		/// </summary>
		public string GetImageRelationshipType()
		{
			return ImagePartManagerBase.GetImageRelationshipType(this.Conformance);
		}

		#region Chart Extensions
		internal DeserializedChartInfo GetDeserializedChartInfo()
		{
			// Built from the chart deserialization cache held on the workbook.
			return DeserializedChartInfo.FromChartStylePartCache(this.Workbook.ChartDeserializationCache);
		}

		/// <summary>
		/// Both chart properties are public and settable; nothing in this class assigns them.
		/// </summary>
		public Excel2007ChartData Excel2007ChartData { get; set; }
		public HashSet<string> ProcessedChartPartRelIds { get; set; }
		#endregion // Chart Extensions

		#region Private/Internal Methods

		#region CreateWorkbookPart
		/// <summary>
		/// Async.If creates a part only when a manager was found. A workbook whose current format
		/// has no mapping gets no workbook part, and the save chain continues without error.
		/// </summary>
		private WorkItem CreateWorkbookPart()
		{
			var partManager = this.GetWorkbookPartManager();
			return Async.If(partManager != null, () => this.CreatePart(partManager));
		}
		#endregion // CreateWorkbookPart

		#region GetWorkbookPartManager

		private ObjectModelWorkbookPartManagerBase GetWorkbookPartManager()
		{
			ObjectModelWorkbookPartManagerBase partManager;
			// Excel2007 and StrictOpenXml share one manager; the macro-enabled, template and
			// macro-enabled template formats each have their own.
			switch (this.Workbook.CurrentFormat)
			{
				case WorkbookFormat.Excel2007:
				case WorkbookFormat.StrictOpenXml:
					partManager = ObjectModelWorkbookPartManager.Instance;
					break;
				case WorkbookFormat.Excel2007MacroEnabled:
					partManager = ObjectModelMacroEnabledWorkbookPartManager.Instance;
					break;
				case WorkbookFormat.Excel2007MacroEnabledTemplate:
					partManager = ObjectModelMacroEnabledTemplatePartManager.Instance;
					break;
				case WorkbookFormat.Excel2007Template:
					partManager = ObjectModelTemplatePartManager.Instance;
					break;
				default:
					partManager = null;
					break;
			}
			return partManager;
		}

		#endregion // GetWorkbookPartManager

		#region SaveCustomXmlParts

		/// <summary>
		/// Pairs custom XML parts with their properties parts by index and creates one part per
		/// pair.
		/// </summary>
		private WorkItem SaveCustomXmlParts()
		{
			var customXmlPropertiesParts = this.Workbook.CustomXmlPropertiesParts;
			if (customXmlPropertiesParts == null)
				return null; // no work

			var customXmlParts = this.Workbook.CustomXmlParts;
			if (customXmlParts == null)
				return null; // no work

			// Only complete pairs are saved. For example, with 3 XML parts and 2 properties parts,
			// max is 2, so indexes 0 and 1 are written and the third XML part is skipped.
			var max = Math.Min(customXmlPropertiesParts.Count, customXmlParts.Count);
			return Async.For(0, max, 1, i => this.CreatePart(ObjectModelCustomXmlItemPartManager.Instance,
			                                                 Tuple.Create(customXmlParts[i], customXmlPropertiesParts[i]))
			                                   );
		}

		#endregion // SaveCustomXmlParts

		#endregion // Private/Internal Methods

		#region Public properties

		/// <summary>
		/// Returns null on an instance built with the save constructor.
		/// </summary>
		public WorkbookLoadManagerExcel2007 LoadManager
		{
			get { return _loadManager; }
		}

		/// <summary>
		/// Returns null on an instance built with the load constructor.
		/// </summary>
		public WorkbookSaveManagerExcel2007 SaveManager
		{
			get { return _saveManager; }
		}

		#endregion // Public properties

		/// <summary>
		/// A public limit of 1000 cells per slice, exposed for other code; it is not read in this
		/// class.
		/// </summary>
		public const int MaxCellCountPerSlice = 1000;

		public const int MaxStringCountPerSlice = 1000;
	}
}
