/*
 * Reads and writes the SpreadsheetML styles part for the workbook object model. On load, each
 * callback registered in the constructor reads one element. It stores the result either in the
 * load manager's lists (fonts, fills, borders, xfs, cell styles, dxfs) or on an object pushed onto
 * the ContextStack, where nested child callbacks find their parent through ContextStack.Get. When
 * the styleSheet children are done, LoadStyleSheetEndElement turns fonts, cell style xfs, named
 * styles and cell xfs into workbook objects in that order, because each step reads the results of
 * the one before. On save, SaveCore walks the save manager's prepared lists and writes the
 * stylesheet children in schema order, closing every element it opens with WriteEndElement. Strict
 * and Transitional files use different border side names, and both directions map those names onto
 * the same Left and Right data.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
    internal partial class ObjectModelStylesPartManager : StylesPartManager
    {
        #region Private/Internal Methods

        #region ExcelDocumentManager

        /// <summary>
        /// Typed view of the base DocumentManager, used by the instance save methods. The cast in
        /// GetExcelDocumentManager throws InvalidCastException if this part manager is attached to
        /// a document manager of another type.
        /// </summary>
        public ObjectModelExcelDocumentManager ExcelDocumentManager
        {
            get { return GetExcelDocumentManager( this ); }
        }

        /// <summary>
        /// Static so that the static load callbacks, which receive only the part manager, can reach
        /// the load manager and the workbook. Every load callback in this class goes through it.
        /// </summary>
        private static ObjectModelExcelDocumentManager GetExcelDocumentManager(XmlPartManagerBase partManager)
        {
            return (ObjectModelExcelDocumentManager)partManager.DocumentManager;
        }

        #endregion ExcelDocumentManager

        #region LoadStyleSheetElement

        /// <summary>
        /// Runs when the styleSheet start tag is read. If the document is marked Transitional but
        /// the element's raw namespace URI is the Strict SpreadsheetML main namespace, the
        /// conformance is switched to Strict. Nothing here switches a Strict document back. The
        /// start/end border save helpers read this same conformance value.
        /// </summary>
        private static void LoadStyleSheetElement( XmlPartManagerBase partManager )
        {
            if (partManager.DocumentManager.Conformance == ST_ConformanceClass.Transitional && partManager.XmlReadManager.NamespaceUriRaw == NamespaceDefinitions.SpreadsheetMLMain.Instance.GetNamespaceUri(ST_ConformanceClass.Strict))
                partManager.DocumentManager.UpdateConformance(ST_ConformanceClass.Strict);
        }

        /// <summary>
        /// Registered as the children-loaded callback of styleSheet, so every list in the load
        /// manager is complete when it runs. Order matters: fonts first, then cell style xfs, then
        /// named styles that read FormatDataObject from those xfs, and cell xfs last. Moving the
        /// CellStyleXfs ParseFormatInfos call after the loop would leave FormatDataObject unset
        /// when the loop reads it.
        /// </summary>
        private static void LoadStyleSheetEndElement(XmlPartManagerBase partManager)
        {
            ObjectModelExcelDocumentManager excelDocumentManager = GetExcelDocumentManager(partManager);
            WorkbookLoadManagerExcel2007 loadManager = excelDocumentManager.LoadManager;

            // If there is no defined cellStyles, create the default one.
            if (loadManager.CellStyles.Count == 0)
            {
                loadManager.CellStyles.Add(new StyleInfo());

                // If there is at least one cellXf, the first one needs to be updated
                // to be consistent with the Normal style.
                if (loadManager.CellXfs.Count != 0)
                    loadManager.CellXfs[0] = new FormatInfo();
            }

            // Define the cellStyleXf used for the default one if none was read for it
            if ( loadManager.CellStyleXfs.Count == 0 )
                loadManager.CellStyleXfs.Add( new FormatInfo() );

            // ParseFontInfos fills loadManager.Fonts and sets the workbook default font before any
            // xf is turned into format data.
            ParseFontInfos( loadManager );
            ParseFormatInfos( loadManager, loadManager.CellStyleXfs );

            // Create the named styles (BIFF12, section 15.26.:BrtXF):
            foreach ( StyleInfo styleInfo in loadManager.CellStyles )
            {
                // Styles whose xf index falls outside the cellStyleXfs list are skipped and create
                // no workbook style. For example, with three cellStyleXfs, a cellStyle with xfId 5
                // is dropped, while xfId 0, 1 or 2 proceeds.
                if ( styleInfo.CellStyleXfId > -1 && styleInfo.CellStyleXfId < loadManager.CellStyleXfs.Count )
                {
                    WorksheetCellFormatData dxf = loadManager.CellStyleXfs[ styleInfo.CellStyleXfId ].FormatDataObject;

                    BuiltInStyleInfo builtInStyleInfo;
                    // A cellStyle with no builtinId attribute, but whose name is found in
                    // StyleTypesByName, is promoted to a built-in style and takes its type and
                    // outline level from the table entry. A name that is not found leaves the
                    // style user-defined.
                    if ( !styleInfo.BuiltinId.HasValue && WorkbookStyleCollection.StyleTypesByName.TryGetValue( styleInfo.Name, out builtInStyleInfo ) )
                    {
                        styleInfo.BuiltinId = (uint)builtInStyleInfo.Type;
                        styleInfo.OutlineStyle = (uint)builtInStyleInfo.OutlineLevel;
                    }

                    WorkbookStyle style;
                    // In the built-in branch, Convert.ToByte receives the nullable OutlineStyle as
                    // an object, so a null value becomes 0 and a value above 255 throws
                    // OverflowException. IsCustomized is taken from the customBuiltin attribute,
                    // and hidden styles go through the hidden-style add methods.
                    if ( styleInfo.BuiltinId.HasValue )
                    {
                        // Built-in style:
                        var builtInStyle = new WorkbookBuiltInStyle( loadManager.Workbook, dxf, (BuiltInStyleType)styleInfo.BuiltinId.Value, Convert.ToByte( styleInfo.OutlineStyle ) );
                        builtInStyle.IsCustomized = styleInfo.CustomBuiltin;
                        if ( styleInfo.Hidden )
                            style = loadManager.Workbook.Styles.AddHiddenStyle( builtInStyle );
                        else
                            style = loadManager.Workbook.Styles.Add( builtInStyle );
                    }
                    else
                    {
                        // User added style:
                        if ( styleInfo.Hidden )
                            style = loadManager.Workbook.Styles.AddHiddenUserDefinedStyle( dxf, styleInfo.Name );
                        else
                            style = loadManager.Workbook.Styles.AddUserDefinedStyle( dxf, styleInfo.Name );
                    }

                    // When several cellStyles point to the same xf, only the first one processed
                    // is recorded in StylesByCellStyleXfId. The later ones are still added to the
                    // workbook, just not to this map.
                    if(!loadManager.StylesByCellStyleXfId.ContainsKey(styleInfo.CellStyleXfId))                        
                        loadManager.StylesByCellStyleXfId.Add(styleInfo.CellStyleXfId, style);
                 }
            }

            // Cell xfs are parsed only after StylesByCellStyleXfId has been filled.
            // ParseFormatInfos makes the first of them the workbook's default cell format.
            ParseFormatInfos( loadManager, loadManager.CellXfs );
        }

        #endregion LoadStyleSheetElement

        #region LoadAlignmentElement

        /// <summary>
        /// Alignment can belong to an xf (FormatInfo) or to a differential format (DxfInfo), so
        /// both are looked up on the context stack. With neither present the element is ignored.
        /// When both are present, the same AlignmentInfo object is assigned to each.
        /// </summary>
        internal static void LoadAlignmentElement(XmlPartManagerBase partManager)
        {
            FormatInfo formatInfo = partManager.ContextStack.Get<FormatInfo>();
            DxfInfo dxfInfo = partManager.ContextStack.Get<DxfInfo>(); 

            if (formatInfo == null && dxfInfo == null)
                return;

            ST_HorizontalAlignment? horizontal;
            ST_VerticalAlignment? vertical;
            uint? textRotation;
            bool wrapText;
            uint? indent;
            int? relativeIndent;
            bool justifyLastLine;
            bool shrinkToFit;
            uint? readingOrder;
            NamespaceDefinitions.SpreadsheetMLMain.ReadAlignmentElement(partManager, out horizontal, out vertical, out textRotation, out wrapText, out indent, out relativeIndent, out justifyLastLine, out shrinkToFit, out readingOrder);

            // Absent attributes fall back to General horizontally and Bottom vertically, so an
            // alignment element carrying only wrapText still yields a complete AlignmentInfo.
            HorizontalCellAlignment horizontalCellAlignment = horizontal == null ? HorizontalCellAlignment.General : horizontal.Value.ToHorizontalCellAlignment();
            VerticalCellAlignment verticalCellAlignment = vertical == null ? VerticalCellAlignment.Bottom : vertical.Value.ToVerticalCellAlignment();

            var alignmentInfo = new AlignmentInfo
            {
                Horizontal = horizontalCellAlignment,
                Vertical = verticalCellAlignment,
                TextRotation = textRotation,
                WrapText = wrapText,
                Indent = indent,
                RelativeIndent = relativeIndent,
                JustifyLastLine = justifyLastLine,
                ShrinkToFit = shrinkToFit,
                ReadingOrder = readingOrder
            };

            if (formatInfo != null)
                formatInfo.Alignment = alignmentInfo;

            if (dxfInfo != null)
                dxfInfo.Alignment = alignmentInfo;
        }

        private void SaveAlignmentElement( AlignmentInfo alignmentInfo )
        {
            SaveAlignmentElementHelper(this, alignmentInfo);
        }

        /// <summary>
        /// Static so the dxf writer can reuse it. A null or default alignment writes nothing, so a
        /// default alignment element read on load is not written back. WriteAlignmentElement opens
        /// the element and this method closes it.
        /// </summary>
        internal static void SaveAlignmentElementHelper(XmlPartManagerBase partManager, AlignmentInfo alignmentInfo)
        {
            if (alignmentInfo == null || alignmentInfo.IsDefault)
                return;

            NamespaceDefinitions.SpreadsheetMLMain.WriteAlignmentElement(partManager, alignmentInfo.Horizontal.ToST_HorizontalAlignment(), alignmentInfo.Vertical.ToST_VerticalAlignment(), alignmentInfo.TextRotation, alignmentInfo.WrapText, alignmentInfo.Indent, alignmentInfo.RelativeIndent, alignmentInfo.JustifyLastLine, alignmentInfo.ShrinkToFit, alignmentInfo.ReadingOrder);
            partManager.XmlWriteManager.WriteEndElement();
        }

        #endregion LoadAlignmentElement

        #region LoadBgColorElement

        /// <summary>
        /// Meaningful only inside a patternFill, whose PatternFillInfo was pushed by
        /// LoadPatternFillElement. Anywhere else the element is ignored.
        /// </summary>
        internal static void LoadBgColorElement(XmlPartManagerBase partManager)
        {
            PatternFillInfo patternFill = partManager.ContextStack.Get<PatternFillInfo>();

            if (patternFill == null)
                return;

            patternFill.BackgroundColor = ObjectModelCommonPartHelpers.LoadColorInfoInternal(partManager, NamespaceDefinitions.SpreadsheetMLMain.ReadBgColorElement);
        }

        #endregion LoadBgColorElement

        #region LoadBorderElement

        /// <summary>
        /// Reads the border flags, then attaches the border either to the enclosing dxf or, outside
        /// a dxf, appends it to the shared Borders list. A border's position in that list is the
        /// borderId that xfs refer to.
        /// </summary>
        internal static void LoadBorderElement(XmlPartManagerBase partManager)
        {
            bool diagonalUp;
            bool diagonalDown;
            bool outline;
            NamespaceDefinitions.SpreadsheetMLMain.ReadBorderElement(partManager, out diagonalUp, out diagonalDown, out outline);

            var borderInfo = new BorderInfo
            {
                DiagonalUp = diagonalUp,
                DiagonalDown = diagonalDown,
                Outline = outline
            };

            ObjectModelExcelDocumentManager excelDocumentManager = GetExcelDocumentManager(partManager);
            DxfInfo dxfInfo = partManager.ContextStack.Get<DxfInfo>();
            
            // Inside a dxf the border does not enter the shared list. Outside one, each border
            // element appends exactly one entry in either branch, which keeps Borders indices
            // aligned with document order.
            if (dxfInfo != null)
            {
                dxfInfo.Border = borderInfo;
            }
            else
            {
                // If the first border read into the shared list is not a dxf border, its sides
                // start as None and its own side elements, read after it is pushed below, update it.
                if (excelDocumentManager.LoadManager.Borders.Count == 0)
                {
                    // Having no borders isn't valid Excel, so the first border starts from a default.
                    BorderInfo defaultBorderInfo = borderInfo;
                    defaultBorderInfo.Bottom.BorderStyle = CellBorderLineStyle.None;
                    defaultBorderInfo.Diagonal.BorderStyle = CellBorderLineStyle.None;
                    defaultBorderInfo.Left.BorderStyle = CellBorderLineStyle.None;
                    defaultBorderInfo.Right.BorderStyle = CellBorderLineStyle.None;
                    defaultBorderInfo.Top.BorderStyle = CellBorderLineStyle.None;
                    excelDocumentManager.LoadManager.Borders.Add(defaultBorderInfo);
                }
                else
                {
                    excelDocumentManager.LoadManager.Borders.Add(borderInfo);
                }
            }

            // The border is pushed in every case, so the side elements that follow can set their
            // styles on it, whether it belongs to a dxf or to the shared list.
            partManager.ContextStack.Push(borderInfo);
        }

        #endregion LoadBorderElement

        #region LoadBordersElement

        /// <summary>
        /// The count attribute is read but not kept. The Borders list grows by one per border
        /// element instead.
        /// </summary>
        private static void LoadBordersElement( XmlPartManagerBase partManager )
        {
            uint? borderCount;
            NamespaceDefinitions.SpreadsheetMLMain.ReadBordersElement( partManager, out borderCount );
        }

        #endregion LoadBordersElement

        #region LoadCellStyleElement

        /// <summary>
        /// Stores each cellStyle as a StyleInfo. LoadStyleSheetEndElement turns these into workbook
        /// styles once every xf is known. The uint xfId is cast to int so it can be range-checked
        /// against list counts there.
        /// </summary>
        private static void LoadCellStyleElement( XmlPartManagerBase partManager )
        {
            uint xfId;
            string name;
            uint? builtinId;
            uint? outlineStyle;
            bool hidden;
            bool customBuiltIn;
            NamespaceDefinitions.SpreadsheetMLMain.ReadCellStyleElement(partManager, out xfId, out name, out builtinId, out outlineStyle, out hidden, out customBuiltIn);

            ObjectModelExcelDocumentManager excelDocumentManager = GetExcelDocumentManager(partManager);
            excelDocumentManager.LoadManager.CellStyles.Add( new StyleInfo
            {
                CellStyleXfId = (int)xfId,
                Name = name,
                BuiltinId = builtinId,
                OutlineStyle = outlineStyle,
                Hidden = hidden,
                CustomBuiltin = customBuiltIn
            } );
        }

        #endregion LoadCellStyleElement

        #region LoadCellStylesElement

        /// <summary>
        /// The count is read and discarded; CellStyles grows with each cellStyle child.
        /// </summary>
        private static void LoadCellStylesElement( XmlPartManagerBase partManager )
        {
            uint? cellStyleCount;
            NamespaceDefinitions.SpreadsheetMLMain.ReadCellStylesElement( partManager, out cellStyleCount );
        }

        #endregion LoadCellStylesElement

        #region LoadCellStyleXfsElement

        /// <summary>
        /// Pushing the CellStyleXfs list makes the following xf elements append to it.
        /// LoadXfElement tells which list it received by reference, so this must be the same list
        /// instance the load manager exposes.
        /// </summary>
        private static void LoadCellStyleXfsElement( XmlPartManagerBase partManager )
        {
            uint? count;
            NamespaceDefinitions.SpreadsheetMLMain.ReadCellStyleXfsElement(partManager, out count);

            ObjectModelExcelDocumentManager excelDocumentManager = GetExcelDocumentManager(partManager);
            partManager.ContextStack.Push( excelDocumentManager.LoadManager.CellStyleXfs );
        }

        #endregion LoadCellStyleXfsElement

        #region LoadCellXfsElement

        /// <summary>
        /// Same as for cellStyleXfs, but with CellXfs. The xfs inside are cell formats, whose apply
        /// flags default to false when absent.
        /// </summary>
        private static void LoadCellXfsElement( XmlPartManagerBase partManager )
        {
            uint? count;
            NamespaceDefinitions.SpreadsheetMLMain.ReadCellXfsElement(partManager, out count);

            ObjectModelExcelDocumentManager excelDocumentManager = GetExcelDocumentManager(partManager);
            partManager.ContextStack.Push( excelDocumentManager.LoadManager.CellXfs );
        }

        #endregion LoadCellXfsElement

        #region LoadColorsElement

        /// <summary>
        /// Nothing is stored for the colors wrapper itself; its indexedColors child has its own
        /// callbacks.
        /// </summary>
        private static void LoadColorsElement( XmlPartManagerBase partManager )
        {
        }

        #endregion LoadColorsElement

        #region LoadDxfElement

        /// <summary>
        /// Pushes an empty DxfInfo. While it is on the stack, the font, fill, border, numFmt,
        /// alignment and protection callbacks store into it instead of the shared lists.
        /// </summary>
        private static void LoadDxfElement( XmlPartManagerBase partManager )
        {
            partManager.ContextStack.Push( new DxfInfo() );
        }

        /// <summary>
        /// Registered as the children-loaded callback of dxf, so its children have already filled
        /// the DxfInfo. The DxfInfo is converted to format data and appended to Dxfs, whose index
        /// is the dxfId that tableStyleElement refers to.
        /// </summary>
        private static void LoadDxfEndElement( XmlPartManagerBase partManager )
        {
            DxfInfo dxfInfo = partManager.ContextStack.Get<DxfInfo>();

            if ( dxfInfo == null )
                return;

            ObjectModelExcelDocumentManager documentManager = GetExcelDocumentManager( partManager );
            documentManager.LoadManager.Dxfs.Add( dxfInfo.ToCellFormat(documentManager.LoadManager) );
        }

        #endregion LoadDxfElement

        #region private static void LoadDxfsElement(XmlPartManagerBase partManager)

        /// <summary>
        /// The count is read and discarded; Dxfs grows in LoadDxfEndElement, one entry per dxf.
        /// </summary>
        private static void LoadDxfsElement(XmlPartManagerBase partManager)
        {
            uint? count;
            NamespaceDefinitions.SpreadsheetMLMain.ReadDxfsElement( partManager, out count );
        }

        #endregion private static void LoadDxfsElement(XmlPartManagerBase partManager)

        #region LoadFgColorElement

        /// <summary>
        /// Mirrors LoadBgColorElement for the foreground color of the enclosing pattern fill.
        /// </summary>
        internal static void LoadFgColorElement(XmlPartManagerBase partManager)
        {
            PatternFillInfo patternFill = partManager.ContextStack.Get<PatternFillInfo>();

            if (patternFill == null)
                return;

            patternFill.ForegroundColor = ObjectModelCommonPartHelpers.LoadColorInfoInternal(partManager, NamespaceDefinitions.SpreadsheetMLMain.ReadFgColorElement);
        }

        private void SaveFgColorElement( ColorInfo colorInfo )
        {
            SaveFgColorElementHelper(this, colorInfo);
        }

        /// <summary>
        /// Static so the dxf and other writers can reuse it. It passes the fgColor element writer
        /// to the shared color writer.
        /// </summary>
        internal static void SaveFgColorElementHelper(XmlPartManagerBase partManager, ColorInfo colorInfo)
        {
            ObjectModelCommonPartHelpers.SaveColorInfo(partManager, colorInfo, NamespaceDefinitions.SpreadsheetMLMain.WriteFgColorElement);
        }

        #endregion LoadFgColorElement

        #region LoadFillElement

        /// <summary>
        /// The FillInfo is pushed first so that patternFill and gradientFill children find it.
        /// Outside a dxf it is appended to Fills, and its position there is the fillId that xfs
        /// reference.
        /// </summary>
        internal static void LoadFillElement(XmlPartManagerBase partManager)
        {
            var fillInfo = new FillInfo();

            partManager.ContextStack.Push( fillInfo );

            DxfInfo dxfInfo = partManager.ContextStack.Get<DxfInfo>();
            if ( dxfInfo != null )
                dxfInfo.Fill = fillInfo;
            else
                GetExcelDocumentManager( partManager ).LoadManager.Fills.Add( fillInfo );
        }

        #endregion LoadFillElement

        #region LoadFillsElement

        /// <summary>
        /// The count is read and discarded; Fills grows by one per fill element outside a dxf.
        /// </summary>
        private static void LoadFillsElement( XmlPartManagerBase partManager )
        {
            uint? count;
            NamespaceDefinitions.SpreadsheetMLMain.ReadFillsElement(partManager, out count);
        }

        #endregion LoadFillsElement

        #region LoadFontElement

        /// <summary>
        /// Pushes both the font data and a ColorInfo linked to it, so color children fill the
        /// ColorInfo and property children fill the font. Shared fonts are only queued in
        /// FontColorInfos; ParseFontInfos later resolves their color and adds them to Fonts. Dxf
        /// fonts stay on the DxfInfo and take no font index.
        /// </summary>
        internal static void LoadFontElement(XmlPartManagerBase partManager)
        {
            ObjectModelExcelDocumentManager documentManager = GetExcelDocumentManager(partManager);
            var workbook = documentManager.Workbook;
            var font = new WorkbookFontData(workbook);
            partManager.ContextStack.Push( font );

            var colorInfo = new ColorInfo();
            colorInfo.FontDataObject = font;
            partManager.ContextStack.Push( colorInfo );

            DxfInfo dxfInfo = partManager.ContextStack.Get<DxfInfo>();
            if ( dxfInfo != null )
            {
                dxfInfo.FontColorInfo = colorInfo;
                dxfInfo.Font = font;
            }
            else
                documentManager.LoadManager.FontColorInfos.Add( colorInfo );
        }

        #endregion LoadFontElement

        #region LoadFontsElement

        /// <summary>
        /// The count is read and discarded; fonts are queued one per font element.
        /// </summary>
        private static void LoadFontsElement(XmlPartManagerBase partManager)
        {
            uint? fontCount;
            NamespaceDefinitions.SpreadsheetMLMain.ReadFontsElement( partManager, out fontCount );
        }

        #endregion LoadFontsElement

        #region ParseFormatInfos

        /// <summary>
        /// Turns each FormatInfo into WorksheetCellFormatData, telling the lists apart by reference
        /// to CellStyleXfs. Index 0 is special in both lists. For cellStyleXfs it is flagged as the
        /// default style format; for cellXfs its result becomes the workbook default cell format.
        /// Example: with four cellXfs, only element 0 sets CellFormats.DefaultElement, while
        /// elements 1 to 3 only receive FormatDataObject.
        /// </summary>
        private static void ParseFormatInfos(WorkbookLoadManagerExcel2007 loadManager, List<FormatInfo> formatInfos)
        {
            bool isStyleFormats = ReferenceEquals(formatInfos, loadManager.CellStyleXfs);

            for ( int i = 0; i < formatInfos.Count; i++ )
            {
                bool isDefaultStyleFormat = false;
                bool isDefaultFormat = false;

                // The first format is the default for all cell styles when we are
                // loading cell styles or the default for all workbook formats when we're
                // loading the cell formats.
                if ( isStyleFormats )
                    isDefaultStyleFormat = i == 0;
                else
                    isDefaultFormat = i == 0;

                FormatInfo formatInfo = formatInfos[i];

                formatInfo.FormatDataObject = formatInfo.CreateWorksheetCellFormatData( loadManager, isStyleFormats, isDefaultStyleFormat );

                if ( isDefaultFormat )
                    loadManager.Workbook.CellFormats.DefaultElement = formatInfo.FormatDataObject;
            }
        }

        #endregion ParseFormatInfos

        #region ParseFontInfos

        /// <summary>
        /// Resolves each queued font color and appends the font to Fonts in document order, so
        /// fontId n maps to Fonts[n]. The workbook default font is set only while Fonts is still
        /// empty; if the list starts empty, that is the first font read.
        /// </summary>
        private static void ParseFontInfos(WorkbookLoadManagerExcel2007 loadManager)
        {
            foreach ( ColorInfo colorInfo in loadManager.FontColorInfos )
            {
                WorkbookFontData font = colorInfo.FontDataObject;
                font.ColorInfo = colorInfo.ResolveColorInfo( loadManager );

                if ( loadManager.Fonts.Count == 0 )
                    loadManager.Workbook.Fonts.DefaultElement = font;

                loadManager.Fonts.Add( font );
            }
        }

        #endregion ParseFontInfos

        #region LoadGradientFillElement

        /// <summary>
        /// Valid only inside a fill. Attributes that are absent keep the zero values and the
        /// default type set above. The GradientFillInfo is pushed so that stop elements can add to
        /// its Stops.
        /// </summary>
        internal static void LoadGradientFillElement(XmlPartManagerBase partManager)
        {
            FillInfo fillInfo = partManager.ContextStack.Get<FillInfo>();

            if (fillInfo == null)
                return;

            ST_GradientType type = default(ST_GradientType);
            double degree = 0;
            double left = 0;
            double right = 0;
            double top = 0;
            double bottom = 0;
            NamespaceDefinitions.SpreadsheetMLMain.ReadGradientFillElement(partManager, ref type, ref degree, ref left, ref right, ref top, ref bottom);

            var gradientFill = new GradientFillInfo
            {
                FillType = type,
                Degree = degree,
                Left = left,
                Right = right,
                Top = top,
                Bottom = bottom
            };

            fillInfo.GradientFill = gradientFill;
            partManager.ContextStack.Push( gradientFill );
        }

        #endregion LoadGradientFillElement

        #region LoadIndexedColorsElement

        /// <summary>
        /// Collects the rgbColor children of indexedColors into a list on the context stack.
        /// LoadRgbColorElement appends to it in document order.
        /// </summary>
        private static void LoadIndexedColorsElement( XmlPartManagerBase partManager )
        {
            partManager.ContextStack.Push( new List<System.Windows.Media.Color>() );
        }

        /// <summary>
        /// Registered as the children-loaded callback, so every rgbColor has been read. Example:
        /// with 64 colors read, entries 8 to 63 go to palette slots 0 to 55. With eight colors or
        /// fewer, the palette is left unchanged.
        /// </summary>
        private static void LoadIndexedColorsEndElement( XmlPartManagerBase partManager )
        {
            List<System.Windows.Media.Color> colors = partManager.ContextStack.Get<List<System.Windows.Media.Color>>();

            // Are there any custom colors saved within the workbook?
            if ( colors == null )
                return;

            WorkbookColorPalette palette = GetExcelDocumentManager( partManager ).Workbook.Palette;

            // The first eight indexed colors are skipped.
            for ( int i = 8; i < colors.Count; i++ )
            {
                palette[i - 8] = colors[i];
            }
        }

        #endregion LoadIndexedColorsElement

        #region LoadNumFmtElement

        /// <summary>
        /// Registers the format code with the workbook under its id. Inside a dxf, the id is first
        /// converted with FromDxfIndex and the info is also stored on the DxfInfo.
        /// SaveNumFmtElementHelper applies ToDxfIndex for dxfs, so the two conversions must remain
        /// inverses of each other.
        /// </summary>
        internal static void LoadNumFmtElement(XmlPartManagerBase partManager)
        {
            uint numFmtId;
            string formatCode;
            NamespaceDefinitions.SpreadsheetMLMain.ReadNumFmtElement(partManager, out numFmtId, out formatCode);

            var numberFormatInfo = new SerializationNumberFormatInfo();

            DxfInfo dxfInfo = partManager.ContextStack.Get<DxfInfo>();
            if ( dxfInfo != null )
            {
                dxfInfo.NumberFormat = numberFormatInfo;
                numFmtId = WorkbookFormatCollection.FromDxfIndex( numFmtId );
            }

            numberFormatInfo.FormatCode = formatCode;
            numberFormatInfo.FormatId = numFmtId;

            Workbook workbook = GetExcelDocumentManager(partManager).Workbook;
            workbook.Formats.AddLoadedFormat((int)numberFormatInfo.FormatId, numberFormatInfo.FormatCode );
        }

        #endregion LoadNumFmtElement

        #region LoadNumFmtsElement

        /// <summary>
        /// When numFmts is present, its count is read and discarded.
        /// </summary>
        private static void LoadNumFmtsElement(XmlPartManagerBase partManager)
        {
            uint? count;
            NamespaceDefinitions.SpreadsheetMLMain.ReadNumFmtsElement( partManager, out count );
        }

        #endregion LoadNumFmtsElement

        #region LoadPatternFillElement

        /// <summary>
        /// Maps the pattern type to a fill pattern style and pushes the PatternFillInfo, so fgColor
        /// and bgColor children set its colors.
        /// </summary>
        internal static void LoadPatternFillElement(XmlPartManagerBase partManager)
        {
            FillInfo fillInfo = partManager.ContextStack.Get<FillInfo>();

            if ( fillInfo == null )
                return;

            ST_PatternType? patternType;
            NamespaceDefinitions.SpreadsheetMLMain.ReadPatternFillElement(partManager, out patternType);

            var patternFill = new PatternFillInfo();
            patternFill.PatternStyle = patternType.ToFillPatternStyle();

            fillInfo.PatternFill = patternFill;
            partManager.ContextStack.Push( patternFill );
        }

        #endregion LoadPatternFillElement

        #region LoadBorderSideElement

        /// <summary>
        /// Shape of the per-side read methods, which return the side's border style through an out
        /// parameter.
        /// </summary>
        internal delegate void ReadCT_BorderElement( XmlPartManagerBase partManager, out ST_BorderStyle style );

        /// <summary>
        /// Shared handler for every border side element. readElement parses the style,
        /// getBorderStyleInfo picks which side of the enclosing BorderInfo receives it, and that
        /// side's ColorInfo is pushed so a nested color element fills it. The registrations map
        /// start and left to Left, and end and right to Right.
        /// </summary>
        internal static void LoadBorderSideElement(
            XmlPartManagerBase partManager,
            ReadCT_BorderElement readElement,
            Func<BorderInfo, BorderStyleInfo> getBorderStyleInfo,
            ST_ConformanceClass? expectedConformance = null )
        {
            var borderInfo = partManager.ContextStack.Get<BorderInfo>();

            if (borderInfo == null)
                return;

            ST_BorderStyle borderStyle;
            readElement( partManager, out borderStyle );

            BorderStyleInfo borderStyleInfo = getBorderStyleInfo(borderInfo);
            borderStyleInfo.BorderStyle = borderStyle.ToCellBorderLineStyle();
            partManager.ContextStack.Push( borderStyleInfo.ColorInfo );
        }

        #endregion LoadBorderSideElement

        #region LoadProtectionElement

        /// <summary>
        /// Like alignment, protection applies to whichever of FormatInfo and DxfInfo are on the
        /// stack, and both share one ProtectionInfo when both are present. Locked and Hidden stay
        /// null when their attributes are absent.
        /// </summary>
        internal static void LoadProtectionElement(XmlPartManagerBase partManager)
        {
            FormatInfo formatInfo = partManager.ContextStack.Get<FormatInfo>();
            DxfInfo dxfInfo       = partManager.ContextStack.Get<DxfInfo>();

            if ( formatInfo == null && dxfInfo == null )
                return;

            bool? timesLocked;
            bool? hidden;
            NamespaceDefinitions.SpreadsheetMLMain.ReadProtectionElement(partManager, out timesLocked, out hidden);

            var protection = new ProtectionInfo
            {
                Locked = timesLocked,
                Hidden = hidden
            };

            if ( formatInfo != null )
                formatInfo.Protection = protection;

            if ( dxfInfo != null )
                dxfInfo.Protection = protection;
        }

        #endregion LoadProtectionElement

        #region LoadRgbColorElement

        /// <summary>
        /// Outside an indexedColors list, the element is ignored.
        /// </summary>
        private static void LoadRgbColorElement( XmlPartManagerBase partManager )
        {
            List<System.Windows.Media.Color> colors = partManager.ContextStack.Get<List<System.Windows.Media.Color>>();

            if ( colors == null )
                return;

            ST_UnsignedIntHex? rgb;
            NamespaceDefinitions.SpreadsheetMLMain.ReadRgbColorElement(partManager, out rgb);

            // If building the color throws, the exception is caught and no color is added for this
            // element, so every later color lands one index lower in the list.
            try
            {
                // Example: an rgb of 0x00336699 becomes 0xFF336699 after the OR below, giving a
                // fully opaque color. A missing rgb attribute reads as 0 and becomes 0xFF000000.
                uint rgbValue = (uint)rgb.GetValueOrDefault( (ST_UnsignedIntHex)0u );

                // We need to explicitly set the alpha channel to FF when reading in the colors. Those values are
                // not serialized out to retain backwards-compatibility.
                rgbValue |= 0xFF000000;

                colors.Add( Utilities.ColorFromArgb(unchecked((int)rgbValue)) );
            }
            catch { }
        }

        #endregion LoadRgbColorElement

        #region LoadStopElement

        /// <summary>
        /// Appends a stop with its position to the enclosing gradient, and pushes the stop's new
        /// ColorInfo so the color child element sets it.
        /// </summary>
        private static void LoadStopElement( XmlPartManagerBase partManager )
        {
            GradientFillInfo gradientFillInfo = partManager.ContextStack.Get<GradientFillInfo>();

            if ( gradientFillInfo == null )
                return;

            double position;
            NamespaceDefinitions.SpreadsheetMLMain.ReadStopElement(partManager, out position);

            var stop = new StopInfo();
            stop.Position = position;

            stop.ColorInfo = new ColorInfo();
            partManager.ContextStack.Push( stop.ColorInfo );

            gradientFillInfo.Stops.Add( stop );
        }

        #endregion LoadStopElement

        #region LoadTableStylesElement

        /// <summary>
        /// Pushes the default table style name so that the children-loaded callback can apply it
        /// after the custom table styles inside have been added. The count and the default pivot
        /// style name are not kept.
        /// </summary>
        private static void LoadTableStylesElement( XmlPartManagerBase partManager )
        {
            uint? count;
            string defaultTableStyle;
            string defaultPivotStyle;
            NamespaceDefinitions.SpreadsheetMLMain.ReadTableStylesElement(partManager, out count, out defaultTableStyle, out defaultPivotStyle);

            partManager.ContextStack.Push( new TableStylesCollectionInfo(defaultTableStyle) );
        }

        #endregion LoadTableStylesElement

        #region LoadTableStylesEndElement

        /// <summary>
        /// Does nothing while preset table styles are loading. Otherwise the default is looked up
        /// only after all tableStyle children are in the workbook, so it can name a custom style
        /// defined in this same part. An unknown name leaves DefaultTableStyle unchanged.
        /// </summary>
        private static void LoadTableStylesEndElement( XmlPartManagerBase partManager )
        {
            ObjectModelExcelDocumentManager documentManager = GetExcelDocumentManager(partManager);

            if (documentManager.LoadManager.IsLoadingPresetTableStyles)
                return;

            TableStylesCollectionInfo info = partManager.ContextStack.Get<TableStylesCollectionInfo>();

            if (info == null)
                return;

            Workbook workbook = documentManager.Workbook;
            WorksheetTableStyle tableStyle = workbook.GetTableStyle( info.DefaultTableStyle );
            if (tableStyle == null)
                return;

            workbook.DefaultTableStyle = tableStyle;
        }

        #endregion LoadTableStylesEndElement

        #region LoadTableStyleElement

        /// <summary>
        /// Outside preset loading, each tableStyle becomes a WorksheetTableStyle that is pushed for
        /// its tableStyleElement children. Only styles with the table flag set are added to
        /// CustomTableStyles; a pivot-only style is pushed and filled but not added. During preset
        /// loading, nothing is created or pushed here.
        /// </summary>
        private static void LoadTableStyleElement(XmlPartManagerBase partManager)
        {
            string name;
            bool pivot;
            bool table;
            uint? count;
            NamespaceDefinitions.SpreadsheetMLMain.ReadTableStyleElement(partManager, out name, out pivot, out table, out count);

            ObjectModelExcelDocumentManager documentManager = GetExcelDocumentManager(partManager);

            if (!documentManager.LoadManager.IsLoadingPresetTableStyles)
            {
                var tableStyle = new WorksheetTableStyle(name, true);

                partManager.ContextStack.Push(tableStyle);

                if (table)
                {
                    Workbook workbook = documentManager.Workbook;
                    workbook.CustomTableStyles.Add(tableStyle);
                }
            }
        }

        #endregion LoadTableStyleElement

        #region LoadTableStyleElementElement

        /// <summary>
        /// Applies one tableStyleElement to the table style on the stack. It checks the area type,
        /// stores a stripe size if one is given, and copies the formatting of the referenced dxf
        /// into that area's format.
        /// </summary>
        private static void LoadTableStyleElementElement(XmlPartManagerBase partManager)
        {
            WorksheetTableStyle tableStyle = partManager.ContextStack.Get<WorksheetTableStyle>();

            if (tableStyle == null)
                return;

            ST_TableStyleType type;
            uint size;
            uint? dxfId;
            NamespaceDefinitions.SpreadsheetMLMain.ReadTableStyleElementElement(partManager, out type, out size, out dxfId);

            var area = (WorksheetTableStyleArea)type;

            // A type value that is not a defined WorksheetTableStyleArea causes the whole element,
            // its dxf included, to be ignored.
            if (!Enum.IsDefined(typeof(WorksheetTableStyleArea), area))
                return;

            // The size only applies to the row and column stripe areas.
            if (1 != size)
            {
                // Example: size 2 on a RowStripe area sets RowStripeHeight to 2. Size 1 leaves the
                // height as it is, and areas other than the four stripes ignore the size.
                switch (area)
                {
                    case WorksheetTableStyleArea.RowStripe:
                        tableStyle.RowStripeHeight = (int)size;
                        break;
                    case WorksheetTableStyleArea.AlternateRowStripe:
                        tableStyle.AlternateRowStripeHeight = (int)size;
                        break;
                    case WorksheetTableStyleArea.ColumnStripe:
                        tableStyle.ColumnStripeWidth = (int)size;
                        break;
                    case WorksheetTableStyleArea.AlternateColumnStripe:
                        tableStyle.AlternateColumnStripeWidth = (int)size;
                        break;
                }
            }

            // Preset dxfs are keyed by the 1-based indexing of 
            // the dxfs while the elements are keyed by the 0-based.
            ObjectModelExcelDocumentManager documentManager = GetExcelDocumentManager(partManager);

            // Example: a preset element with dxfId 3 reads Dxfs[2], while a non-preset element
            // with dxfId 3 reads Dxfs[3].
            if (dxfId.HasValue && documentManager.LoadManager.IsLoadingPresetTableStyles)
                dxfId--;

            WorksheetCellFormatData dxf = null;
            if (dxfId.HasValue)
                dxf = documentManager.LoadManager.Dxfs[(int)dxfId.Value];

            if (dxf != null)
            {
                // Built-in defs in Excel include dummy dxfs that are empty so for non-preset styles
                // we should ignore those rather than add them to the format map as potentially meaningless.
                if (!dxf.IsEmpty || documentManager.LoadManager.IsLoadingPresetTableStyles)
                {
                    Workbook workbook = documentManager.Workbook;

                    // Avoid any interactions with the workbook during this phase.
                    if (documentManager.LoadManager.IsLoadingPresetTableStyles)
                        workbook = null;

                    // During preset loading the workbook is null here, so the proxy is obtained
                    // without any workbook.
                    WorksheetTableAreaFormatProxy<WorksheetTableStyleArea> proxy = tableStyle.AreaFormats.GetFormatProxy(workbook, area);

                    // Each pass doubles the enum value, starting at Alignment and stopping when it
                    // equals _EndValue, so every single-bit CellFormatValue in between is tried
                    // once. Only values that CanAreaFormatValueBeSet allows are copied from the
                    // dxf.
                    for (CellFormatValue value = CellFormatValue.Alignment; value != CellFormatValue._EndValue; value = (CellFormatValue)((int)value << 1))
                    {
                        if (WorksheetTableStyle.CanAreaFormatValueBeSet(value))
                            Utilities.CopyCellFormatValue(dxf, proxy, value);
                    }
                }
            }
        }

        /// <summary>
        /// Writes one tableStyleElement for an area and its dxf id. When the style has no explicit
        /// size for the area, 1 is written, which the load side treats as leaving the stripe size
        /// unchanged.
        /// </summary>
        private void SaveTableStyleElementElement(WorksheetTableStyle tableStyle, KeyValuePair<WorksheetTableStyleArea, uint> areaDxfId)
        {
            ST_TableStyleType type = areaDxfId.Key.ToST_TableStyleType();
            uint size = tableStyle.GetAreaSize(areaDxfId.Key) ?? 1;

            NamespaceDefinitions.SpreadsheetMLMain.WriteTableStyleElementElement(this, type, size, areaDxfId.Value);
            this.XmlWriteManager.WriteEndElement();
        }

        #endregion LoadTableStyleElementElement

        #region LoadXfElement

        /// <summary>
        /// Acts only inside cellStyleXfs or cellXfs, whose list is on the stack. Each xf is
        /// appended in order, so its index is the xf id that cells and cell styles refer to. It is
        /// pushed so alignment and protection children attach to it.
        /// </summary>
        private static void LoadXfElement( XmlPartManagerBase partManager )
        {
            List<FormatInfo> formatInfos = partManager.ContextStack.Get<List<FormatInfo>>();

            if ( formatInfos == null )
                return;

            uint? numFmtId;
            uint? fontId;
            uint? fillId;
            uint? borderId;
            bool quotePrefix;
            bool pivotButton;
            uint? cellStyleXfId;
            bool? applyNumberFormat;
            bool? applyFont;
            bool? applyFill;
            bool? applyBorder;
            bool? applyAlignment;
            bool? applyProtection;
            NamespaceDefinitions.SpreadsheetMLMain.ReadXfElement(partManager, out numFmtId, out fontId, out fillId, out borderId, out cellStyleXfId, out quotePrefix, out pivotButton, out applyNumberFormat, out applyFont, out applyFill, out applyBorder, out applyAlignment, out applyProtection);

            bool isStyleXf = ReferenceEquals( formatInfos, GetExcelDocumentManager( partManager ).LoadManager.CellStyleXfs );

            WorksheetCellFormatOptions options = WorksheetCellFormatOptions.None;
            // Absent apply attributes default to true for cell style xfs and to false for cell
            // xfs. Example: an xf without applyFont gets ApplyFontFormatting inside cellStyleXfs,
            // but not inside cellXfs.
            if ( applyAlignment ?? isStyleXf )
                options |= WorksheetCellFormatOptions.ApplyAlignmentFormatting;

            if ( applyBorder ?? isStyleXf )
                options |= WorksheetCellFormatOptions.ApplyBorderFormatting;

            if ( applyFont ?? isStyleXf )
                options |= WorksheetCellFormatOptions.ApplyFontFormatting;

            if ( applyNumberFormat ?? isStyleXf )
                options |= WorksheetCellFormatOptions.ApplyNumberFormatting;

            if ( applyFill ?? isStyleXf )
                options |= WorksheetCellFormatOptions.ApplyFillFormatting;

            if ( applyProtection ?? isStyleXf )
                options |= WorksheetCellFormatOptions.ApplyProtectionFormatting;

            var formatInfo = new FormatInfo
            {
                FormatOptions = options,
                BorderId = borderId,
                FillId = fillId,
                FontId = fontId,
                NumFmtId = numFmtId,
                PivotButton = pivotButton,
                QuotePrefix = quotePrefix,
                CellStyleXfId = cellStyleXfId
            };

            formatInfos.Add( formatInfo );
            partManager.ContextStack.Push( formatInfo );
        }

        /// <summary>
        /// Writes an xf with its ids and apply attributes, then its alignment and protection
        /// children, then closes it.
        /// </summary>
        private void SaveXfElement( FormatInfo formatInfo, bool isStyleXf )
        {
            bool applyAlignment = Utilities.TestFlag( formatInfo.FormatOptions, WorksheetCellFormatOptions.ApplyAlignmentFormatting );
            bool applyBorder = Utilities.TestFlag( formatInfo.FormatOptions, WorksheetCellFormatOptions.ApplyBorderFormatting );
            bool applyFill = Utilities.TestFlag( formatInfo.FormatOptions, WorksheetCellFormatOptions.ApplyFillFormatting );
            bool applyFont = Utilities.TestFlag( formatInfo.FormatOptions, WorksheetCellFormatOptions.ApplyFontFormatting );
            bool applyNumberFormat = Utilities.TestFlag( formatInfo.FormatOptions, WorksheetCellFormatOptions.ApplyNumberFormatting );
            bool applyProtection = Utilities.TestFlag( formatInfo.FormatOptions, WorksheetCellFormatOptions.ApplyProtectionFormatting );    

            // Each apply attribute is written only when it differs from the default the loader
            // assumes; otherwise null leaves it out. Example: in cellXfs, a set
            // ApplyFontFormatting writes applyFont true and an unset one writes nothing. In
            // cellStyleXfs, set writes nothing and unset writes false. LoadXfElement reads both
            // back as the same flags.
            NamespaceDefinitions.SpreadsheetMLMain.WriteXfElement(this, formatInfo.NumFmtId, formatInfo.FontId, formatInfo.FillId, formatInfo.BorderId, formatInfo.CellStyleXfId, formatInfo.QuotePrefix, formatInfo.PivotButton, applyNumberFormat != isStyleXf ? applyNumberFormat : (bool?)null, applyFont != isStyleXf ? applyFont : (bool?)null, applyFill != isStyleXf ? applyFill : (bool?)null, applyBorder != isStyleXf ? applyBorder : (bool?)null, applyAlignment != isStyleXf ? applyAlignment : (bool?)null, applyProtection != isStyleXf ? applyProtection : (bool?)null);

            SaveAlignmentElement( formatInfo.Alignment );
            SaveProtectionElement( formatInfo.Protection );

            this.XmlWriteManager.WriteEndElement();
        }

        #endregion LoadXfElement

        #endregion Private/Internal Methods

        #region TableStylesCollectionInfo class
        /// <summary>
        /// Carries the default table style name from the tableStyles start callback to its
        /// children-loaded callback through the context stack.
        /// </summary>
        private class TableStylesCollectionInfo
        {
            public readonly string DefaultTableStyle;

            public TableStylesCollectionInfo(string defaultTableStyle)
            {
                this.DefaultTableStyle = defaultTableStyle;
            }
        }
        #endregion //TableStylesCollectionInfo Class

        #region Base class overrides

        #region SaveCore

        /// <summary>
        /// Writes the whole styles part in one call from the save manager's prepared lists and
        /// returns no further work item.
        /// </summary>
        protected override WorkItem SaveCore(object context)
        {
            SaveStyleSheetElement( GetExcelDocumentManager( this ).SaveManager );
            return null;
        }

        #endregion SaveCore

        #endregion Base class overrides

        #region Save Methods

        #region SaveBgColorElement

        private void SaveBgColorElement( ColorInfo colorInfo )
        {
            SaveBgColorElementHelper(this, colorInfo);
        }

        internal static void SaveBgColorElementHelper(XmlPartManagerBase partManager, ColorInfo colorInfo)
        {
            ObjectModelCommonPartHelpers.SaveColorInfo(partManager, colorInfo, NamespaceDefinitions.SpreadsheetMLMain.WriteBgColorElement);
        }

        #endregion SaveBgColorElement

        #region SaveBorderElement

        private void SaveBorderElement( BorderInfo borderInfo )
        {
            SaveBorderElementHelper(this, borderInfo);
        }

        /// <summary>
        /// A null border writes nothing. Sides are written as left/start, right/end, top, bottom,
        /// diagonal; horizontal and vertical are not written by this helper.
        /// </summary>
        internal static void SaveBorderElementHelper(XmlPartManagerBase partManager, BorderInfo borderInfo)
        {
            if ( borderInfo == null )
                return;

            NamespaceDefinitions.SpreadsheetMLMain.WriteBorderElement( partManager, borderInfo.DiagonalUp, borderInfo.DiagonalDown, borderInfo.Outline );
            SaveStartElementHelper(partManager, borderInfo.Left );
            SaveEndElementHelper(partManager, borderInfo.Right );
            SaveTopElementHelper(partManager, borderInfo.Top );
            SaveBottomElementHelper(partManager, borderInfo.Bottom );
            SaveDiagonalElementHelper(partManager, borderInfo.Diagonal );
            partManager.XmlWriteManager.WriteEndElement();
        }

        #endregion SaveBorderElement

        /// <summary>
        /// The count attribute comes from the list, and each entry becomes one border element, so a
        /// border's list position is its borderId in the xfs written later.
        /// </summary>
        private void SaveBordersElement( WorkbookSaveManagerExcel2007 saveManager )
        {
            ObjectModelExcelDocumentManager documentManager = this.ExcelDocumentManager;

            NamespaceDefinitions.SpreadsheetMLMain.WriteBordersElement( this, (uint)saveManager.Borders.Count );
            saveManager.Borders.ForEach( SaveBorderElement );
            this.XmlWriteManager.WriteEndElement();
        }

        #region SaveBorderSideElement

        private void SaveBorderSideElement( BorderStyleInfo borderStyleInfo, Action<XmlPartManagerBase, ST_BorderStyle> saveBorderElement )
        {
            SaveBorderSideElementHelper(this, borderStyleInfo, saveBorderElement);
        }

        /// <summary>
        /// Writes the side element with its style, then the side's color through SaveColorInfo,
        /// then closes the side element.
        /// </summary>
        internal static void SaveBorderSideElementHelper(XmlPartManagerBase partManager, BorderStyleInfo borderStyleInfo, Action<XmlPartManagerBase, ST_BorderStyle> saveBorderElement)
        {
            saveBorderElement( partManager, borderStyleInfo.BorderStyle.ToST_BorderStyle() );

            ObjectModelCommonPartHelpers.SaveColorInfo(partManager, borderStyleInfo.ColorInfo, NamespaceDefinitions.SpreadsheetMLMain.WriteColorElement);
            partManager.XmlWriteManager.WriteEndElement();
        }

        #endregion SaveBorderSideElement

        #region SaveBottomElement

        private void SaveBottomElement( BorderStyleInfo borderStyleInfo )
        {
            SaveBottomElementHelper(this, borderStyleInfo);
        }

        internal static void SaveBottomElementHelper(XmlPartManagerBase partManager, BorderStyleInfo borderStyleInfo)
        {
            SaveBorderSideElementHelper(partManager, borderStyleInfo, NamespaceDefinitions.SpreadsheetMLMain.WriteBottomElement);
        }

        #endregion SaveBottomElement

        #region SaveCellStyleElement

        /// <summary>
        /// CellStyleXfId is cast back to uint for the xfId attribute; it indexes the cellStyleXfs
        /// written earlier in the same part.
        /// </summary>
        private void SaveCellStyleElement( StyleInfo styleInfo )
        {
            NamespaceDefinitions.SpreadsheetMLMain.WriteCellStyleElement(this, (uint)styleInfo.CellStyleXfId, styleInfo.Name, styleInfo.BuiltinId, styleInfo.OutlineStyle, styleInfo.Hidden, styleInfo.CustomBuiltin);
            this.XmlWriteManager.WriteEndElement();
        }

        #endregion SaveCellStyleElement

        #region SaveCellStylesElement

        private void SaveCellStylesElement( WorkbookSaveManagerExcel2007 saveManager )
        {
            NamespaceDefinitions.SpreadsheetMLMain.WriteCellStylesElement( this, (uint)saveManager.CellStyles.Count );

            saveManager.CellStyles.ForEach( SaveCellStyleElement );

            this.XmlWriteManager.WriteEndElement();
        }

        #endregion SaveCellStylesElement

        #region SaveCellStyleXfsElement

        /// <summary>
        /// Passing true marks these as style xfs, so SaveXfElement leaves out apply attributes that
        /// are true.
        /// </summary>
        private void SaveCellStyleXfsElement( WorkbookSaveManagerExcel2007 saveManager )
        {
            NamespaceDefinitions.SpreadsheetMLMain.WriteCellStyleXfsElement( this, (uint)saveManager.CellStyleXfs.Count );

            saveManager.CellStyleXfs.ForEach( f => SaveXfElement( f, true ) );

            this.XmlWriteManager.WriteEndElement();
        }

        #endregion SaveCellStyleXfsElement

        #region SaveCellXfsElement

        /// <summary>
        /// Passing false marks these as cell xfs, so only apply attributes that are true are
        /// written.
        /// </summary>
        private void SaveCellXfsElement( WorkbookSaveManagerExcel2007 saveManager )
        {
            NamespaceDefinitions.SpreadsheetMLMain.WriteCellXfsElement( this, (uint)saveManager.CellXfs.Count );

            saveManager.CellXfs.ForEach( f => SaveXfElement( f, false ) );

            this.XmlWriteManager.WriteEndElement();
        }

        #endregion SaveCellXfsElement

        #region SaveColorsElement

        /// <summary>
        /// The colors element and its indexed palette are written only for a custom palette;
        /// otherwise nothing is emitted here.
        /// </summary>
        private void SaveColorsElement()
        {
            Workbook workbook = this.ExcelDocumentManager.Workbook;

            if ( !workbook.Palette.IsCustom )
                return;

            NamespaceDefinitions.SpreadsheetMLMain.WriteColorsElement( this );
            this.SaveIndexedColorsElement();
            this.XmlWriteManager.WriteEndElement();
        }

        #endregion SaveColorsElement

        #region SaveDiagonalElement

        private void SaveDiagonalElement( BorderStyleInfo borderStyleInfo )
        {
            SaveDiagonalElementHelper(this, borderStyleInfo);
        }

        internal static void SaveDiagonalElementHelper(XmlPartManagerBase partManager, BorderStyleInfo borderStyleInfo)
        {
            SaveBorderSideElementHelper(partManager, borderStyleInfo, NamespaceDefinitions.SpreadsheetMLMain.WriteDiagonalElement);
        }

        #endregion SaveDiagonalElement

        #region SaveDxfElement

        private void SaveDxfElement( WorkbookSaveManagerExcel2007 saveManager, WorksheetCellFormatData dxf )
        {
            SaveDxfElementHelper(this, saveManager, dxf, "http://purl.oclc.org/ooxml/spreadsheetml/main/dxf");
        }

        /// <summary>
        /// Builds a DxfInfo from the format data and writes its parts. The numFmt, fill and border
        /// helpers skip a null part, and alignment and protection also skip their defaults, so a
        /// dxf holding only a fill writes just its fill.
        /// </summary>
        internal static void SaveDxfElementHelper(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, WorksheetCellFormatData dxf, string strictElementName)
        {
            DxfInfo dxfInfo = new DxfInfo(saveManager, dxf);
            NamespaceDefinitions.SpreadsheetMLMain.WriteDxfElement(partManager, strictElementName);

            // The order of the following elements are defined by CT_Dxf.
            ObjectModelCommonPartHelpers.SaveFontElementHelper(partManager, dxfInfo.Font);
            // Passing true converts the id with ToDxfIndex, the inverse of what LoadNumFmtElement
            // applies.
            SaveNumFmtElementHelper(partManager, dxfInfo.NumberFormat, true);

            SaveFillElementHelper(partManager, dxfInfo.Fill);

            SaveAlignmentElementHelper(partManager, dxfInfo.Alignment);
            SaveBorderElementHelper(partManager, dxfInfo.Border);
            SaveProtectionElementHelper(partManager, dxfInfo.Protection);

            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// One dxf element is written per entry, so a dxf's list position is the dxfId that table
        /// style elements refer to.
        /// </summary>
        private void SaveDxfsElement( WorkbookSaveManagerExcel2007 saveManager )
        {
            NamespaceDefinitions.SpreadsheetMLMain.WriteDxfsElement( this, (uint)saveManager.Dxfs.Count );

            saveManager.Dxfs.ForEach( d => SaveDxfElement( saveManager, d ) );

            this.XmlWriteManager.WriteEndElement();
        }

        #endregion SaveDxfElement

        #region SaveEndElement

        private void SaveEndElement( BorderStyleInfo borderStyleInfo )
        {
            SaveEndElementHelper(this, borderStyleInfo);
        }

        /// <summary>
        /// Both element names are written from the same Right side data, which the load path fills
        /// from either end or right.
        /// </summary>
        internal static void SaveEndElementHelper(XmlPartManagerBase partManager, BorderStyleInfo borderStyleInfo)
        {
            // The element was renamed from left/right to start/end starting with Strict.
            if ( partManager.DocumentManager.Conformance != ST_ConformanceClass.Transitional )
                SaveBorderSideElementHelper(partManager, borderStyleInfo, NamespaceDefinitions.SpreadsheetMLMain.WriteEndElement);
            else
                SaveBorderSideElementHelper(partManager, borderStyleInfo, NamespaceDefinitions.SpreadsheetMLMain.WriteRightElement);
        }

        #endregion SaveEndElement

        #region SaveFillElement

        private void SaveFillElement( FillInfo fillInfo )
        {
            SaveFillElementHelper(this, fillInfo);
        }

        /// <summary>
        /// Writes the fill with its pattern child and then its gradient child; each child is
        /// skipped when null.
        /// </summary>
        internal static void SaveFillElementHelper(XmlPartManagerBase partManager, FillInfo fillInfo)
        {
            if ( fillInfo == null )
                return;

            NamespaceDefinitions.SpreadsheetMLMain.WriteFillElement( partManager );
            SavePatternFillElementHelper(partManager, fillInfo.PatternFill );
            SaveGradientFillElementHelper(partManager, fillInfo.GradientFill );
            partManager.XmlWriteManager.WriteEndElement();
        }

        #endregion SaveFillElement

        #region SaveFillsElement

        /// <summary>
        /// One fill element per entry, so a fill's list position is its fillId in the xfs.
        /// </summary>
        private void SaveFillsElement( WorkbookSaveManagerExcel2007 saveManager )
        {
            NamespaceDefinitions.SpreadsheetMLMain.WriteFillsElement( this, (uint)saveManager.Fills.Count );

            saveManager.Fills.ForEach( SaveFillElement );

            this.XmlWriteManager.WriteEndElement();
        }

        #endregion SaveFillsElement

        #region SaveGradientFillElement

        private void SaveGradientFillElement( GradientFillInfo gradientFillInfo )
        {
            SaveGradientFillElementHelper(this, gradientFillInfo);
        }

        internal static void SaveGradientFillElementHelper(XmlPartManagerBase partManager, GradientFillInfo gradientFillInfo)
        {
            if ( gradientFillInfo == null )
                return;

            NamespaceDefinitions.SpreadsheetMLMain.WriteGradientFillElement( partManager, gradientFillInfo.FillType, gradientFillInfo.Degree, gradientFillInfo.Left, gradientFillInfo.Right, gradientFillInfo.Top, gradientFillInfo.Bottom );

            foreach ( StopInfo stop in gradientFillInfo.Stops )
                SaveStopElementHelper(partManager, stop );

            partManager.XmlWriteManager.WriteEndElement();
        }

        #endregion SaveGradientFillElement

        #region SaveHorizontalElement

        /// <summary>
        /// Writes a horizontal border element with style none and closes it with no color child.
        /// </summary>
        private void SaveHorizontalElement()
        {
            NamespaceDefinitions.SpreadsheetMLMain.WriteHorizontalElement( this, ST_BorderStyle.none );
            this.XmlWriteManager.WriteEndElement();
        }

        #endregion SaveHorizontalElement

        #region SaveIndexedColorsElement

        /// <summary>
        /// Writes exactly 64 rgbColor elements from absolute palette indexes 0 to 63.
        /// </summary>
        private void SaveIndexedColorsElement()
        {
            NamespaceDefinitions.SpreadsheetMLMain.WriteIndexedColorsElement( this );

            WorkbookColorPalette palette = this.ExcelDocumentManager.Workbook.Palette;

            for ( int i = 0; i < 64; i++ )
                SaveRgbColorElement( Utilities.ToNative( palette.GetColorAtAbsoluteIndex( i ) ) );

            this.XmlWriteManager.WriteEndElement();
        }

        #endregion SaveIndexedColorsElement

        #region SaveNumFmtElement

        private void SaveNumFmtElement( SerializationNumberFormatInfo numberFormatInfo, bool isDxfInfo )
        {
            SaveNumFmtElementHelper(this, numberFormatInfo, isDxfInfo);
        }

        /// <summary>
        /// A null info writes nothing. For non-dxf formats the stored id is written unchanged.
        /// </summary>
        internal static void SaveNumFmtElementHelper(XmlPartManagerBase partManager, SerializationNumberFormatInfo numberFormatInfo, bool isDxfInfo)
        {
            if ( numberFormatInfo == null )
                return;

            uint id = numberFormatInfo.FormatId;

            if ( isDxfInfo )
                id = WorkbookFormatCollection.ToDxfIndex( id );

            NamespaceDefinitions.SpreadsheetMLMain.WriteNumFmtElement(partManager, id, numberFormatInfo.FormatCode );
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// With no number formats, the numFmts element is left out entirely rather than written
        /// with count 0.
        /// </summary>
        private void SaveNumFmtsElement(WorkbookSaveManagerExcel2007 saveManager )
        {
            int numFmtCount = saveManager.NumberFormats.Count;
            if ( numFmtCount == 0 )
                return;

            NamespaceDefinitions.SpreadsheetMLMain.WriteNumFmtsElement( this, (uint)numFmtCount );

            saveManager.NumberFormats.ForEach( n => SaveNumFmtElement( n, false ) );

            this.XmlWriteManager.WriteEndElement();
        }

        #endregion SaveNumFmtElement

        #region SavePatternFillElement

        private void SavePatternFillElement( PatternFillInfo patternFillInfo )
        {
            SavePatternFillElementHelper(this, patternFillInfo);
        }

        /// <summary>
        /// A null pattern fill writes nothing. Otherwise the pattern type is written, then the
        /// fgColor and bgColor children in that order.
        /// </summary>
        internal static void SavePatternFillElementHelper(XmlPartManagerBase partManager, PatternFillInfo patternFillInfo)
        {
            if ( patternFillInfo == null )
                return;

            NamespaceDefinitions.SpreadsheetMLMain.WritePatternFillElement( partManager, patternFillInfo.PatternStyle.ToST_PatternType() );

            SaveFgColorElementHelper(partManager, patternFillInfo.ForegroundColor );
            SaveBgColorElementHelper(partManager, patternFillInfo.BackgroundColor );
            partManager.XmlWriteManager.WriteEndElement();
        }

        #endregion SavePatternFillElement

        #region SaveProtectionElement

        private void SaveProtectionElement( ProtectionInfo protectionInfo )
        {
            SaveProtectionElementHelper(this, protectionInfo);
        }

        /// <summary>
        /// Null or default protection writes nothing, matching how alignment is handled.
        /// </summary>
        internal static void SaveProtectionElementHelper(XmlPartManagerBase partManager, ProtectionInfo protectionInfo)
        {
            if ( protectionInfo == null || protectionInfo.IsDefault )
                return;

            NamespaceDefinitions.SpreadsheetMLMain.WriteProtectionElement(partManager, protectionInfo.Locked, protectionInfo.Hidden);

            partManager.XmlWriteManager.WriteEndElement();
        }

        #endregion SaveProtectionElement

        #region SaveRgbColorElement

        private void SaveRgbColorElement( System.Windows.Media.Color color )
        {
            //the 2 most significant hexadecimal digits represent the alpha color component
            //which was not supported before Excel 16 and we are not supporting it yet
            uint newcolor = unchecked((uint)Utilities.ColorToArgb( color ));
            // Example: ARGB 0xFF336699 is written as 0x00336699, and LoadRgbColorElement restores
            // the 0xFF alpha on load.
            newcolor &= 0x00FFFFFF;

            NamespaceDefinitions.SpreadsheetMLMain.WriteRgbColorElement( this, new ST_UnsignedIntHex( newcolor ) );
            this.XmlWriteManager.WriteEndElement();
        }

        #endregion SaveRgbColorElement

        #region SaveStartElement

        private void SaveStartElement( BorderStyleInfo borderStyleInfo )
        {
            SaveStartElementHelper(this, borderStyleInfo);
        }

        /// <summary>
        /// Same Strict/Transitional choice as SaveEndElementHelper, for the Left side.
        /// </summary>
        internal static void SaveStartElementHelper(XmlPartManagerBase partManager, BorderStyleInfo borderStyleInfo)
        {
            // The element was renamed from left/right to start/end starting with Strict.
            if ( partManager.DocumentManager.Conformance != ST_ConformanceClass.Transitional )
                SaveBorderSideElementHelper(partManager, borderStyleInfo, NamespaceDefinitions.SpreadsheetMLMain.WriteStartElement);
            else
                SaveBorderSideElementHelper(partManager, borderStyleInfo, NamespaceDefinitions.SpreadsheetMLMain.WriteLeftElement);
        }

        #endregion SaveStartElement

        #region SaveStopElement

        private void SaveStopElement( StopInfo stopInfo )
        {
            SaveStopElementHelper(this, stopInfo);
        }

        /// <summary>
        /// Writes the stop position, then the stop color through the shared color writer.
        /// </summary>
        internal static void SaveStopElementHelper(XmlPartManagerBase partManager, StopInfo stopInfo)
        {
            NamespaceDefinitions.SpreadsheetMLMain.WriteStopElement(partManager, stopInfo.Position );
            ObjectModelCommonPartHelpers.SaveColorInfo(partManager, stopInfo.ColorInfo, NamespaceDefinitions.SpreadsheetMLMain.WriteColorElement);
            partManager.XmlWriteManager.WriteEndElement();
        }

        #endregion SaveStopElement

        #region SaveStyleSheetElement

        /// <summary>
        /// The calls follow the child order of the SpreadsheetML stylesheet element. Reordering
        /// them would write children out of sequence, and each list's index numbering is relied on
        /// by the xfs written after it.
        /// </summary>
        private void SaveStyleSheetElement( WorkbookSaveManagerExcel2007 saveManager )
        {
            NamespaceDefinitions.SpreadsheetMLMain.WriteStyleSheetElement( this );

            this.SaveNumFmtsElement( saveManager );
            this.SaveFontsElement( saveManager );
            this.SaveFillsElement( saveManager );
            this.SaveBordersElement( saveManager );
            this.SaveCellStyleXfsElement( saveManager );
            this.SaveCellXfsElement( saveManager );
            this.SaveCellStylesElement( saveManager );
            this.SaveDxfsElement( saveManager );
            this.SaveTableStylesElement( saveManager );
            this.SaveColorsElement();

            this.XmlWriteManager.WriteEndElement();
        }

        #endregion SaveStyleSheetElement

        #region SaveTableStyleElement

        /// <summary>
        /// The element count is the number of areas that have a dxf id from the save manager, and
        /// the areas are written in the SortedList's key order.
        /// </summary>
        private void SaveTableStyleElement(WorkbookSaveManagerExcel2007 saveManager, WorksheetTableStyle tableStyle)
        {
            SortedList<WorksheetTableStyleArea, uint> areaDxfIds = saveManager.GetTableStyleDxfIds(tableStyle);

            // we only serialize out custom table styles
            NamespaceDefinitions.SpreadsheetMLMain.WriteTableStyleElement(this, tableStyle.Name, true, true, (uint)areaDxfIds.Count);
            Utilities.ForEach(areaDxfIds, p => SaveTableStyleElementElement(tableStyle, p));
            this.XmlWriteManager.WriteEndElement();
        }

        #endregion SaveTableStyleElement

        #region SaveTableStylesElement

        /// <summary>
        /// Only custom table styles are counted and written. The default table style name is taken
        /// from the workbook, and the default pivot style name is written as a fixed value.
        /// </summary>
        private void SaveTableStylesElement(WorkbookSaveManagerExcel2007 saveManager)
        {
            Workbook workbook = this.ExcelDocumentManager.Workbook;
            CustomTableStyleCollection customTableStyles = workbook.CustomTableStyles;
            // we only care about custom styles here .. our preset styles collection is not persistent
            NamespaceDefinitions.SpreadsheetMLMain.WriteTableStylesElement(this, (uint)customTableStyles.Count, workbook.DefaultTableStyle.Name, "PivotStyleLight16");
            Utilities.ForEach(customTableStyles, s => SaveTableStyleElement(saveManager, s));
            this.XmlWriteManager.WriteEndElement();
        }

        #endregion SaveTableStylesElement

        #region SaveTopElement

        private void SaveTopElement( BorderStyleInfo borderStyleInfo )
        {
            SaveTopElementHelper(this, borderStyleInfo);
        }

        internal static void SaveTopElementHelper(XmlPartManagerBase partManager, BorderStyleInfo borderStyleInfo)
        {
            SaveBorderSideElementHelper(partManager, borderStyleInfo, NamespaceDefinitions.SpreadsheetMLMain.WriteTopElement);
        }

        #endregion SaveTopElement

        #region SaveVerticalElement

        /// <summary>
        /// Writes a vertical border element with style none and closes it with no color child.
        /// </summary>
        private void SaveVerticalElement()
        {
            NamespaceDefinitions.SpreadsheetMLMain.WriteVerticalElement( this, ST_BorderStyle.none );
            this.XmlWriteManager.WriteEndElement();
        }

        #endregion SaveVerticalElement

        #endregion Save Methods

        #region Singleton

        /// <summary>
        /// Single shared instance. The constructor is protected and registers all callbacks once,
        /// so load state is held in the document manager and the context stack rather than in this
        /// object.
        /// </summary>
        public static readonly ObjectModelStylesPartManager Instance = new ObjectModelStylesPartManager();

        #endregion Singleton

        #region Constructors

        /// <summary>
        /// Maps each element name to its callback. Elements that need a final step after their
        /// children (dxf, indexedColors, styleSheet and tableStyles) also register a
        /// children-loaded callback.
        /// </summary>
        protected ObjectModelStylesPartManager( )
            : base( )
        {
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/alignment", LoadAlignmentElement, true );
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/bgColor", LoadBgColorElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/border", LoadBorderElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/borders", LoadBordersElement, true);

            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/bottom", 
                p => LoadBorderSideElement(p, NamespaceDefinitions.SpreadsheetMLMain.ReadBottomElement, b => b.Bottom), true);

            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/cellStyle", LoadCellStyleElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/cellStyles", LoadCellStylesElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/cellStyleXfs", LoadCellStyleXfsElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/cellXfs", LoadCellXfsElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/colors", LoadColorsElement, true);

            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/diagonal", p => LoadBorderSideElement(p, NamespaceDefinitions.SpreadsheetMLMain.ReadDiagonalElement, b => b.Diagonal), true);

            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/dxf", LoadDxfElement, true);
            this.RegisterOnChildrenLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/dxf", LoadDxfEndElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/dxfs", LoadDxfsElement, true);

            // end and start are the Strict names for right and left, so each pair loads into the
            // same BorderInfo side.
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/end", p => LoadBorderSideElement(p, NamespaceDefinitions.SpreadsheetMLMain.ReadEndElement, b => b.Right, ST_ConformanceClass.Strict), true);

            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/fgColor", LoadFgColorElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/fill", LoadFillElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/fills", LoadFillsElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/font", LoadFontElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/fonts", LoadFontsElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/gradientFill", LoadGradientFillElement, true);

            // horizontal and vertical load into BorderInfo.Horizontal and Vertical, which
            // SaveBorderElementHelper does not write back.
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/horizontal", p => LoadBorderSideElement(p, NamespaceDefinitions.SpreadsheetMLMain.ReadHorizontalElement, b => b.Horizontal), true);

            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/indexedColors", LoadIndexedColorsElement, true);
            this.RegisterOnChildrenLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/indexedColors", LoadIndexedColorsEndElement, true);

            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/left", p => LoadBorderSideElement(p, NamespaceDefinitions.SpreadsheetMLMain.ReadLeftElement, b => b.Left, ST_ConformanceClass.Transitional), true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/numFmt", LoadNumFmtElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/numFmts", LoadNumFmtsElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/patternFill", LoadPatternFillElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/protection", LoadProtectionElement, true);

            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/rgbColor", LoadRgbColorElement, true);

            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/right", p => LoadBorderSideElement(p, NamespaceDefinitions.SpreadsheetMLMain.ReadRightElement, b => b.Right, ST_ConformanceClass.Transitional), true);

            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/start", p => LoadBorderSideElement(p, NamespaceDefinitions.SpreadsheetMLMain.ReadStartElement, b => b.Left, ST_ConformanceClass.Strict), true);

            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/stop", LoadStopElement, true);

            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/styleSheet", LoadStyleSheetElement, true);
            this.RegisterOnChildrenLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/styleSheet", LoadStyleSheetEndElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/tableStyle", LoadTableStyleElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/tableStyleElement", LoadTableStyleElementElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/tableStyles", LoadTableStylesElement, true);
            this.RegisterOnChildrenLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/tableStyles", LoadTableStylesEndElement, true);

            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/top", p => LoadBorderSideElement(p, NamespaceDefinitions.SpreadsheetMLMain.ReadTopElement, b => b.Top), true);

            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/vertical", p => LoadBorderSideElement(p, NamespaceDefinitions.SpreadsheetMLMain.ReadVerticalElement, b => b.Vertical), true);

            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/xf", LoadXfElement, true);

            // Callbacks for font property child elements are registered through the shared helper,
            // together with the name element reader.
            ObjectModelCommonPartHelpers.RegisterFontPropertyElementCallbacks(this, "http://purl.oclc.org/ooxml/spreadsheetml/main/name", NamespaceDefinitions.SpreadsheetMLMain.ReadNameElement);
        }

        #endregion Constructors
    }
}
