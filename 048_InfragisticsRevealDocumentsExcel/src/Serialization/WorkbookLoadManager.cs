using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text.RegularExpressions;
using System.Windows;
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization
{
    /// <summary>
    /// Defines the interface used by XLS and XLSX workbooks for the loading process.
    /// </summary>
    internal abstract class WorkbookLoadManager : WorkbookSerializationManager
    {
        #region Members

        /// <summary>
        /// Stores workset string constants that are the contents of all cell string elements (labels and array constants), cell notes and text boxes.
        /// Shared strings are stored outside the worksheets (in SST, shared string table).
        /// </summary>
        private readonly List<StringElement> _sharedStringTable;

        /// <summary>
        /// Being thread-static, this field starts out null on every thread, so each thread builds
        /// and caches its own compiled Regex in the getter.
        /// </summary>
        [ThreadStatic]
        private static Regex _customViewInfoName;
    

        #endregion //Members


        #region Constructor
        
        /// <summary>
        /// Initializes a new instanceof <see cref="WorkbookLoadManager"/>
        /// </summary>
        public WorkbookLoadManager(Workbook workbook, string filePath): base(workbook, filePath)
        {
            _sharedStringTable = new List<StringElement>();
        }

        #endregion //Constructor


        #region Public Methods

        public void AddInternalNamedReference(NamedReference reference, bool isHidden)
        {
            // Macro names are dropped unless they are both hidden and functions.
            if (reference.IsMacroName && (!isHidden || !reference.IsFunction))
            {
                return;
            }

            if (isHidden)
            {
                // Custom view names are consumed here and are never added to either named
                // reference collection.
                if (!this.TryExtractCustomViewInfo(reference))
                {
                    this.Workbook.HiddenNamedReferences.Add(reference);
                    if (reference.IsBuiltIn)
                    {
                        reference.OnAddedToCollection();
                        return;
                    }
                }
            }
            else
            {
                this.Workbook.NamedReferences.AddInternal(reference);
            }
        }


        /// <summary>
        /// Gets loaded default workboot <see cref="WorksheetCellFormatData"/>.
        /// </summary>
        public abstract WorksheetCellFormatData GetLoadedDefaultCellFormat();

        /// <summary>
        /// The result is a string, a named reference, a region or a cell. For example, target
        /// "book.xlsx" with location "Sheet1!A1" gives "book.xlsx#Sheet1!A1". With no target, "'My
        /// Sheet'!B2:C3" gives a region on the sheet "My Sheet".
        /// </summary>
        public static object CombineHyperlinkTargetAndLocation(
            Workbook workbook, string target, string location)
        {
            if (location == null)
            {
                return target;
            }

            if (target != null)
            {
                return target + "#" + location;
            }

            // LastIndexOf is used so that a '!' inside a quoted sheet name stays with the sheet
            // part.
            int indexOfSheetRefDelimiterInEmbeddedRef = location.LastIndexOf('!');
            if (indexOfSheetRefDelimiterInEmbeddedRef < 0)
            {
                //Excel works only if the named reference has no space in it (even if it has a closing and finishing quotes).
                if (FormulaParser.IsValidNamedReference(location, workbook.CurrentFormat, Workbook.InvariantCultureForSerialization)) 
                {
                    object namedReference = workbook.NamedReferences.Find(location);
                    // An unknown name falls back to the raw location text.
                    return namedReference == null ? location : namedReference;
                }

                return location;
            }

            string sheetName = location.Substring(0, indexOfSheetRefDelimiterInEmbeddedRef).Trim();
            string refName = location.Substring(indexOfSheetRefDelimiterInEmbeddedRef + 1).Trim();
            // Quotes are stripped only when both ends are quotes. A lone "'" is kept as is.
            if (sheetName.Length >= 2 &&
                sheetName[0] == '\'' &&
                sheetName[sheetName.Length - 1] == '\'')
            {
                sheetName = sheetName.Substring(1, sheetName.Length - 2);
            }
            if (refName.Length >= 2 &&
                refName[0] == '\'' &&
                refName[refName.Length - 1] == '\'')
            {
                refName = refName.Substring(1, refName.Length - 2);
            }

            // hyperlink with a sheet reference - must be set after all worksheets have been loaded and only if the sheet exists
            if (!workbook.Worksheets.Exists(sheetName))
            {
                //Note: Excel returns true, even if the worksheet doesn't exist, because anchor isn't a validity indicator
                return location;
            }
            Worksheet sheet = workbook.Worksheets[sheetName];

            //Excel works only if the named reference has no space in it (even if it has a closing and finishing quotes).
            if (FormulaParser.IsValidNamedReference(refName, workbook.CurrentFormat ,Workbook.InvariantCultureForSerialization))
            {
                
                object namedReference = workbook.NamedReferences.Find(refName, sheet);
                return namedReference == null ? location : namedReference;
            }

            // Check for regions with more than one cell.
            if (refName.Contains(":"))
            {
                // Names are checked first, so only text that is not a valid name is read as a
                // range.
                return sheet.GetRegion(refName);
            }

            return sheet.GetCell(refName, CellReferenceMode.A1);
        }

        /// <summary>
        /// Gets the bounds of a child object within a group
        /// </summary>
        /// <param name="shapeTransform">The <see cref="CT_Transform2D"/> for the child object or null.</param>
        /// <param name="childRotation">The rotation of the child</param>
        /// <param name="groupTransform">The <see cref="CT_GroupTransform2D"/> for the parent.</param>
        /// <param name="groupBoundsInTwips">The <see cref="Rect"/> of the parent in twips.</param>
        /// <returns>The <see cref="Rect"/> of the child in twips.</returns>
        public Rect GetAbsoluteShapeBoundsInTwips(CT_Transform2D shapeTransform, float childRotation, CT_GroupTransform2D groupTransform, Rect groupBoundsInTwips)
        {
            // A child with no transform is treated as zero size at the child origin.
            if (null == shapeTransform)
            {
                shapeTransform = new CT_Transform2D();
                shapeTransform.Extents = new CT_PositiveSize2D { CX = (ST_PositiveCoordinate)0L, CY = (ST_PositiveCoordinate)0L };
                shapeTransform.Offset = new CT_Point2D { X = (ST_Coordinate)0L, Y = (ST_Coordinate)0L };
            }

            // The scale is the group's size in twips divided by the child coordinate space. For
            // example, a group 1000 twips wide with a ChildExtents.CX of 2000 twips gives 0.5. A
            // child offset of 600 with a ChildOffset of 200 then lands 200 twips right of the
            // group's X.
            double groupWidthScale = groupBoundsInTwips.Width / groupTransform.ChildExtents.CX.GetTwips();
            double groupHeightScale = groupBoundsInTwips.Height / groupTransform.ChildExtents.CY.GetTwips();

            double shapeXOffsetScaledByParent = 
                (shapeTransform.Offset.X.GetTwips() - groupTransform.ChildOffset.X.GetTwips()) * groupWidthScale;
            
            double shapeYOffsetScaledByParent = 
                (shapeTransform.Offset.Y.GetTwips() - groupTransform.ChildOffset.Y.GetTwips()) * groupHeightScale;

            int boundsX = (int)MathUtilities.MidpointRoundingAwayFromZero(groupBoundsInTwips.X + shapeXOffsetScaledByParent);
            int boundsY = (int)MathUtilities.MidpointRoundingAwayFromZero(groupBoundsInTwips.Y + shapeYOffsetScaledByParent);

            int boundsWidth = (int)MathUtilities.MidpointRoundingAwayFromZero(groupWidthScale * shapeTransform.Extents.CX.GetTwips());
            int boundsHeight = (int)MathUtilities.MidpointRoundingAwayFromZero(groupHeightScale * shapeTransform.Extents.CY.GetTwips());

            // adjust for rotation if shape is at a 45 or 135 degree angle
            childRotation %= 360;
            // The % operator keeps the sign, so a negative angle is shifted into [0, 360). For
            // example, -30 becomes 330.
            if (childRotation < 0)
            {
                childRotation += 360;
            }

            if (int.MinValue == boundsX)
            {
                // If the value is int.MinValue then there's something wrong with our values but we don't like
                // when it's int.MinValue and would like to position it at 0,0 to make sure we don't crash.
                boundsX = 0;
            }

            if (int.MinValue == boundsY)
            {
                boundsY = 0;
            }

            // Outside the 45–135 and 225–315 degree bands, and always for the 2003 format, the
            // scaled bounds are used as they are. Angles of exactly 45, 135, 225 and 315 take the
            // swapped path below.
            if (Utilities.Is2003Format(Workbook.CurrentFormat) || ((childRotation < 45) || (childRotation > 135 && childRotation < 225) || (childRotation > 315)))
            {
                if (int.MinValue == boundsWidth)
                {
                    boundsWidth = 0;
                }

                if (int.MinValue == boundsHeight)
                {
                    boundsHeight = 0;
                }

                return new Rect(boundsX, boundsY, boundsWidth, boundsHeight);
            }

            // Near 90 or 270 degrees, the stored extents describe the shape before rotation, so
            // each extent is scaled by the other axis's factor to get the on-sheet box.
            int boundsWidth_origial = (int)MathUtilities.MidpointRoundingAwayFromZero(groupHeightScale * shapeTransform.Extents.CX.GetTwips());
            int boundsHeight_original = (int)MathUtilities.MidpointRoundingAwayFromZero(groupWidthScale * shapeTransform.Extents.CY.GetTwips());

            // This recenters the swapped box on the original centre. For example, a width of 400
            // and a swapped width of 200 give deltaX 100. Integer division truncates odd
            // differences.
            int deltaX = (boundsWidth - boundsWidth_origial) / 2;
            int deltaY = (boundsHeight - boundsHeight_original) / 2;

            // If the value is int.MinValue then there's something wrong with our values but we don't like
            // when it's int.MinValue and would like to position it at 0,0 to make sure we don't crash.
            if (int.MinValue == boundsWidth_origial)
            {
                boundsWidth_origial = 0;
            }

            if (int.MinValue == boundsHeight_original)
            {
                boundsHeight_original = 0;
            }
            return new Rect(boundsX + deltaX, boundsY + deltaY, boundsWidth_origial, boundsHeight_original);
        }

        /// <summary>
        /// Returns a loaded <see cref="WorksheetReference"/> for the specified external sheet index.
        /// </summary>
        /// <param name="externalSheetIndex"> The external sheet index (not one-based).</param>
        /// <returns> A loaded external reference or null. </returns>
        public WorksheetReference GetWorksheetReference(int externalSheetIndex)
        {
            List<WorksheetReference> worksheetReferences = this.WorksheetReferences;
            // Negative or out-of-range indexes return null instead of throwing.
            if (externalSheetIndex < 0 || worksheetReferences.Count <= externalSheetIndex)
            {
                return null;
            }

            return worksheetReferences[externalSheetIndex];
        }

        public WorkItem Load()
        {
            // Non-worksheet sheets are removed, and protected ranges are initialized, only after
            // LoadCore's work item completes.
            return this.LoadCore().Then(() =>
            {
                // The loop walks backwards because RemoveAt shifts the indexes of later sheets.
                for(int i = this.Workbook.Worksheets.Count - 1; i >=0 ; i--)
                {
                    if (this.Workbook.Worksheets[i].BiffType != WorksheetBiffType.Worksheet)
                        this.Workbook.Worksheets.RemoveAt(i);
                    else if (Workbook.Worksheets[i].IsProtected)
                        this.Workbook.Worksheets[i].Protection.InitializeIsProtectedOfRanges();
                }
            });
        }

        protected abstract WorkItem LoadCore();

        public virtual void OnAfterLoadGlobalSettings()
        {
            Workbook wbk = this.Workbook;

            WorkbookWindowOptions windowOptions = wbk.WindowOptions;

            windowOptions.SelectedSheet = wbk.Sheets[windowOptions.SelectedSheetIndex];

            // Load custom view window options now that the workbook is all set up.
            if (wbk.HasCustomViews)
            {
                foreach (var customView in wbk.CustomViews)
                {
                    // The selected worksheet tab id is stored in the WindowOptions for some reason, 
                    // but we want to get at it via the custom view. The same is done when saving.
                    int selectedTabId = customView.WindowOptions.SelectedWorksheetTabId;
                    // A negative tab id means none was recorded. The check comes before the ushort
                    // cast so a negative value is not wrapped.
                    if (selectedTabId >= 0)
                    {
                        Sheet sheet = wbk.GetSheetById((ushort)selectedTabId);
                        if (sheet != null)
                        {
                            // This should be the selected sheet on the custom view, not on the regular window options.
                            customView.WindowOptions.SelectedSheet = sheet;
                        }
                    }
                }
            }

            // The loaded default format replaces the one the workbook was created with.
            wbk.CellFormats.DefaultElement = this.GetLoadedDefaultCellFormat();

            // make sure the default font is the one loaded
            if (Fonts.Count > 0)
            {
                // The first loaded font becomes the workbook default. With no loaded fonts, the
                // existing default stays.
                wbk.Fonts.DefaultElement = Fonts[0];
            }
        }

        /// <summary>
        /// Uses the specified information to set the backgrounds for table areas.
        /// </summary>
        /// <param name="areaFormats"> The <see cref="WorksheetTableAreaFormatsCollection{T}"/> the information is being applied to.</param>
        /// <param name="area"> The enumerator identifying the area with the background to set.</param>
        /// <param name="canAreaFormatValueBeSetCallback"> Determines if area format can be set on an area.</param>
        /// <param name="style">The <see cref="WorkbookStyle"/> that defines the area default.</param>
        /// <param name="dxf">The <see cref="WorksheetCellFormatData"/> that define the format for the area but does not contain any border information.</param>
        public void SetAreaFormatInfo<T>(
            WorksheetTableAreaFormatsCollection<T> areaFormats,
            T area,
            Func<T, CellFormatValue, bool> canAreaFormatValueBeSetCallback,
            WorkbookStyle style,
            WorksheetCellFormatData dxf)
        {
            // No border format and an empty border value list, so only the style and dxf apply.
            SetAreaFormatInfo(areaFormats, area, canAreaFormatValueBeSetCallback, style, dxf, null);
        }

        /// <summary>
        /// Uses the specified information to set the backgrounds for table areas.
        /// Enable background and border only when its values are shown.
        /// </summary>
        /// <param name="areaFormats"> The <see cref="WorksheetTableAreaFormatsCollection{T}"/> the information is being applied to.</param>
        /// <param name="area"> The enumerator identifying the area with the background to set.</param>
        /// <param name="canAreaFormatValueBeSetCallback"> Determines if area format can be set on an area.</param>
        /// <param name="style">The <see cref="WorkbookStyle"/> that defines the area default.</param>
        /// <param name="dxf">The <see cref="WorksheetCellFormatData"/> that defines the format for the area but does not contain any border information.</param>
        public void SetAreaFormatInfo<T>(
            WorksheetTableAreaFormatsCollection<T> areaFormats,
            T area,
            Func<T, CellFormatValue, bool> canAreaFormatValueBeSetCallback,
            WorkbookStyle style,
            WorksheetCellFormatData dxf, 
            WorksheetCellFormatData dxfBorders,
            params CellFormatValue[] borderValues)
        {
            // With no style, dxf or border format, there is nothing to apply and the area keeps
            // its defaults.
            if (style == null && dxf == null && dxfBorders == null)
                return;

            // An empty differential format lets a style alone still supply the area defaults.
            dxf = dxf ?? this.Workbook.CreateNewWorksheetCellFormatInternal(WorksheetCellFormatType.DifferentialFormat);

            style = style ?? this.Workbook.Styles.NormalStyle;

            // The style is set before the border values are copied, so those explicit borders are
            // what gets passed on to the area.
            dxf.SetStyleInternal(style);
            

            // Border values are copied only when the border format actually applies border
            // formatting and the caller asked for specific values.
            if (dxfBorders != null && borderValues.Length > 0 && Utilities.TestFlag(dxfBorders.FormatOptions, WorksheetCellFormatOptions.ApplyBorderFormatting))
            {
                for (int i = 0; i < borderValues.Length; i++)
                {
                    Utilities.CopyCellFormatValue(dxfBorders, dxf, borderValues[i]);
                }
            }

            WorksheetTableAreaFormatProxy<T> formatAttributes = areaFormats.GetFormatProxy(this.Workbook, area);

            // go through the format values and if there is a format specified in the differential format then
            // update the info in the table specific default formatting for the specified area(band type)
            //
            for (CellFormatValue formatValue = CellFormatValue.Alignment; formatValue != CellFormatValue._EndValue; formatValue = (CellFormatValue)((int)formatValue << 1))
            {
                if (canAreaFormatValueBeSetCallback(area, formatValue))
                {
                    Utilities.CopyCellFormatValue(dxf, formatAttributes, formatValue);
                }
            }
        }


        #endregion //Public Methods


        #region Utilities

        private static void ParseHiddenColumnsFromFormula(Worksheet worksheet, CustomView customView, Formula formula)
        {
            var hiddenColumns = customView.GetHiddenColumns(worksheet, true);
            if (null == hiddenColumns)
            {
                return;
            }

            var ranges = Utilities.GetRangesFromFormula(formula);
            for (int index = 0; index < ranges.Count; index++)
            {
                CellAddressRange range = ranges[index];
                // Only the column span of each range is used; its rows are ignored.
                hiddenColumns.AddRange(range.TopLeftCellAddress.Column, range.BottomRightCellAddress.Column);
            }
        }

        private static void ParseHiddenRowsFromFormula(Worksheet worksheet, CustomView customView, Formula formula)
        {
            var hiddenRows = customView.GetHiddenRows(worksheet, true);
            if (null == hiddenRows)
            {
                return;
            }

            var ranges = Utilities.GetRangesFromFormula(formula);
            for (int index = 0; index < ranges.Count; index++)
            {
                CellAddressRange range = ranges[index];
                // Only the row span of each range is used; its columns are ignored.
                hiddenRows.AddRange(range.TopLeftCellAddress.Row, range.BottomRightCellAddress.Row);
            }
        }

        private bool TryExtractCustomViewInfo(NamedReference reference)
        {
            // Custom view names are only recognized when they are scoped to a worksheet;
            // workbook-scoped names are never treated as view data.
            Worksheet worksheet = reference.Scope as Worksheet;
            if (worksheet == null)
            {
                return false;
            }

            var match = CustomViewInfoName.Match(reference.Name);
            if (!match.Success)
            {
                return false;
            }

            // The match begins with the two-character "Z_" prefix, so the next 36 characters are
            // the five 8-4-4-4-12 groups plus their four separating underscores. Dropping the
            // underscores leaves a 32-character string for the Guid constructor.
            string guidString = match.Value.Substring(2, 36).Replace("_", "");

            Guid guid = new Guid(guidString);

            // If no custom view has this GUID, the name falls through to the caller and is stored
            // as an ordinary hidden name.
            var customView = this.Workbook.CustomViews[guid];
            if (null == customView)
            {
                return false;
            }

            var length = match.Length;
            var remainder = reference.Name.Length - length;
            // The suffix is lowercased with the invariant culture so "Cols", "ROWS" and similar
            // spellings all reach the switch.
            var name = reference.Name.Substring(length, remainder).ToLower(CultureInfo.InvariantCulture);

            switch (name)
            {
                case "cols":
                    ParseHiddenColumnsFromFormula(worksheet, customView, reference.FormulaInternal);
                    break;
                case "rows":
                    ParseHiddenRowsFromFormula(worksheet, customView, reference.FormulaInternal);
                    break;
                case "printarea":
                    PrintOptions printOptions;
                    printOptions = customView.GetPrintOptions(worksheet, true);
                    NamedReferenceBase.LoadPrintAreas(reference, printOptions);
                    break;
                case "printtitles":
                    NamedReferenceBase.LoadPrintTitles( reference, customView.GetPrintOptions(worksheet, true));
                    break;
            }

            // Any name that matches the prefix and refers to an existing custom view returns true,
            // even when its suffix is not one of the four handled. Such a name is then not added
            // to the hidden named references.
            return true;
        }
    
        #endregion //Utilities

        #region Properties

        private static Regex CustomViewInfoName
        {
            get
            {
                if (_customViewInfoName == null)
                {
                    // \G anchors the match at the start of the name, so only names that begin with
                    // "Z_<guid>_.wvu." are treated as custom view data. The text after the prefix
                    // selects the setting.
                    _customViewInfoName = new Regex(@"\GZ_[0-9A-Z]{8}_([0-9A-Z]{4}_){3}[0-9A-Z]{12}_\.wvu\.",
                        RegexOptions.IgnoreCase | RegexOptions.Compiled);
                }
                return _customViewInfoName;
            }
        }

        /// <summary>
        /// Gets the collections of shared sring elements
        /// </summary>
        public List<StringElement> SharedStringTable
        {
            get { return _sharedStringTable; }
        }

        #endregion //Properties
    }
}
