/*
 * Loads and saves the VML drawing part of a worksheet, which holds legacy shapes such as cell
 * comment boxes and form controls. On load, the raw part bytes are cached in the load manager. The
 * XML is then walked by element callbacks. The root element pushes a list of LegacyShapeData, each
 * shape element adds and pushes one entry, and each child element writes one value into whichever
 * shape or shapetype data the context stack holds. On save, either a raw header/footer VML buffer
 * is written as is, or shape data is rebuilt from the worksheet's shapes and comments through the
 * nested UpdateLegacyShapeData visitor. The rebuilt data is then written as shapetypes first and
 * shapes second.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;
using OfficeOpenXmlExcel = Infragistics.Reveal.Documents.OfficeOpenXml.Excel;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System.IO;
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
using System.Globalization;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
    /// <summary>
    /// A sealed part manager reached only through the static Instance field. All per-load state
    /// lives on the context stack and the document manager, so the callbacks here are static and
    /// receive the active part manager as a parameter.
    /// </summary>
    internal sealed class ObjectModelVmlDrawingPartManager : VmlDrawingPartManager
    {
        #region Constructor


        /// <summary>
        /// Maps each strict qualified element name to the static callback that reads it. The names
        /// are the VML root, VML drawing elements, the office lock element and the spreadsheet
        /// client-data children. An element whose name is not in this table falls through to
        /// GetUnknownElementAction.
        /// </summary>
        private ObjectModelVmlDrawingPartManager()
            : base(false)
        {
            // The root element callback has to run before any shape callback, because
            // LoadShapeElement and LoadShapetypeElement both return early unless the list it
            // pushes is on the context stack.
            this.RegisterOnElementLoadedCallback(
                "xml",
                ObjectModelVmlDrawingPartManager.LoadXmlElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:vml/imagedata",
                ObjectModelVmlDrawingPartManager.LoadImageDataElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:vml/path",
                ObjectModelVmlDrawingPartManager.LoadPathElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:vml/shadow",
                ObjectModelVmlDrawingPartManager.LoadShadowElement,
                true);

            // Shape and shapetype callbacks push their own data objects, and every later callback
            // in this table finds its target by looking those objects up on the context stack.
            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:vml/shape",
                ObjectModelVmlDrawingPartManager.LoadShapeElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:vml/shapetype",
                ObjectModelVmlDrawingPartManager.LoadShapetypeElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:vml/stroke",
                ObjectModelVmlDrawingPartManager.LoadStrokeElement,
                true);

            // The lock element is shared by shapes and shapetypes, so its callback checks for both
            // kinds of data rather than only LegacyShapeData.
            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:office/lock",
                ObjectModelVmlDrawingPartManager.LoadLockElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:excel/Anchor",
                ObjectModelVmlDrawingPartManager.LoadAnchorElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:excel/AutoFill",
                ObjectModelVmlDrawingPartManager.LoadAutoFillElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:excel/AutoLine",
                ObjectModelVmlDrawingPartManager.LoadAutoLineElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:excel/AutoPict",
                ObjectModelVmlDrawingPartManager.LoadAutoPictElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:excel/CF",
                ObjectModelVmlDrawingPartManager.LoadCFElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:excel/Checked",
                ObjectModelVmlDrawingPartManager.LoadCheckedElement,
                true);

            // ClientData only records the object type. Its child elements such as Anchor, Row and
            // Visible are handled by their own entries below and write into the same
            // LegacyShapeData.
            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:excel/ClientData",
                ObjectModelVmlDrawingPartManager.LoadClientDataElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:excel/ColHidden",
                ObjectModelVmlDrawingPartManager.LoadColHiddenElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:excel/Column",
                ObjectModelVmlDrawingPartManager.LoadColumnElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:excel/DefaultSize",
                ObjectModelVmlDrawingPartManager.LoadDefaultSizeElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:excel/DropLines",
                ObjectModelVmlDrawingPartManager.LoadDropLinesElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:excel/DropStyle",
                ObjectModelVmlDrawingPartManager.LoadDropStyleElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:excel/Dx",
                ObjectModelVmlDrawingPartManager.LoadDxElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:excel/FirstButton",
                ObjectModelVmlDrawingPartManager.LoadFirstButtonElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:excel/FmlaLink",
                ObjectModelVmlDrawingPartManager.LoadFmlaLinkElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:excel/FmlaMacro",
                ObjectModelVmlDrawingPartManager.LoadFmlaMacroElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:excel/FmlaRange",
                ObjectModelVmlDrawingPartManager.LoadFmlaRangeElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:excel/Inc",
                ObjectModelVmlDrawingPartManager.LoadIncElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:excel/LCT",
                ObjectModelVmlDrawingPartManager.LoadLCTElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:excel/MapOCX",
                ObjectModelVmlDrawingPartManager.LoadMapOCXElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:excel/Max",
                ObjectModelVmlDrawingPartManager.LoadMaxElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:excel/Min",
                ObjectModelVmlDrawingPartManager.LoadMinElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:excel/MoveWithCells",
                ObjectModelVmlDrawingPartManager.LoadMoveWithCellsElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:excel/NoThreeD",
                ObjectModelVmlDrawingPartManager.LoadNoThreeDElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:excel/Page",
                ObjectModelVmlDrawingPartManager.LoadPageElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:excel/PrintObject",
                ObjectModelVmlDrawingPartManager.LoadPrintObjectElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:excel/RowHidden",
                ObjectModelVmlDrawingPartManager.LoadRowHiddenElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:excel/Row",
                ObjectModelVmlDrawingPartManager.LoadRowElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:excel/Sel",
                ObjectModelVmlDrawingPartManager.LoadSelElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:excel/SelType",
                ObjectModelVmlDrawingPartManager.LoadSelTypeElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:excel/SizeWithCells",
                ObjectModelVmlDrawingPartManager.LoadSizeWithCellsElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:excel/TextHAlign",
                ObjectModelVmlDrawingPartManager.LoadTextHAlignElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:excel/TextVAlign",
                ObjectModelVmlDrawingPartManager.LoadTextVAlignElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:excel/Val",
                ObjectModelVmlDrawingPartManager.LoadValElement,
                true);

            this.RegisterOnElementLoadedCallback(
                "urn:schemas-microsoft-com:office:excel/Visible",
                ObjectModelVmlDrawingPartManager.LoadVisibleElement,
                true);
        } 

        #endregion //Constructor

        #region Base class overrides

        #region Instance

        #region Public

        #region GetUnknownElementAction

        /// <summary>
        /// Returns an <see cref="UnknownElementAction"/> value indicating which action should be performed for the current element in case it is not recognized.
        /// </summary>
        /// <param name="strictElementName">Strict element name (fully qualified with strict namespace uri)</param>
        /// <returns><see cref="UnknownElementAction.LoadUnknownStructure"/> if the element name is <c>urn:schemas-microsoft-com:vml/textbox</c> - in this case we load it and cache the
        /// textbox element (because it has an attribute w/ Word specific namespace uri, which we don't support) and write it back unchanged upon save.<br />Otherwise the base class' implementation is called.</returns>
        /// <seealso cref="XmlPartManagerBase.GetUnknownElementAction"/>
        public override UnknownElementAction GetUnknownElementAction(string strictElementName)
        {
            // The strict name is compared with plain string equality, so only this exact namespace
            // and local name is kept as an unknown structure. The structure later reaches
            // OnUnknownStructureLoaded, and SaveClientDataElement writes it back.
            if (strictElementName == "urn:schemas-microsoft-com:vml/textbox")
                return UnknownElementAction.LoadUnknownStructure; // we will later write back what we read
            else
                return base.GetUnknownElementAction(strictElementName);
        } 
        #endregion //GetUnknownElementAction

        #region Load

        /// <summary>
        /// Called when loading.
        /// </summary>
        /// <returns>A work item that represents the asynchronous load task.</returns>
        /// <remarks>
        /// <para class="body">This version of the method caches the raw buffer of the vml document we've just loaded until <see cref="ObjectModelExcelLoadManager"/> gets to handling the drawing.</para>
        /// </remarks>
        public override Core.WorkItem<object> Load()
        {
            // Casting through ExcelDocumentManager throws if the part is being loaded by a
            // different document manager type, before any bytes are read.
            ObjectModelExcelDocumentManager objectModelExcelDocumentManager = this.ExcelDocumentManager;

            // The whole part is read into memory first, which leaves the stream positioned at its
            // end. The position is reset below for that reason.
            byte[] bytes = Core.Utilities.StreamToArray(this.PartStream);
            // The buffer is keyed by the active part's URI string, so a second part with the same
            // URI would collide in this Add call.
            objectModelExcelDocumentManager.LoadManager.LegacyDrawingDocuments.Add(objectModelExcelDocumentManager.ActivePart.Uri.ToString(), bytes);

            // reset the position of the stream
            try
            {
                // Any exception while seeking is swallowed. The check after this block catches the
                // failed reset because the position will still not be zero.
                if (this.PartStream.CanSeek)
                    this.PartStream.Position = 0;
            }
            catch (System.Exception) { }

            // make sure that if the original stream cannot seek we wrap it inside a memory stream that we can work with.
            if (!this.PartStream.CanSeek || this.PartStream.Position != 0)
                this.PartStream = new MemoryStream(bytes);

            // Parsing by the base class always starts from offset zero here: either the original
            // stream has been rewound, or it has been replaced by a MemoryStream over the cached
            // bytes.
            return base.Load();
        }
        #endregion //Load

        #region OnUnknownStructureLoaded

        /// <summary>
        /// Called when an unknown structure has been loaded. Unknown structures are elements that the engine doesn't know how to handle. The unknown content will be preserved, but the engine may need to perform extra operation while handling such unknown elements.
        /// </summary>
        /// <param name="unknownStructure">Information about the unknown structure</param>
        /// <remarks>
        /// <para class="body">This version of the method checks if the <paramref name="unknownStructure"/> is a VML textbox. If it is, its unknown structure information is cached in the currently loaded <see cref="LegacyShapeData"/>.</para>
        /// </remarks>
        public override void OnUnknownStructureLoaded(UnknownStructure unknownStructure)
        {
            // The strict name is computed with the document manager so prefixes or transitional
            // namespaces map to the same string that GetUnknownElementAction compared against.
            string completeName = unknownStructure.RootElement.ElementName.GetStrictQualifiedName(this.DocumentManager);
            
            // TextboxElement is unknown, but we are OK with that
            if (completeName == "urn:schemas-microsoft-com:vml/textbox")
            {
                // retrieve the shape data that temporarily waits on the stack
                LegacyShapeData shapeData = this.ContextStack.Get<LegacyShapeData>();

                // sanity check
                if (shapeData == null)
                    return;

                // The cached textbox is re-emitted by SaveClientDataElement inside the ClientData
                // element, after the path and lock elements.
                shapeData.TextBoxCache = unknownStructure;

                // we are handled here - don't call the base class method
                return;
            }

            // Every unknown structure other than the textbox keeps the base handling.
            base.OnUnknownStructureLoaded(unknownStructure);
        }

        #endregion //OnUnknownStructureLoaded

        #region SaveCore

        /// <summary>
        /// Called when part contents should be saved. This method writes the VML drawing document that defines the relative positioning of drawing element and controls.
        /// </summary>
        /// <param name="context">An opaque context used to aid the save operation.</param>
        protected override Core.WorkItem SaveCore(object context)
        {
            // Captured before the branch so the image-part lambda below can use it without reading
            // the property again for each shape.
            ObjectModelExcelDocumentManager manager = this.ExcelDocumentManager;

            // A LegacyDrawingHFInfo context selects the header/footer path. With any other context
            // object, or null, the drawing is rebuilt from worksheet shapes instead.
            LegacyDrawingHFInfo hfInfo = context as LegacyDrawingHFInfo;
            if (hfInfo != null)
            {
                // The stored VML buffer is copied byte for byte, so none of the shape or shapetype
                // writers below runs for this context.
                this.PartStream.Write(hfInfo.VmlDocumentContent, 0, hfInfo.VmlDocumentContent.Length);

                // Each shape that carries an image gets its own image part, created under the
                // shape's ImageId so the relationship id referenced in the copied VML stays valid.
                return Core.Async.ForEach(hfInfo.ShapeData, (shapeData) =>
                {
                    // Returning null from the lambda for a shape without an image holder skips
                    // that entry without creating a part.
                    ImageHolder imageHolder = shapeData.ImageHolder;
                    if (imageHolder == null)
                        return null;

                    // The image is written in the holder's preferred format. For example, a shape
                    // whose ImageId was read from an imagedata src attribute gets a part under
                    // that same id.
                    return manager.CreateImagePart(imageHolder.Image, imageHolder.PreferredFormat, shapeData.ImageId);
                });
            }

            // The normal path writes synchronously, so there is no pending work and null is
            // returned.
            SaveXmlElement(manager.SaveManager);

            return null;
        }
        #endregion //SaveCore

        #region ShouldWriteXmlDeclaration
        /// <summary>
        /// Returns whether we should write XML declaration.
        /// </summary>
        protected override bool ShouldWriteXmlDeclaration
        {
            // Returning false makes the part begin directly with the root xml element.
            get { return false; }
        } 
        #endregion //ShouldWriteXmlDeclaration
        #endregion // Public

        #region Private

        #region Load            

        #region LoadAnchorElement

        /// <summary>
        /// Reads the Anchor element's comma-separated text into the eight integers of AnchorData.
        /// SaveAnchorElement joins these integers back with ", " when writing.
        /// </summary>
        private static void LoadAnchorElement(XmlPartManagerBase partManager)
        {
            // Looks up the shape currently being read. With no LegacyShapeData on the context
            // stack, the element's value is dropped.
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            string anchorData;
            // The anchor text comes out as a single string, and all parsing into numbers happens
            // below.
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.ReadAnchorElement(partManager, out anchorData);

            // Outer whitespace is removed before splitting, and each item is trimmed again inside
            // the loop. For example, " 1, 15, 0, 2, 3, 15, 4, 7 " becomes eight items "1", "15",
            // "0", "2", "3", "15", "4" and "7".
            anchorData = anchorData.Trim();
            // A value with a trailing comma, such as "1,2,3,4,5,6,7,8,", yields nine items and is
            // rejected by the length check.
            string[] items = anchorData.Split(new[] { ',' });
            // Any count other than eight, including an empty string which splits into one item,
            // leaves AnchorData untouched.
            if (items.Length != 8)
                return;

            // The eight items are written in order into AnchorData indices 0 to 7.
            for (int i = 0; i < 8; i++)
            {
                string item = items[i];
                item = item.Trim();
                int value;
                // Parsing stops at the first item that is not an integer. Items before it have
                // already been stored, so AnchorData can end up partly updated.
                if (System.Int32.TryParse(item, out value) == false)
                    return;

                // The previous value at this index is overwritten. For the example " 1, 15, 0, 2,
                // 3, 15, 4, 7 ", index 5 receives 15.
                shapeData.AnchorData[i] = value;
            }
        }
        #endregion //LoadAnchorElement

        #region LoadAutoFillElement

        /// <summary>
        /// SaveAutoFillElement writes the element only when AutoFill is non-null. Assigning the
        /// read value here therefore makes any AutoFill element that was present reappear on save.
        /// </summary>
        private static void LoadAutoFillElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            bool autoFill;
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.ReadAutoFillElement(partManager, out autoFill);

            // The bool is stored in a nullable field, where null stands for "element absent" on
            // the save side.
            shapeData.AutoFill = autoFill;
        }
        #endregion //LoadAutoFillElement

        #region LoadAutoLineElement

        /// <summary>
        /// Follows the same pattern as AutoFill. Storing the value makes AutoLine non-null, so
        /// SaveAutoLineElement writes it back.
        /// </summary>
        private static void LoadAutoLineElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            bool autoLine;
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.ReadAutoLineElement(partManager, out autoLine);

            shapeData.AutoLine = autoLine;
        }
        #endregion //LoadAutoLineElement

        #region LoadAutoPictElement

        /// <summary>
        /// Stores AutoPict so that SaveAutoPictElement, which skips null, writes the element again
        /// on save.
        /// </summary>
        private static void LoadAutoPictElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            bool autoPict;
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.ReadAutoPictElement(partManager, out autoPict);

            shapeData.AutoPict = autoPict;
        }
        #endregion //LoadAutoPictElement

        #region LoadCFElement

        /// <summary>
        /// Reads the CF enumeration value. SaveCFElement writes it back through CF.Value, so only
        /// CF values that were loaded or set elsewhere are emitted.
        /// </summary>
        private static void LoadCFElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            ST_CF cf;
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.ReadCFElement(partManager, out cf);

            // The enum is kept as read, with no check on its range here.
            shapeData.CF = cf;
        }
        #endregion //LoadCFElement

        #region LoadCheckedElement

        /// <summary>
        /// Checked is held as an integer rather than a bool. SaveCheckedElement writes the same
        /// integer back whenever one was stored.
        /// </summary>
        private static void LoadCheckedElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            int checkedState;
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.ReadCheckedElement(partManager, out checkedState);

            // After this assignment Checked is non-null, so the element is written back on save
            // even when the value read is zero.
            shapeData.Checked = checkedState;
        }
        #endregion //LoadCheckedElement

        #region LoadClientDataElement

        /// <summary>
        /// Records the object type from ClientData. SaveClientDataElement writes it unconditionally
        /// as the opening of the ClientData element.
        /// </summary>
        private static void LoadClientDataElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            OfficeOpenXmlExcel.ST_ObjectType objectType;
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.ReadClientDataElement(partManager, out objectType);

            // A later ClientData inside the same shape would overwrite this value, because only
            // one object type is kept per shape.
            shapeData.ObjectType = objectType;
        }
        #endregion //LoadClientDataElement

        #region LoadColHiddenElement

        /// <summary>
        /// Stores the column-hidden flag. For comments this value is recomputed from the worksheet
        /// by VisitWorksheetCellComment before saving.
        /// </summary>
        private static void LoadColHiddenElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            bool colHidden;
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.ReadColHiddenElement(partManager, out colHidden);

            shapeData.ColHidden = colHidden;
        }
        #endregion //LoadColHiddenElement

        #region LoadColumnElement

        /// <summary>
        /// Stores the column index read from the element. VisitWorksheetCellComment replaces it
        /// with the comment cell's ColumnIndexInternal before saving.
        /// </summary>
        private static void LoadColumnElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            int column;
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.ReadColumnElement(partManager, out column);

            shapeData.Column = column;
        }
        #endregion //LoadColumnElement

        #region LoadDefaultSizeElement

        /// <summary>
        /// Stores DefaultSize so that SaveDefaultSizeElement, which returns on null, writes it
        /// back.
        /// </summary>
        private static void LoadDefaultSizeElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            bool defaultSize;
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.ReadDefaultSizeElement(partManager, out defaultSize);

            shapeData.DefaultSize = defaultSize;
        }
        #endregion //LoadDefaultSizeElement

        #region LoadDropLinesElement

        /// <summary>
        /// Stores the integer DropLines value. SaveDropLinesElement writes it back whenever it is
        /// non-null.
        /// </summary>
        private static void LoadDropLinesElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            int dropLines;
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.ReadDropLinesElement(partManager, out dropLines);

            shapeData.DropLines = dropLines;
        }
        #endregion //LoadDropLinesElement

        #region LoadDropStyleElement

        /// <summary>
        /// DropStyle is kept as raw text. SaveDropStyleElement skips both null and empty strings,
        /// so an empty DropStyle element is not written back.
        /// </summary>
        private static void LoadDropStyleElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            string dropStyle;
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.ReadDropStyleElement(partManager, out dropStyle);

            shapeData.DropStyle = dropStyle;
        }
        #endregion //LoadDropStyleElement

        #region LoadDxElement

        /// <summary>
        /// Stores the integer Dx value for round-tripping through SaveDxElement.
        /// </summary>
        private static void LoadDxElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            int dx;
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.ReadDxElement(partManager, out dx);

            shapeData.Dx = dx;
        }
        #endregion //LoadDxElement

        #region LoadFirstButtonElement

        /// <summary>
        /// Stores FirstButton so SaveFirstButtonElement, which skips null, writes it back.
        /// </summary>
        private static void LoadFirstButtonElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            bool firstButton;
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.ReadFirstButtonElement(partManager, out firstButton);

            shapeData.FirstButton = firstButton;
        }
        #endregion //LoadFirstButtonElement

        #region LoadFmlaLinkElement

        /// <summary>
        /// FmlaLink is kept as text, and a missing value becomes the empty string.
        /// </summary>
        private static void LoadFmlaLinkElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            string fmlaLink;
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.ReadFmlaLinkElement(partManager, out fmlaLink);

            // Because SaveFmlaLinkElement skips null and empty strings alike, an empty link read
            // here is not written back. VisitWorksheetShape can also replace this text with the
            // shape's FormulaLinkCell reference.
            shapeData.FmlaLink = fmlaLink ?? string.Empty;
        }
        #endregion //LoadFmlaLinkElement

        #region LoadFmlaMacroElement

        /// <summary>
        /// Unlike the other formula elements, the macro text is parsed into a Formula object.
        /// Saving then goes through GetSerializableFormula rather than writing the text back.
        /// </summary>
        private static void LoadFmlaMacroElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            string fmlaMacro;
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.ReadFmlaMacroElement(partManager, out fmlaMacro);

            // Any failure below, from the manager cast to the parse, is swallowed. FmlaMacro then
            // keeps its previous value, normally null, and the element is omitted on save.
            try
            {
                // The workbook is needed so the formula context can resolve names and references
                // while parsing.
                ObjectModelExcelDocumentManager manager = GetExcelDocumentManager(partManager);
                Workbook workbook = manager.Workbook;
                // The context uses the worksheet found on the context stack, which may be null,
                // plus invariant culture, A1 references and the Macro formula type. The same
                // culture and mode are expected by the preprocessor and parser below.
                FormulaContext context = FormulaParser.CreateFormulaContext(workbook, partManager.ContextStack.Get<Worksheet>(), null, -1, CultureInfo.InvariantCulture, CellReferenceMode.A1, FormulaType.Macro);

                string formulaString = fmlaMacro;
                // The loaded text is preprocessed in place before parsing, using the same step the
                // XLSX workbook loader applies to formulas.
                WorkbookLoadManagerExcel2007.PreprocessLoadedFormula(ref formulaString);

                // External workbook references in the macro are resolved against the load
                // manager's ordered external-reference list.
                shapeData.FmlaMacro = Formula.Parse(formulaString, FormulaType.Macro, context, manager.LoadManager.OrderedExternalReferences);
            }
            catch (Exception) { }
        } 
        #endregion // LoadFmlaMacroElement

        #region LoadFmlaRangeElement

        /// <summary>
        /// FmlaRange is kept as text, with a missing value turned into the empty string.
        /// SaveFmlaRangeElement skips empty strings.
        /// </summary>
        private static void LoadFmlaRangeElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            string fmlaRange;
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.ReadFmlaRangeElement(partManager, out fmlaRange);

            // An empty range is therefore not written back on save.
            shapeData.FmlaRange = fmlaRange ?? string.Empty;
        }
        #endregion //LoadFmlaRangeElement

        #region LoadImageDataElement

        /// <summary>
        /// Resolves a VML imagedata element to image content and attaches it to the current shape.
        /// Header/footer saving in SaveCore uses the result to recreate image parts.
        /// </summary>
        private static void LoadImageDataElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            string chromakey, cropleft, croptop, cropright, cropbottom, driver, gain, method, phoneBrightness;
            bool? grayScale, hidden;
            string href, blackLevel, contrast, gamma, movie, orgScrollLeft;
            float? scaleHeight;
            bool? scaleX;
            float? scaleWidth;
            string src, targetFrame, title, titleFormat;
            // Every attribute of the element has to be supplied as an out parameter, but only src
            // is used below.
            VmlNamespace.ReadImagedataElement(partManager, out chromakey, out cropleft, out croptop, out cropright, out cropbottom, out driver, out gain, out method, out phoneBrightness, out grayScale, out hidden, out href, out blackLevel, out contrast, out gamma, out movie, out orgScrollLeft, out scaleHeight, out scaleX, out scaleWidth, out src, out targetFrame, out title, out titleFormat);

            // Without src there is nothing to resolve, so the shape keeps no image.
            if (src == null)
                return;

            ObjectModelExcelDocumentManager excelDocumentManager = GetExcelDocumentManager(partManager);
            // The src value is used as the key into the active part's relationship data.
            // Relationship targets that are not ImageData are ignored.
            ImageData imageData = excelDocumentManager.GetRelationshipDataFromActivePart(src) as ImageData;

            // A null result covers both a missing relationship and a non-image target.
            if (imageData == null)
                return;

            // ImageId is set only after the image has resolved, so the two fields are always set
            // together.
            shapeData.ImageId = src;
            // The holder wraps the image together with a preferred format, which SaveCore passes
            // to CreateImagePart.
            shapeData.ImageHolder = XlsxUtilities.GetImageHolder(imageData);
        }
        #endregion //LoadImageDataElement

        #region LoadIncElement

        /// <summary>
        /// Stores the integer Inc value so SaveIncElement writes it back.
        /// </summary>
        private static void LoadIncElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            int inc;
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.ReadIncElement(partManager, out inc);

            shapeData.Inc = inc;
        }
        #endregion //LoadIncElement

        #region LoadLCTElement

        /// <summary>
        /// LCT is kept as text. SaveLCTElement skips null and empty strings.
        /// </summary>
        private static void LoadLCTElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            string lct;
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.ReadLCTElement(partManager, out lct);

            // A missing value stays null here, unlike the FmlaLink and FmlaRange loaders, which
            // substitute the empty string.
            shapeData.LCT = lct;
        }
        #endregion //LoadLCTElement

        #region LoadLockElement

        /// <summary>
        /// The lock element can belong to a shapetype or to a shape, so both kinds of data are
        /// looked up before deciding where to store it.
        /// </summary>
        private static void LoadLockElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            // Both lookups can succeed at once, for example when a shapetype's data was pushed and
            // is still visible on the stack.
            LegacyShapeTypeData shapeTypeData = partManager.ContextStack.Get<LegacyShapeTypeData>();

            // With neither a shape nor a shapetype in context, the element is ignored.
            if (shapeData == null && shapeTypeData == null)
                return;

            ST_Ext? ext;
            bool? grouping, rotation, selection, adjustHandles, cropping, position, text;
            bool? shapeType, verticies, aspectRatio, edit;
            
            // The out parameters are passed in a different order from the declarations above. Only
            // ext, shapeType and rotation are kept below.
            OfficeNamespace.ReadLockElement(partManager, out ext, out grouping, out selection, out adjustHandles, out cropping, out rotation, out position, out text, out verticies, out aspectRatio, out edit, out shapeType);

            // A new lock object replaces any earlier one on the owner, so the last lock element
            // read wins.
            var lockData = new LegacyShapeLockData();
            // Shapetype data takes precedence. When both lookups return data, the lock goes to the
            // shapetype and the shape gets none.
            if (shapeTypeData != null)
                shapeTypeData.LockElement = lockData;
            else
            if (shapeData != null)
                shapeData.LockElement = lockData;

            // Only these three attributes survive. SaveLockElement writes them back and passes
            // null for every other lock attribute.
            lockData.Ext = ext;
            lockData.ShapeType = shapeType;
            lockData.Rotation = rotation;
        }
        #endregion //LoadLockElement

        #region LoadMapOCXElement

        /// <summary>
        /// Stores MapOCX so SaveMapOCXElement writes it back when it is non-null.
        /// </summary>
        private static void LoadMapOCXElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            bool mapOCX;
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.ReadMapOCXElement(partManager, out mapOCX);

            shapeData.MapOCX = mapOCX;
        }
        #endregion //LoadMapOCXElement

        #region LoadMaxElement

        /// <summary>
        /// Stores the integer Max value for SaveMaxElement.
        /// </summary>
        private static void LoadMaxElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            int max;
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.ReadMaxElement(partManager, out max);

            shapeData.Max = max;
        }
        #endregion //LoadMaxElement

        #region LoadMinElement

        /// <summary>
        /// Stores the integer Min value for SaveMinElement.
        /// </summary>
        private static void LoadMinElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            int min;
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.ReadMinElement(partManager, out min);

            shapeData.Min = min;
        }
        #endregion //LoadMinElement

        #region LoadMoveWithCellsElement

        /// <summary>
        /// Stores MoveWithCells as read. For shapes that are not comments, VisitWorksheetShape
        /// overwrites it from the shape's PositioningMode before saving.
        /// </summary>
        private static void LoadMoveWithCellsElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            bool moveWithCells;
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.ReadMoveWithCellsElement(partManager, out moveWithCells);

            shapeData.MoveWithCells = moveWithCells;
        }
        #endregion //LoadMoveWithCellsElement

        #region LoadNoThreeDElement

        /// <summary>
        /// Stores NoThreeD so that SaveNoThreeDElement writes it back.
        /// </summary>
        private static void LoadNoThreeDElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            bool noThreeD;
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.ReadNoThreeDElement(partManager, out noThreeD);

            shapeData.NoThreeD = noThreeD;
        }
        #endregion //LoadNoThreeDElement

        #region LoadPageElement

        /// <summary>
        /// Stores the integer Page value for SavePageElement.
        /// </summary>
        private static void LoadPageElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            int page;
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.ReadPageElement(partManager, out page);

            shapeData.Page = page;
        }
        #endregion //LoadPageElement

        #region LoadPathElement

        /// <summary>
        /// As with the lock element, a path element can belong to a shapetype or a shape, and the
        /// shapetype wins when both are found on the stack.
        /// </summary>
        private static void LoadPathElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            LegacyShapeTypeData shapeTypeData = partManager.ContextStack.Get<LegacyShapeTypeData>();

            if (shapeData == null && shapeTypeData == null)
                return;

            string connectAngles, connectLocations, connectorPoints, path;
            bool? fillOk, strokeOk, shadowOk, arrowOk, gradientShapeOk, textPathOk, insetPenOk;
            ST_ConnectType? connectType;
            string limo, textBoxRectangle;
            bool? extrusionOk;

            // All path attributes are read, but only the six flags and the connect type assigned
            // below are kept. SavePathElement passes null for every other attribute.
            VmlNamespace.ReadPathElement(partManager, out connectAngles, out connectLocations, out connectorPoints, out path, out fillOk, out strokeOk, out shadowOk, out arrowOk, out gradientShapeOk, out textPathOk, out insetPenOk, out connectType, out limo, out textBoxRectangle, out extrusionOk);

            // A fresh path object is attached before its fields are filled. It is a reference, so
            // the assignments below still reach the owner.
            var pathData = new LegacyShapePathData();
            if (shapeTypeData != null)
                shapeTypeData.PathElement = pathData;
            else
            if (shapeData != null)
                shapeData.PathElement = pathData;

            // Each kept value stays nullable, and a null is passed through to the writer
            // unchanged.
            pathData.ShadowOk = shadowOk;
            pathData.ExtrusionOk = extrusionOk;
            pathData.StrokeOk = strokeOk;
            pathData.FillOk = fillOk;
            pathData.GradientShapeOk = gradientShapeOk;
            pathData.ConnectType = connectType;
        }
        #endregion //LoadPathElement

        #region LoadPrintObjectElement

        /// <summary>
        /// Stores PrintObject so that SavePrintObjectElement writes it back.
        /// </summary>
        private static void LoadPrintObjectElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            bool printObject;
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.ReadPrintObjectElement(partManager, out printObject);

            shapeData.PrintObject = printObject;
        }
        #endregion //LoadPrintObjectElement

        #region LoadRowElement

        /// <summary>
        /// Stores the row index read from the element. For comments, VisitWorksheetCellComment
        /// replaces it with the comment cell's RowIndex.
        /// </summary>
        private static void LoadRowElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            int row;
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.ReadRowElement(partManager, out row);

            shapeData.Row = row;
        }
        #endregion //LoadRowElement

        #region LoadRowHiddenElement

        /// <summary>
        /// Stores the row-hidden flag. For comments it is recomputed from the worksheet before
        /// saving.
        /// </summary>
        private static void LoadRowHiddenElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            bool rowHidden;
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.ReadRowHiddenElement(partManager, out rowHidden);

            shapeData.RowHidden = rowHidden;
        }
        #endregion //LoadRowHiddenElement

        #region LoadSelElement

        /// <summary>
        /// Stores the integer Sel value.
        /// </summary>
        private static void LoadSelElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            int sel;
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.ReadSelElement(partManager, out sel);

            shapeData.Sel = sel;
        }
        #endregion //LoadSelElement

        #region LoadSelTypeElement

        /// <summary>
        /// SelType is kept as raw text, and a null value stays null.
        /// </summary>
        private static void LoadSelTypeElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            string selType;
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.ReadSelTypeElement(partManager, out selType);

            shapeData.SelType = selType;
        }
        #endregion //LoadSelTypeElement

        #region LoadShadowElement

        /// <summary>
        /// The shadow's attributes are read only to consume the element. The shape just remembers
        /// that a shadow existed, and SaveShadowElement later writes a fixed shadow rather than the
        /// loaded one.
        /// </summary>
        private static void LoadShadowElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;
            
            string color;
            bool? obscured;
            ST_ShadowType? type;
            bool? hidden;
            string id, offset, offset2, opacity, origin, matrix, on;

            VmlNamespace.ReadShadowElement(partManager, out color, out obscured, out type, out hidden, out id, out offset, out offset2, out opacity, out origin, out matrix, out on);

            // A shadow element seen on any shape sets this flag, and nothing in this file clears
            // it.
            shapeData.HasShadow = true;
        }
        #endregion //LoadShadowElement

        #region LoadShapeElement

        /// <summary>
        /// Creates the data object for one VML shape. Every later child callback for that shape,
        /// such as ClientData, Anchor or imagedata, finds this object on the context stack.
        /// </summary>
        private static void LoadShapeElement(XmlPartManagerBase partManager)
        {
            // The list is the one pushed by LoadXmlElement. A shape met without it is not
            // recorded.
            List<LegacyShapeData> data = partManager.ContextStack.Get<List<LegacyShapeData>>();
            if (data == null)
                return;

            string id, style, href, target, cssClass, title, alt, coordSize, coordOrigin, wrapCoords;
            bool? print;
            string spId;
            bool? oned;
            string regroupId;
            bool? doubleClickNotify, button, userHidden, bullet, hr, hrStd, hrNoShade;
            float? hrPct;
            ST_HrAlign? hrAlign;
            bool? allowInCell, allowOverlap, userDrawn;
            string borderTopColor, borderLeftColor, borderBottomColor, borderRightColor, dgmLayout, dgmNodeKind, dgmLayoutMRU;
            ST_InsetMode? insetMode;
            string chromakey;
            bool? filled;
            string fillColor, opacity;
            bool? stroked;
            string strokeColor, strokeWeight;
            bool? insetPen;
            float? spt;
            ST_ConnectorType? connectorType;
            ST_BWMode? bwMode, bwPure, bwNormal;
            bool? forceDash, oleIcon, ole, preferRelative, clipToWrap, clip;
            string type, adj, path, gfxData, equationXml;

            // All shape attributes must be supplied as out parameters, but only the seven used in
            // the initializer below are kept.
            VmlNamespace.ReadShapeElement(partManager, out id, out style, out href, out target, out cssClass, out title, out alt, out coordSize, out coordOrigin, out wrapCoords, out print, out spId, out oned, out regroupId, out doubleClickNotify, out button, out userHidden, out bullet, out hr, out hrStd, out hrNoShade, out hrPct, out hrAlign, out allowInCell, out allowOverlap, out userDrawn, out borderTopColor, out borderLeftColor, out borderBottomColor, out borderRightColor, out dgmLayout, out dgmNodeKind, out dgmLayoutMRU, out insetMode, out chromakey, out filled, out fillColor, out opacity, out stroked, out strokeColor, out strokeWeight, out insetPen, out spt, out connectorType, out bwMode, out bwPure, out bwNormal, out forceDash, out oleIcon, out ole, out preferRelative, out clipToWrap, out clip, out type, out adj, out path, out gfxData, out equationXml);
            
            // These are exactly the attributes SaveShapeElement writes back from the data. Fill
            // attributes are not kept and are recomputed from the shape's resolved fill on save.
            var item = new LegacyShapeData
            {
                ShapeId = id,
                SpId = spId,
                Type = type,
                Style = style,
                Stroked = stroked,
                StrokeColor = strokeColor,
                InsetMode = insetMode,
            };

            // Adding to the list that became LoadedData in LoadXmlElement is what exposes the
            // shape to the code that consumes the loaded part.
            data.Add(item);
            // Pushing makes this object the LegacyShapeData that the child-element callbacks find.
            partManager.ContextStack.Push(item);
        }
        #endregion //LoadShapeElement

        #region LoadShapetypeElement

        /// <summary>
        /// Reads a shapetype only to give its child stroke, path and lock elements a target. The
        /// shapetype itself is not added to the loaded list.
        /// </summary>
        private static void LoadShapetypeElement(XmlPartManagerBase partManager)
        {
            List<LegacyShapeData> data = partManager.ContextStack.Get<List<LegacyShapeData>>();
            if (data == null)
                return;

            string id, style, href, target, cssClass, title, alt, coordSize, coordOrigin, wrapCoords;
            bool? print;
            string spId;
            bool? oned;
            string regroupId;
            bool? doubleClickNotify, button, userHidden, bullet, hr, hrStd, hrNoShade;
            float? hrPct;
            ST_HrAlign? hrAlign;
            bool? allowInCell, allowOverlap, userDrawn;
            string borderTopColor, borderLeftColor, borderBottomColor, borderRightColor, dgmLayout, dgmNodeKind, dgmLayoutMRU;
            ST_InsetMode? insetMode;
            string chromakey;
            bool? filled;
            string fillColor, opacity;
            bool? stroked;
            string strokeColor, strokeWeight;
            bool? insetPen;
            float? spt;
            ST_ConnectorType? connectorType;
            ST_BWMode? bwMode, bwPure, bwNormal;
            bool? forceDash, oleIcon, ole, preferRelative, clipToWrap, clip;
            string adj, path, master;

            // None of the attribute values read here are stored. The LegacyShapeTypeData created
            // below starts empty.
            VmlNamespace.ReadShapetypeElement(partManager, out id, out style, out href, out target, out cssClass, out title, out alt, out coordSize, out coordOrigin, out wrapCoords, out print, out spId, out oned, out regroupId, out doubleClickNotify, out button, out userHidden, out bullet, out hr, out hrStd, out hrNoShade, out hrPct, out hrAlign, out allowInCell, out allowOverlap, out userDrawn, out borderTopColor, out borderLeftColor, out borderBottomColor, out borderRightColor, out dgmLayout, out dgmNodeKind, out dgmLayoutMRU, out insetMode, out chromakey, out filled, out fillColor, out opacity, out stroked, out strokeColor, out strokeWeight, out insetPen, out spt, out connectorType, out bwMode, out bwPure, out bwNormal, out forceDash, out oleIcon, out ole, out preferRelative, out clipToWrap, out clip, out adj, out path, out master);
            
            var shapeTypeData = new LegacyShapeTypeData();
            // Pushing this object is what lets LoadStrokeElement, LoadPathElement and
            // LoadLockElement attach their data to the shapetype.
            partManager.ContextStack.Push(shapeTypeData);
        }
        #endregion //LoadShapetypeElement

        #region LoadSizeWithCellsElement

        /// <summary>
        /// Stores SizeWithCells as read. For shapes that are not comments, VisitWorksheetShape
        /// recomputes it from PositioningMode.
        /// </summary>
        private static void LoadSizeWithCellsElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            bool sizeWithCells;
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.ReadSizeWithCellsElement(partManager, out sizeWithCells);

            shapeData.SizeWithCells = sizeWithCells;
        }
        #endregion //LoadSizeWithCellsElement

        #region LoadStrokeElement

        /// <summary>
        /// Stroke data is stored only on shapetypes. A stroke element with no LegacyShapeTypeData
        /// on the stack is dropped.
        /// </summary>
        private static void LoadStrokeElement(XmlPartManagerBase partManager)
        {
            LegacyShapeTypeData shapeData = partManager.ContextStack.Get<LegacyShapeTypeData>();
            if (shapeData == null)
                return;

            string id;
            bool? on;
            string weight, color, opacity;
            ST_StrokeLineStyle? lineStyle;
            decimal? miterLimit;
            ST_StrokeJoinStyle? joinStyle;
            ST_StrokeEndCap? endCap;
            string dashStyle;
            ST_FillType? fillType;
            string src;
            ST_ImageAspect? imageAspect;
            string imageSize;
            bool? imageAlignShape;
            string color2;
            ST_StrokeArrowType? startArrow;
            ST_StrokeArrowWidth? startArrowWidth;
            ST_StrokeArrowLength? startArrowLength;
            ST_StrokeArrowType? endArrow;
            ST_StrokeArrowWidth? endArrowWidth;
            ST_StrokeArrowLength? endArrowLength;
            string href, altHref, title;
            bool? forceDash;
            string relId;
            bool? insetPen;
            string relPict;

            // Of all the stroke attributes read, only joinStyle is kept below.
            VmlNamespace.ReadStrokeElement(partManager, out id, out on, out weight, out color, out opacity, out lineStyle, out miterLimit, out joinStyle, out endCap, out dashStyle, out fillType, out src, out imageAspect, out imageSize, out imageAlignShape, out color2, out startArrow, out startArrowWidth, out startArrowLength, out endArrow, out endArrowWidth, out endArrowLength, out href, out altHref, out title, out forceDash, out relId, out insetPen, out relPict);

            // The stroke object is replaced rather than merged, so a second stroke element in the
            // same shapetype overwrites the first.
            shapeData.StrokeElement = new LegacyShapeStrokeData
            {
                JoinStyle = joinStyle,
            };
        }
        #endregion //LoadStrokeElement

        #region LoadTextHAlignElement

        /// <summary>
        /// A missing alignment becomes the empty string, and SaveTextHAlignElement checks only for
        /// null. Any TextHAlign element that was loaded is therefore written back, even with empty
        /// text.
        /// </summary>
        private static void LoadTextHAlignElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            string textHAlign;
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.ReadTextHAlignElement(partManager, out textHAlign);

            shapeData.TextHAlign = textHAlign ?? string.Empty;
        }
        #endregion //LoadTextHAlignElement

        #region LoadTextVAlignElement

        /// <summary>
        /// Same handling as TextHAlign: null becomes empty here, and the save side only skips null.
        /// </summary>
        private static void LoadTextVAlignElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            string textVAlign;
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.ReadTextVAlignElement(partManager, out textVAlign);

            shapeData.TextVAlign = textVAlign ?? string.Empty;
        }
        #endregion //LoadTextVAlignElement

        #region LoadValElement

        /// <summary>
        /// Stores the integer Val value for SaveValElement.
        /// </summary>
        private static void LoadValElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            int val;
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.ReadValElement(partManager, out val);

            shapeData.Val = val;
        }
        #endregion //LoadValElement

        #region LoadVisibleElement

        /// <summary>
        /// Stores the Visible flag. On save, the visitors reset it: VisitWorksheetShape clears it
        /// to null, and VisitWorksheetCellComment sets it from the comment.
        /// </summary>
        private static void LoadVisibleElement(XmlPartManagerBase partManager)
        {
            LegacyShapeData shapeData = partManager.ContextStack.Get<LegacyShapeData>();
            if (shapeData == null)
                return;

            bool visible;
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.ReadVisibleElement(partManager, out visible);

            shapeData.Visible = visible;
        }
        #endregion //LoadVisibleElement

        #region LoadXmlElement

        /// <summary>
        /// Runs first for every drawing part. It creates the list that collects all shapes in
        /// document order.
        /// </summary>
        private static void LoadXmlElement(XmlPartManagerBase partManager)
        {
            var shapeData = new List<LegacyShapeData>();
            // Setting LoadedData exposes the list as the part's result, so shapes added later by
            // LoadShapeElement appear in it without further steps.
            partManager.LoadedData = shapeData;
            // The pushed list is what LoadShapeElement and LoadShapetypeElement look for before
            // doing anything.
            partManager.ContextStack.Push(shapeData);
        }

        #endregion
        #endregion
        
        #region Save

        #region SaveAnchorElement

        /// <summary>
        /// The Anchor element is written unconditionally, so every saved shape carries the eight
        /// AnchorData values.
        /// </summary>
        private void SaveAnchorElement(LegacyShapeData shapeData)
        {
            // The values are joined with ", ", so AnchorData 1, 15, 0, 2, 3, 15, 4, 7 becomes "1,
            // 15, 0, 2, 3, 15, 4, 7". That form parses back to the same values in
            // LoadAnchorElement.
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.WriteAnchorElement(this, string.Join(", ", shapeData.AnchorData));
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveAnchorElement

        #region SaveAutoFillElement

        /// <summary>
        /// Follows the pattern shared by the Save* element helpers below: return on null, otherwise
        /// write the start element with its value and then close it.
        /// </summary>
        private void SaveAutoFillElement(LegacyShapeData shapeData)
        {
            // Null means the element was neither loaded nor set, so it is left out of the output.
            if (shapeData.AutoFill == null)
                return;

            // Every Write*Element call leaves its element open, which is why each one is followed
            // by WriteEndElement.
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.WriteAutoFillElement(this, shapeData.AutoFill.Value);
            // Leaving out this end call would nest the next ClientData child inside this element.
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveAutoFillElement

        #region SaveAutoLineElement

        private void SaveAutoLineElement(LegacyShapeData shapeData)
        {
            if (shapeData.AutoLine == null)
                return;

            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.WriteAutoLineElement(this, shapeData.AutoLine.Value);
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveAutoLineElement

        #region SaveAutoPictElement

        private void SaveAutoPictElement(LegacyShapeData shapeData)
        {
            if (shapeData.AutoPict == null)
                return;

            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.WriteAutoPictElement(this, shapeData.AutoPict.Value);
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveAutoPictElement

        #region SaveCFElement

        private void SaveCFElement(LegacyShapeData shapeData)
        {
            if (shapeData.CF == null)
                return;

            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.WriteCFElement(this, shapeData.CF.Value);
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveCFElement

        #region SaveCheckedElement

        private void SaveCheckedElement(LegacyShapeData shapeData)
        {
            if (shapeData.Checked == null)
                return;

            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.WriteCheckedElement(this, shapeData.Checked.Value);
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveCheckedElement

        #region SaveClientDataElement

        /// <summary>
        /// Writes the ClientData element and its children. Elements appear in the output in exactly
        /// the order of these calls, so any new child must be inserted at its intended position.
        /// </summary>
        private void SaveClientDataElement(WorkbookSaveManagerExcel2007 saveManager, LegacyShapeData shapeData)
        {
            // The object type is always written and opens the element. All calls up to the
            // WriteEndElement at the end write its children.
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.WriteClientDataElement(this, shapeData.ObjectType);
            // Path and lock data from the shape are written inside ClientData here. Shapetypes
            // write the same elements from SaveShapetypeElement.
            this.SavePathElement(shapeData.PathElement);
            this.SaveLockElement(shapeData.LockElement);
            // A textbox cached by OnUnknownStructureLoaded is replayed unchanged at this position.
            if (shapeData.TextBoxCache != null)
                this.XmlWriteManager.WriteUnknownStructure(shapeData.TextBoxCache);
            this.SaveMoveWithCellsElement(shapeData);
            this.SaveSizeWithCellsElement(shapeData);
            // Anchor has no null check and always appears after MoveWithCells and SizeWithCells.
            this.SaveAnchorElement(shapeData);
            this.SaveRowElement(shapeData);
            this.SaveColumnElement(shapeData);
            this.SaveVisibleElement(shapeData);
            this.SaveRowHiddenElement(shapeData);
            this.SaveColHiddenElement(shapeData);
            this.SaveDefaultSizeElement(shapeData);
            this.SavePrintObjectElement(shapeData);
            this.SaveAutoFillElement(shapeData);
            this.SaveAutoLineElement(shapeData);
            this.SaveValElement(shapeData);
            this.SaveMinElement(shapeData);
            this.SaveMaxElement(shapeData);
            this.SaveIncElement(shapeData);
            this.SavePageElement(shapeData);
            this.SaveDxElement(shapeData);
            this.SaveCFElement(shapeData);
            this.SaveAutoPictElement(shapeData);
            this.SaveMapOCXElement(shapeData);
            this.SaveFmlaLinkElement(shapeData);
            // Only the macro writer needs the save manager, because it has to turn the parsed
            // Formula back into text.
            this.SaveFmlaMacroElement(saveManager, shapeData);
            this.SaveFmlaRangeElement(shapeData);
            this.SaveSelElement(shapeData);
            this.SaveSelTypeElement(shapeData);
            this.SaveLCTElement(shapeData);
            this.SaveDropStyleElement(shapeData);
            this.SaveDropLinesElement(shapeData);
            this.SaveTextHAlignElement(shapeData);
            this.SaveTextVAlignElement(shapeData);
            this.SaveCheckedElement(shapeData);
            this.SaveNoThreeDElement(shapeData);
            this.SaveFirstButtonElement(shapeData);

            // Closes the ClientData element opened by WriteClientDataElement.
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveClientDataElement

        #region SaveColHiddenElement

        /// <summary>
        /// Writes ColHidden only when set. For comments the value comes from the worksheet, so it
        /// is always present for them.
        /// </summary>
        private void SaveColHiddenElement(LegacyShapeData shapeData)
        {
            if (shapeData.ColHidden == null)
                return;

            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.WriteColHiddenElement(this, shapeData.ColHidden.Value);
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveColHiddenElement

        #region SaveColumnElement

        private void SaveColumnElement(LegacyShapeData shapeData)
        {
            if (shapeData.Column == null)
                return;

            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.WriteColumnElement(this, shapeData.Column.Value);
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveColumnElement

        #region SaveDefaultSizeElement

        private void SaveDefaultSizeElement(LegacyShapeData shapeData)
        {
            if (shapeData.DefaultSize == null)
                return;

            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.WriteDefaultSizeElement(this, shapeData.DefaultSize.Value);
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveDefaultSizeElement

        #region SaveDropLinesElement

        private void SaveDropLinesElement(LegacyShapeData shapeData)
        {
            if (shapeData.DropLines == null)
                return;

            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.WriteDropLinesElement(this, shapeData.DropLines.Value);
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveDropLinesElement

        #region SaveDropStyleElement

        /// <summary>
        /// String-valued elements such as DropStyle use IsNullOrEmpty, so an empty string is
        /// treated the same as absent.
        /// </summary>
        private void SaveDropStyleElement(LegacyShapeData shapeData)
        {
            // For example, DropStyle "" writes nothing, while DropStyle "combo" writes one
            // element.
            if (string.IsNullOrEmpty(shapeData.DropStyle))
                return;

            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.WriteDropStyleElement(this, shapeData.DropStyle);
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveDropStyleElement

        #region SaveDxElement

        private void SaveDxElement(LegacyShapeData shapeData)
        {
            if (shapeData.Dx == null)
                return;

            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.WriteDxElement(this, shapeData.Dx.Value);
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveDxElement

        #region SaveFirstButtonElement

        private void SaveFirstButtonElement(LegacyShapeData shapeData)
        {
            if (shapeData.FirstButton == null)
                return;

            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.WriteFirstButtonElement(this, shapeData.FirstButton.Value);
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveFirstButtonElement

        #region SaveFmlaLinkElement

        /// <summary>
        /// FmlaLink may hold loaded text, or an A1 reference produced by VisitWorksheetShape from
        /// the shape's FormulaLinkCell.
        /// </summary>
        private void SaveFmlaLinkElement(LegacyShapeData shapeData)
        {
            if (string.IsNullOrEmpty(shapeData.FmlaLink))
                return;

            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.WriteFmlaLinkElement(this, shapeData.FmlaLink);
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveFmlaLinkElement

        #region SaveFmlaMacroElement

        /// <summary>
        /// Writes the macro formula only when LoadFmlaMacroElement parsed one successfully, or it
        /// was set elsewhere.
        /// </summary>
        private void SaveFmlaMacroElement(WorkbookSaveManagerExcel2007 saveManager, LegacyShapeData shapeData)
        {
            if (shapeData.FmlaMacro == null)
                return;

            // The formula is turned back into text by the save manager, not by writing the
            // original loaded text.
            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.WriteFmlaMacroElement(this, saveManager.GetSerializableFormula(shapeData.FmlaMacro));
            this.XmlWriteManager.WriteEndElement();
        } 
        #endregion // SaveFmlaMacroElement

        #region SaveFmlaRangeElement

        private void SaveFmlaRangeElement(LegacyShapeData shapeData)
        {
            if (string.IsNullOrEmpty(shapeData.FmlaRange))
                return;

            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.WriteFmlaRangeElement(this, shapeData.FmlaRange);
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveFmlaRangeElement

        #region SaveIncElement

        private void SaveIncElement(LegacyShapeData shapeData)
        {
            if (shapeData.Inc == null)
                return;

            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.WriteIncElement(this, shapeData.Inc.Value);
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveIncElement

        #region SaveLCTElement

        private void SaveLCTElement(LegacyShapeData shapeData)
        {
            if (string.IsNullOrEmpty(shapeData.LCT))
                return;

            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.WriteLCTElement(this, shapeData.LCT);
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveLCTElement

        #region SaveLockElement

        /// <summary>
        /// Writes a lock element for either a shape or a shapetype. A null lock object writes
        /// nothing.
        /// </summary>
        private void SaveLockElement(LegacyShapeLockData lockData)
        {
            if (lockData == null)
                return;

            // Only ext, rotation and shapeType are passed, and every other lock attribute is null.
            // For the built-in shapetype in SaveXmlElement this writes ext edit with the
            // shape-type flag true.
            OfficeNamespace.WriteLockElement(this, lockData.Ext, default(bool?), default(bool?), default(bool?), default(bool?), lockData.Rotation, default(bool?), default(bool?), default(bool?), default(bool?), default(bool?), lockData.ShapeType);
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveLockElement

        #region SaveMaxElement

        private void SaveMaxElement(LegacyShapeData shapeData)
        {
            if (shapeData.Max == null)
                return;

            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.WriteMaxElement(this, shapeData.Max.Value);
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveMaxElement

        #region SaveMinElement

        private void SaveMinElement(LegacyShapeData shapeData)
        {
            if (shapeData.Min == null)
                return;

            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.WriteMinElement(this, shapeData.Min.Value);
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveMinElement
        
        #region SaveMapOCXElement

        private void SaveMapOCXElement(LegacyShapeData shapeData)
        {
            if (shapeData.MapOCX == null)
                return;

            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.WriteMapOCXElement(this, shapeData.MapOCX.Value);
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveMapOCXElement

        #region SaveMoveWithCellsElement

        private void SaveMoveWithCellsElement(LegacyShapeData shapeData)
        {
            if (shapeData.MoveWithCells == null)
                return;

            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.WriteMoveWithCellsElement(this, shapeData.MoveWithCells.Value);
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveMoveWithCellsElement

        #region SaveNoThreeDElement

        private void SaveNoThreeDElement(LegacyShapeData shapeData)
        {
            if (shapeData.NoThreeD == null)
                return;

            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.WriteNoThreeDElement(this, shapeData.NoThreeD.Value);
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveNoThreeDElement

        #region SavePageElement

        private void SavePageElement(LegacyShapeData shapeData)
        {
            if (shapeData.Page == null)
                return;

            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.WritePageElement(this, shapeData.Page.Value);
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SavePageElement

        #region SavePathElement

        /// <summary>
        /// Writes the path element from the six kept values, with null for every other path
        /// attribute. A null path object writes nothing.
        /// </summary>
        private void SavePathElement(LegacyShapePathData pathData)
        {
            if (pathData == null)
                return;

            // The argument order must match the writer's parameter order, which follows the order
            // of ReadPathElement's out parameters.
            VmlNamespace.WritePathElement(this, default(string), default(string), default(string), default(string), pathData.FillOk, pathData.StrokeOk, pathData.ShadowOk, default(bool?), pathData.GradientShapeOk, default(bool?), default(bool?), pathData.ConnectType, default(string), default(string), pathData.ExtrusionOk);
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SavePathElement

        #region SavePrintObjectElement

        private void SavePrintObjectElement(LegacyShapeData shapeData)
        {
            if (shapeData.PrintObject == null)
                return;

            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.WritePrintObjectElement(this, shapeData.PrintObject.Value);
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SavePrintObjectElement

        #region SaveRowElement

        private void SaveRowElement(LegacyShapeData shapeData)
        {
            if (shapeData.Row == null)
                return;

            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.WriteRowElement(this, shapeData.Row.Value);
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveRowElement

        #region SaveRowHiddenElement

        private void SaveRowHiddenElement(LegacyShapeData shapeData)
        {
            if (shapeData.RowHidden == null)
                return;

            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.WriteRowHiddenElement(this, shapeData.RowHidden.Value);
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveRowHiddenElement

        #region SaveSelElement

        private void SaveSelElement(LegacyShapeData shapeData)
        {
            if (string.IsNullOrEmpty(shapeData.SelType))
                return;

            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.WriteSelElement(this, shapeData.Sel);
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveSelElement

        #region SaveSelTypeElement

        /// <summary>
        /// Writes SelType only when it is neither null nor empty.
        /// </summary>
        private void SaveSelTypeElement(LegacyShapeData shapeData)
        {
            if (string.IsNullOrEmpty(shapeData.SelType))
                return;

            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.WriteSelTypeElement(this, shapeData.SelType);
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveSelTypeElement

        #region SaveShadowElement

        /// <summary>
        /// Writes the same shadow element for every shape whose HasShadow is set, whatever shadow
        /// attributes were originally loaded.
        /// </summary>
        private void SaveShadowElement()
        {
            VmlNamespace.WriteShadowElement(this, default(string), new bool?(true), new ST_ShadowType?(ST_ShadowType.single), new bool?(true), "black", default(string), default(string), default(string), default(string), default(string), default(string));
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveShadowElement

        #region SaveShapeElement

        /// <summary>
        /// Writes one VML shape element with its optional shadow and its ClientData children, then
        /// closes it.
        /// </summary>
        private void SaveShapeElement(WorkbookSaveManagerExcel2007 saveManager, LegacyShapeData shapeData)
        {
            string fillColor = null;
            // Fill is derived from the shape's resolved fill, not from loaded attributes. Only a
            // solid fill produces a color, converted to an HTML color string.
            ShapeFillSolid solidFill = shapeData.Shape.FillResolved as ShapeFillSolid;
            if (solidFill != null)
                fillColor = Utilities.ColorToHtml(Utilities.ToNative(solidFill.ColorInfo.GetResolvedColorInternal(saveManager.Workbook, false, false)));

            // A no-fill shape writes filled set to false. Any other fill type leaves both filled
            // and fillColor null.
            bool? filled = null;
            if (shapeData.Shape.FillResolved is ShapeFillNoFill)
                filled = false;

            // Only the id, style, spid, inset mode, fill, stroke and type values are supplied, and
            // every other shape attribute is passed as null.
            VmlNamespace.WriteShapeElement(this, shapeData.ShapeId, shapeData.Style,
                default(string), default(string), default(string), default(string), default(string), default(string), default(string), default(string),
                default(bool?), shapeData.SpId, default(bool?), default(string),
                default(bool?), default(bool?), default(bool?), default(bool?), default(bool?), default(bool?), default(bool?),
                default(float?), default(ST_HrAlign?), default(bool?), default(bool?), default(bool?),
                default(string), default(string), default(string), default(string), default(string), default(string), default(string),
                shapeData.InsetMode, default(string), filled, fillColor, default(string), shapeData.Stroked, shapeData.StrokeColor, default(string),
                default(bool?), default(float?), default(ST_ConnectorType?), default(ST_BWMode?), default(ST_BWMode?), default(ST_BWMode?),
                default(bool?), default(bool?), default(bool?), default(bool?), default(bool?), default(bool?),
                shapeData.Type, default(string), default(string), default(string), default(string));

            // The shadow is written before ClientData, inside the shape element.
            if (shapeData.HasShadow)
                this.SaveShadowElement();

            // ClientData is the last child of the shape.
            this.SaveClientDataElement(saveManager, shapeData);

            // Closes the shape element opened by WriteShapeElement.
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveShapeElement

        #region SaveShapetypeElement

        /// <summary>
        /// Writes a shapetype from its id, coordsize, spt and path, followed by its optional
        /// stroke, path and lock children.
        /// </summary>
        private void SaveShapetypeElement(LegacyShapeTypeData shapeTypeData)
        {
            VmlNamespace.WriteShapetypeElement(this, shapeTypeData.Id,
                default(string), default(string), default(string), default(string), default(string), default(string),
                shapeTypeData.Coordsize, default(string), default(string), default(bool?), default(string), default(bool?), default(string),
                default(bool?), default(bool?), default(bool?), default(bool?), default(bool?), default(bool?), default(bool?),
                default(float?), default(ST_HrAlign?), default(bool?), default(bool?), default(bool?),
                default(string), default(string), default(string), default(string), default(string), default(string), default(string),
                default(ST_InsetMode?), default(string), default(bool?), default(string), default(string), default(bool?), default(string), default(string), default(bool?),
                shapeTypeData.Spt, default(ST_ConnectorType?), default(ST_BWMode?), default(ST_BWMode?), default(ST_BWMode?),
                default(bool?), default(bool?), default(bool?), default(bool?), default(bool?), default(bool?),
                default(string), shapeTypeData.Path, default(string));

            // The children are written in stroke, path, lock order. Each helper returns without
            // writing when its data is null.
            this.SaveStrokeElement(shapeTypeData.StrokeElement);
            this.SavePathElement(shapeTypeData.PathElement);
            this.SaveLockElement(shapeTypeData.LockElement);

            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveShapetypeElement

        #region SaveSizeWithCellsElement

        /// <summary>
        /// Writes SizeWithCells only when set. VisitWorksheetShape leaves it null for the
        /// MoveAndSizeWithCells case and for unknown modes.
        /// </summary>
        private void SaveSizeWithCellsElement(LegacyShapeData shapeData)
        {

            if (shapeData.SizeWithCells == null)
                return;

            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.WriteSizeWithCellsElement(this, shapeData.SizeWithCells.Value);
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveSizeWithCellsElement

        #region SaveStrokeElement

        /// <summary>
        /// Writes a stroke element carrying only the join style. A null stroke object writes
        /// nothing.
        /// </summary>
        private void SaveStrokeElement(LegacyShapeStrokeData strokeData)
        {
            if (strokeData == null)
                return;

            VmlNamespace.WriteStrokeElement(this, default(string), default(bool?), default(string), default(string), default(string), default(ST_StrokeLineStyle?), default(decimal?), strokeData.JoinStyle, default(ST_StrokeEndCap?), default(string), default(ST_FillType?), default(string), default(ST_ImageAspect?), default(string), default(bool?), default(string), default(ST_StrokeArrowType?), default(ST_StrokeArrowWidth?), default(ST_StrokeArrowLength?), default(ST_StrokeArrowType?), default(ST_StrokeArrowWidth?), default(ST_StrokeArrowLength?), default(string), default(string), default(string), default(bool?), default(string), default(bool?), default(string));
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveStrokeElement

        #region SaveTextHAlignElement

        /// <summary>
        /// Only null is skipped here, not the empty string. An alignment loaded from an element
        /// with no value therefore still produces an empty element.
        /// </summary>
        private void SaveTextHAlignElement(LegacyShapeData shapeData)
        {
            if (shapeData.TextHAlign == null)
                return;

            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.WriteTextHAlignElement(this, shapeData.TextHAlign);
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveTextHAlignElement

        #region SaveTextVAlignElement

        /// <summary>
        /// Same rule as the horizontal alignment: null is skipped and the empty string is written.
        /// </summary>
        private void SaveTextVAlignElement(LegacyShapeData shapeData)
        {
            if (shapeData.TextVAlign == null)
                return;

            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.WriteTextVAlignElement(this, shapeData.TextVAlign);
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveTextVAlignElement

        #region SaveValElement

        /// <summary>
        /// Writes the integer Val only when set.
        /// </summary>
        private void SaveValElement(LegacyShapeData shapeData)
        {
            if (shapeData.Val == null)
                return;

            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.WriteValElement(this, shapeData.Val.Value);
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveValElement

        #region SaveVisibleElement

        /// <summary>
        /// Writes Visible only when non-null. For shapes other than comments, VisitWorksheetShape
        /// sets it to null and uses the style attribute instead.
        /// </summary>
        private void SaveVisibleElement(LegacyShapeData shapeData)
        {
            if (shapeData.Visible == null)
                return;

            OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.WriteVisibleElement(this, shapeData.Visible.Value);
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveVisibleElement

        #region SaveXmlElement

        /// <summary>
        /// Builds the whole VML document from the worksheet's shapes. The shapetypes needed by
        /// those shapes are written first, then one shape element for each eligible shape.
        /// </summary>
        private void SaveXmlElement(WorkbookSaveManagerExcel2007 saveManager)
        {
            // The shape list is taken from the context stack. Without one, nothing at all is
            // written, not even the root element.
            List<WorksheetShape> shapes = this.ContextStack.Get<List<WorksheetShape>>();

            if (shapes == null)
                return;

            // Collects the shape data to write, in the same order as the worksheet shape list.
            var shapesData = new List<LegacyShapeData>();
            var commentsVisible = false;
            var shapesVisible = false;

            foreach (var item in shapes)
            {
                // Only two kinds of item are written: UnknownShape items carrying loaded VML data,
                // and cell comments. Other shapes are skipped.
                var legacyShape = item as UnknownShape;

                LegacyShapeData shape = null;
                if ( null != legacyShape )
                {
                    // Loaded data is reused, so attributes kept at load time, such as ShapeId,
                    // Style, Type and the ClientData values, survive into the saved part.
                    shape = (LegacyShapeData)legacyShape.ShapeData2007;
                }
                else if ( item is WorksheetCellComment )
                {
                    // Comments start from empty data, and every value comes from the visitor
                    // below.
                    shape = new LegacyShapeData();
                }

                if ( null != shape )
                {
                    // These flags decide which built-in shapetypes are written. For example, one
                    // comment and one UnknownShape set both flags, so both shapetypes appear.
                    if ( item is WorksheetCellComment )
                        commentsVisible = true;
                    else
                        shapesVisible = true;

                    // The visitor refreshes the anchor, position, visibility and link data from
                    // the current worksheet state before writing.
                    item.Accept(UpdateLegacyShapeData.Instance, shape);

                    shapesData.Add(shape);
                }
            }

            // Shapetypes are built here rather than taken from loaded data, so shapetypes read at
            // load time are not written back.
            var shapeTypesData = new List<LegacyShapeTypeData>();

            // The comment shapetype's Id equals the Type "#_x0000_t202" that
            // VisitWorksheetCellComment assigns, without the leading "#".
            if ( commentsVisible )
            {
                // This shapetype has a stroke with miter join and a path with GradientShapeOk and
                // rect connect type, but no lock element.
                var shapeTypeData = new LegacyShapeTypeData
                {
                    Id = "_x0000_t202",
                    Coordsize = "21600,21600",
                    Spt = 202,
                    Path = "m,l,21600r21600,l21600,xe",
                    StrokeElement = new LegacyShapeStrokeData
                    {
                        JoinStyle = ST_StrokeJoinStyle.miter,
                    },
                    PathElement = new LegacyShapePathData
                    {
                        GradientShapeOk = true,
                        ConnectType = ST_ConnectType.rect,
                    },
                };
                shapeTypesData.Add(shapeTypeData);
            }

            // Written only when at least one UnknownShape with data was found, and placed after
            // the comment shapetype when both are present.
            if ( shapesVisible )
            {
                // Differs from the comment shapetype in its id and spt, in path flags that are all
                // false, and in a lock element.
                var shapeTypeData = new LegacyShapeTypeData
                {
                    Id = "_x0000_t201",
                    Coordsize = "21600,21600",
                    Spt = 201,
                    Path = "m,l,21600r21600,l21600,xe",
                    StrokeElement = new LegacyShapeStrokeData
                    {
                        JoinStyle = ST_StrokeJoinStyle.miter,
                    },
                    PathElement = new LegacyShapePathData
                    {
                        ShadowOk = false,
                        ExtrusionOk = false,
                        StrokeOk = false,
                        FillOk = false,
                        ConnectType = ST_ConnectType.rect,
                    },
                    LockElement = new LegacyShapeLockData
                    {
                        Ext = ST_Ext.edit,
                        ShapeType = true,
                    },
                };
                // Within shapeTypesData the comment shapetype always precedes this one.
                shapeTypesData.Add(shapeTypeData);
            }

            // Write out the root element - this will also close the namespaces declared for the root element.
            EmptyNamespace.WriteXmlElement(this, default(decimal?), default(decimal?));

            // This is the default namespace so it should be written last.
            this.XmlWriteManager.WriteNamespaceDeclaration(OfficeOpenXmlExcel.NamespaceDefinitions.ExcelNamespace.Instance, false);

            // Write out the shapetypes.
            shapeTypesData.ForEach(s => { this.SaveShapetypeElement(s); });

            // Write out the shapes.
            shapesData.ForEach(s =>
            {
                // Shapes are written after all shapetypes, inside the root element.
                this.SaveShapeElement(saveManager, s);
            });
            // Closes the root xml element opened by WriteXmlElement.
            this.XmlWriteManager.WriteEndElement();
        }
        #endregion //SaveXmlElement
        #endregion //Save
        #endregion

        #region Properties

        #region ExcelDocumentManager

        /// <summary>
        /// Returns the document manager cast to ObjectModelExcelDocumentManager, so any other
        /// manager type throws an InvalidCastException.
        /// </summary>
        public ObjectModelExcelDocumentManager ExcelDocumentManager
        {
            get { return GetExcelDocumentManager(this); }
        } 
        #endregion //ExcelDocumentManager

        #endregion

        #endregion

        #endregion

        #region Public

        #region Instance

        /// <summary>
        /// A single shared instance. It holds no state of its own, because load state lives on the
        /// context stack and in the document manager.
        /// </summary>
        public static readonly ObjectModelVmlDrawingPartManager Instance = new ObjectModelVmlDrawingPartManager();
        #endregion // Instance

        #region Methods

        #region Static

        #region GetExcelDocumentManager

        /// <summary>
        /// Shared by the static callbacks, which receive the base part manager type and need the
        /// object-model document manager. A manager of any other type throws an
        /// InvalidCastException.
        /// </summary>
        private static ObjectModelExcelDocumentManager GetExcelDocumentManager(XmlPartManagerBase partManager)
        {
            return (ObjectModelExcelDocumentManager)partManager.DocumentManager;
        }
        #endregion //GetExcelDocumentManager
        #endregion // Static
        #endregion

        #region Nested

        #region UpdateLegacyShapeData
        /// <summary>
        /// Updates a <see cref="LegacyShapeData"/> from a <see cref="WorksheetShape"/>.
        /// </summary>
        public class UpdateLegacyShapeData : WorksheetShapeVisitor<LegacyShapeData, bool>
        {
            #region Constructor

            /// <summary>
            /// Private so the static Instance is the only visitor, which is safe because the
            /// visitor keeps no fields.
            /// </summary>
            private UpdateLegacyShapeData() { }
            #endregion // Constructor

            #region Properties

            #region Instance

            /// <summary>
            /// An instance of a visitor that will update <see cref="LegacyShapeData"/> from <see cref="WorksheetShape"/>.
            /// </summary>
            public static readonly ObjectModelVmlDrawingPartManager.UpdateLegacyShapeData Instance = new ObjectModelVmlDrawingPartManager.UpdateLegacyShapeData();
            #endregion //Instance

            #endregion // Properties

            #region Methods

            #region Base Class Overrides

            #region VisitWorksheetCellComment

            /// <summary>
            /// Visits the specified <see cref="WorksheetCellComment"/>
            /// </summary>
            /// <param name="value">The <see cref="WorksheetCellComment"/> comment to visit</param>
            /// <param name="shapeData">The <see cref="LegacyShapeData"/> being updated.</param>
            /// <returns>A value returned from the visit.</returns>
            public override bool VisitWorksheetCellComment(WorksheetCellComment value, LegacyShapeData shapeData)
            {
                // A null target makes the visit a no-op that still reports true.
                if (shapeData == null)
                    return true;

                // Comments on a cell with no worksheet are left unchanged.
                var worksheet = value.Cell.Worksheet;
                if (worksheet == null)
                    return true;

                // Column and row hidden flags are taken from the worksheet at save time. For
                // example, a comment on a cell in a hidden column gets ColHidden true and that
                // column's index.
                var isColHidden = worksheet.IsColumnHidden(value.Cell.ColumnIndexInternal);
                shapeData.ColHidden = isColHidden;
                shapeData.Column = value.Cell.ColumnIndexInternal;

                var isRowHidden = worksheet.IsRowHidden(value.Cell.RowIndex);
                shapeData.RowHidden = isRowHidden;
                shapeData.Row = value.Cell.RowIndex;

                // Every comment is written with a shadow, auto inset mode and the Note object
                // type, whatever data it started with.
                shapeData.HasShadow = true;
                shapeData.InsetMode = ST_InsetMode.auto;
                shapeData.ObjectType = OfficeOpenXmlExcel.ST_ObjectType.Note;
                // Links the comment to the comment shapetype that SaveXmlElement writes whenever a
                // comment is present.
                shapeData.Type = "#_x0000_t202";

                // The base visit runs after the comment-specific values are set, so anything it
                // assigns may overwrite them.
                base.VisitWorksheetCellComment(value, shapeData);

                // Assigned after the base call, so the comment's own Visible value is what ends up
                // stored.
                shapeData.Visible = value.Visible;

                return true;
            }
            #endregion

            #region VisitWorksheetShape
            /// <summary>
            /// Visits the specified <see cref="WorksheetShape "/>
            /// </summary>
            /// <param name="value">The shape value to visit</param>
            /// <param name="shapeData">The <see cref="LegacyShapeData"/> being updated.</param>
            /// <returns>A value returned from the visit.</returns>
            public override bool VisitWorksheetShape(WorksheetShape value, LegacyShapeData shapeData)
            {
                // Updates data for any shape type: anchor, spid, hidden style, link cell and
                // cell-positioning flags.
                if (shapeData == null)
                    return true;

                // Recomputes the eight AnchorData values from the shape's current position.
                shapeData.InitializeAnchorData(value);

                // The spid is derived from the numeric shape id. For example, ShapeId 1025 gives
                // "_x0000_s1025".
                shapeData.SpId = "_x0000_s" + (int)value.ShapeId;

                // Visible is cleared, so SaveVisibleElement writes nothing and visibility is
                // carried only through the style text.
                shapeData.Visible = null;
                // VisibleResolved is read after Visible was just set to null, so the loaded value
                // is not what it sees.
                if (value.Visible == false || shapeData.VisibleResolved == false)
                {
                    string style = shapeData.Style ?? "";
                    // Any existing visibility declaration is removed before the hidden one is
                    // appended, so the style keeps one visibility entry.
                    int startIndex = style.IndexOf("visibility:");
                    if (0 <= startIndex)
                    {
                        // The removal runs up to and including the next ';'. For example,
                        // "position:absolute;visibility:visible;width:10pt" becomes
                        // "position:absolute;width:10pt".
                        int endIndex = style.IndexOf(";", startIndex);
                        if (endIndex < 0)
                            style = style.Remove(startIndex);
                        else
                            style = style.Remove(startIndex, endIndex - startIndex + 1);
                    }

                    // A separator is added only when other declarations remain. The example above
                    // then ends as "position:absolute;width:10pt;visibility:hidden", and an empty
                    // style becomes just "visibility:hidden".
                    if (style.Length > 0)
                        style += ";";
                    style += "visibility:hidden";
                    shapeData.Style = style;
                }

                // if the formula is not valid - just reset it.
                if (value.FormulaLinkCell != null)
                {
                    // A link cell with a row is written in A1 form. Otherwise the shape's
                    // FormulaLinkCell itself is cleared and FmlaLink keeps its earlier text.
                    if (value.FormulaLinkCell.Row != null)
                        shapeData.FmlaLink = value.FormulaLinkCell.ToString(CellReferenceMode.A1, false, false, false);
                    else
                        value.FormulaLinkCell = null;
                }

                // Only MoveWithCells and SizeWithCells are set here. A null value leaves the
                // matching element out of ClientData on save.
                switch (value.PositioningMode)
                {
                    // In this mode both flags are set to true, so both elements are written.
                    case ShapePositioningMode.DontMoveOrSizeWithCells:
                        shapeData.MoveWithCells = true;
                        shapeData.SizeWithCells = true;
                        break;

                    // The default label shares this branch, so any other mode value also writes
                    // neither element.
                    case ShapePositioningMode.MoveAndSizeWithCells:
                    default:
                        shapeData.MoveWithCells = null;
                        shapeData.SizeWithCells = null;
                        break;

                    // In this mode only SizeWithCells is set to true, and MoveWithCells is left
                    // null and omitted.
                    case ShapePositioningMode.MoveWithCells:
                        shapeData.MoveWithCells = null;
                        shapeData.SizeWithCells = true;
                        break;
                }

                // Always returns true, and no caller in this file reads the result.
                return true;
            } 
            #endregion //VisitWorksheetShape
            #endregion // Base Class Overrides
            #endregion // Methods
        }
        #endregion //UpdateLegacyShapeData
        #endregion //Nested
        #endregion
    }
}
