/*
 * Static helpers that connect the Excel document model to WinForms and GDI+ drawing for the
 * spreadsheet control. They turn workbook colors, cell fills, chart fills and borders, and shape
 * fills into GDI+ brushes and pens, reusing solid and image brushes through a
 * SpreadsheetRenderCache when one is passed. A formatted-text document is turned into HTML-like
 * markup: the document-level CreateFormattedText emits one <p> per paragraph, the per-run overload
 * escapes and wraps each run, and AddStyleForTextSettings with AddTextDecorationForTextSettings
 * writes the inline styles. FormatColorInfo writes unresolved color details as Tag=value pairs in
 * the same format that ParseColorInfo and GetTagValueString read. Embedded PNG images and .cur
 * cursors are loaded from the assembly's manifest resources on first request and kept in
 * per-thread dictionaries.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Drawing;
using System.Drawing.Drawing2D;
using Infragistics.Controls.Grids;
using System.Globalization;
using System.Collections;
using System.Security;
using Infragistics.Win.FormattedLinkLabel;
using Infragistics.Controls.Grids.Core;
using System.Drawing.Imaging;
using Infragistics.Documents.Excel;
using System.Windows.Forms;
using Infragistics.Documents.Excel.Serialization.Excel.BIFF8;
using Infragistics.Documents.Excel.Charts;
using Infragistics.Win.UltraImageEditor;
using System.ComponentModel;
using Infragistics.Win.UltraWinSpreadsheet;
using System.Reflection;
using System.IO;
using Infragistics.Win;


namespace Infragistics.Win.UltraWinSpreadsheet
{
    /// <summary>
    /// All members are static; the two thread-static caches below are the only mutable state.
    /// </summary>
    internal static class SpreadsheetUtilities
    {
        #region Private Members

        /// <summary>
        /// ThreadStatic gives each thread its own dictionary, starting as null on every thread;
        /// GetCachedImage creates it lazily, and entries are never removed, so each image lives as
        /// long as its thread.
        /// </summary>
        [ThreadStatic]
        private static Dictionary<CachedImages, Image> cachedImages = null;

        /// <summary>
        /// Per-thread cursor cache filled lazily by GetCachedCursor, with the same per-thread,
        /// never-evicted behavior as the image cache.
        /// </summary>
        [ThreadStatic]
        private static Dictionary<Controls.Grids.Core.SpreadsheetCursor, Cursor> cachedCursors = null;

        /// <summary>
        /// The whole-string marker that ParseColorInfo matches without regard to case, and the
        /// single token FormatColorInfo writes for automatic colors.
        /// </summary>
        private const string AUTOMATICTAG = "Automatic";
        /// <summary>
        /// Each of the value tags ends in '=', so GetTagValueString can skip the tag length and
        /// land directly on the value, which runs to the next space.
        /// </summary>
        private const string TINTTAG = "Tint=";
        private const string COLORTAG = "Color=";
        private const string THEMECOLORTYPETAG = "ThemeColorType=";
        internal const string ContextMenuSeparatorText = "-";
        internal const bool ShouldIncludeSpaceAfterParagraph = false;

        /// <summary>
        /// Both placeholders are substituted into run text only after XML escaping in the per-run
        /// CreateFormattedText, so their leading '&amp;' is not itself escaped.
        /// </summary>
        internal const string EDSP = "&edsp;"; // 文字の半角スペース保持
        internal const string IGSP = "&igsp;"; // 文字の全角スペース保持
        
        #endregion // Private Members

        #region CreateFormattedText


        /// <summary>
        /// Appends one "name: value; " pair for each setting that has a value, so unset properties
        /// add nothing. The order is weight, family, color with its color metadata, size, style,
        /// and vertical-align, with text-decoration last. For example, Bold=true with Height=240
        /// twips at zoom 1 gives "font-weight: bold; font-size: 12pt; ".
        /// </summary>
        private static void AddStyleForTextSettings(Workbook workbook, double zoomFactor, IGFormattedTextSettings textSettings, StringBuilder sb)
        {
            if (textSettings.Bold != null)
                sb.AppendFormat("{0}: {1}; ", "font-weight", textSettings.Bold.Value ? "bold" : "normal");

            if (!string.IsNullOrEmpty(textSettings.Font))
            {
                string fontName = textSettings.Font;
                sb.AppendFormat("{0}: {1}; ", "font-family", fontName);
            }

            if (null != textSettings.Foreground)
            {
                WorkbookColorInfo color = textSettings.Foreground;
                // The color is resolved against the workbook so that "color" carries a concrete
                // value; the unresolved theme, tint or automatic details are appended next so they
                // can be recovered later.
                Color colorResolved = color.GetResolvedColorInternal(workbook, false, false);
                string colorName = FormatColor(colorResolved);

                sb.AppendFormat("{0}: {1}; ", "color", colorName);
                // Adds the "spreadsheet-color-data" entry, or nothing when the color info is
                // already resolved, because FormatColorInfo then returns an empty string.
                sb.AppendFormat(FormatColorInfo(color));
            }

            if (textSettings.Height != null)
            {
                // The zoom factor is included, so 240 twips at zoom 1.5 is written as 18pt; the
                // invariant culture keeps the decimal point as '.', for example "10.5pt".
                double fontSize = SpreadsheetUtilities.ConvertTwipsToPoints(textSettings.Height.Value, zoomFactor);
                sb.AppendFormat("{0}: {1}pt; ", "font-size", fontSize.ToString(CultureInfo.InvariantCulture));
            }

            if (textSettings.Italic != null)
                sb.AppendFormat("{0}: {1}; ", "font-style", textSettings.Italic.Value ? "italic" : "normal");

            if (textSettings.SuperSubScript != null)
            {
                // Values other than the three listed append nothing.
                switch (textSettings.SuperSubScript.Value)
                {
                    case FontSuperscriptSubscriptStyle.None:
                        sb.AppendFormat("{0}: {1}; ", "vertical-align", "baseline");
                        break;
                    case FontSuperscriptSubscriptStyle.Superscript:
                        sb.AppendFormat("{0}: {1}; ", "vertical-align", "super");
                        break;
                    case FontSuperscriptSubscriptStyle.Subscript:
                        sb.AppendFormat("{0}: {1}; ", "vertical-align", "sub");
                        break;
                }
            }

            // Decoration comes last and ends with a bare ";", with no trailing space.
            AddTextDecorationForTextSettings(workbook, zoomFactor, textSettings, sb);
        }

        /// <summary>
        /// Merges the underline and strike-through settings into one text-decoration entry, using
        /// slot 0 for the underline and slot 1 for the strike. It writes nothing when neither
        /// setting has a value. For example, Double underline with strike on gives
        /// "text-decoration: double line-through;".
        /// </summary>
        private static void AddTextDecorationForTextSettings(Workbook workbook, double zoomFactor, IGFormattedTextSettings textSettings, StringBuilder sb)
        {
            if (!textSettings.StrikeThrough.HasValue && !textSettings.UnderlineStyle.HasValue)
                return;

            // A null slot means that setting was not specified.
            string[] textDecorationValues = new string[2];

            if (textSettings.UnderlineStyle.HasValue)
            {
                switch (textSettings.UnderlineStyle.Value)
                {
                    // Tokens such as "double", "single-acct" and "double-acct" are written
                    // verbatim, not only plain CSS keywords.
                    case FontUnderlineStyle.Single:
                        textDecorationValues[0] = "underline";
                        break;
                    case FontUnderlineStyle.Double:
                        textDecorationValues[0] = "double";
                        break;
                    case FontUnderlineStyle.SingleAccounting:
                        textDecorationValues[0] = "single-acct";
                        break;
                    case FontUnderlineStyle.DoubleAccounting:
                        textDecorationValues[0] = "double-acct";
                        break;
                    case FontUnderlineStyle.None:
                        textDecorationValues[0] = "none";
                        break;
                }
            }

            if (textSettings.StrikeThrough.HasValue)
                textDecorationValues[1] = textSettings.StrikeThrough.Value ? "line-through" : "none";

            // Normalizes the pair so at most one "none" survives, and so "none" never sits beside
            // a real value. Both "none" gives "none". A None underline with strike on gives just
            // "line-through". A Single underline with strike off gives just "underline".
            if (textDecorationValues[0] == "none" && textDecorationValues[1] == "none")
                textDecorationValues[1] = null;
            else if (textDecorationValues[0] == "none" && textDecorationValues[1] != null && textDecorationValues[1] != "none")
                textDecorationValues[0] = null;
            else if (textDecorationValues[0] != null && textDecorationValues[0] != "none" && textDecorationValues[1] == "none")
                textDecorationValues[1] = null;

            // The property name is always written once this point is reached. If neither slot
            // holds text, for example an underline value outside the switch with no strike
            // setting, only "text-decoration: ;" results.
            sb.Append("text-decoration");
            sb.Append(": ");
            if (!string.IsNullOrEmpty(textDecorationValues[0]) && !string.IsNullOrEmpty(textDecorationValues[1]))
            {
                sb.AppendFormat("{0} {1}", textDecorationValues[0], textDecorationValues[1]);
            }
            else if (!string.IsNullOrEmpty(textDecorationValues[0]))
            {
                sb.Append(textDecorationValues[0]);
            }
            else if (!string.IsNullOrEmpty(textDecorationValues[1]))
            {
                sb.Append(textDecorationValues[1]);
            }

            sb.Append(";");
        }

        /// <summary>
        /// GetCursorInfo supplies a resource name and a cursor object. An empty name means the
        /// supplied cursor is returned as is; otherwise the named .cur resource is loaded. Called
        /// only from GetCachedCursor, which stores either result.
        /// </summary>
        private static Cursor CreateCachedCursor(Controls.Grids.Core.SpreadsheetCursor spreadsheetCursor)
        {
            Cursor cursor;
            Tuple<string, Cursor> cursorInfo = Controls.Grids.Core.SpreadsheetCursorHelper.GetCursorInfo(spreadsheetCursor);
            string spreadsheetCursorName = cursorInfo.Item1;
            if (string.IsNullOrEmpty(spreadsheetCursorName))
                return cursorInfo.Item2;

            cursor = GetCursorFromResource(spreadsheetCursorName);
            return cursor;
        }

        /// <summary>
        /// Called only from GetCachedImage on a cache miss.
        /// </summary>
        private static Image CreateCachedImage(CachedImages cachedImages)
        {
            Bitmap img = GetImageFromResource(cachedImages);
            return img;
        }

        /// <summary>
        /// ColorConverter writes known colors by name, for example "Red", and other colors as
        /// comma-separated components such as "255, 128, 0", with alpha first when the color is not
        /// opaque.
        /// </summary>
        internal static string FormatColor(Color color)
        {
            TypeConverter colorConverter = new ColorConverter();
            return colorConverter.ConvertToInvariantString(color);
        }

        /// <summary>
        /// Returns an empty string for resolved colors, so only automatic, theme or tinted color
        /// info gets metadata. Output looks like "spreadsheet-color-data:Automatic; " or
        /// "spreadsheet-color-data:Color=255,0,0 Tint=0.5 ; ", with each tag value followed by a
        /// space.
        /// </summary>
        internal static string FormatColorInfo(WorkbookColorInfo colorInfo)
        {
            if (colorInfo.IsResolved)
            {
                return String.Empty;
            }
            StringBuilder colorInfoBuilder = new StringBuilder();
            colorInfoBuilder.Append("spreadsheet-color-data");
            colorInfoBuilder.Append(":");
            if (colorInfo.IsAutomatic)
            {
                colorInfoBuilder.AppendFormat(AUTOMATICTAG);
            }
            else
            {
                if (colorInfo.Color.HasValue)
                {
                    // Spaces are removed because GetTagValueString ends a value at the first
                    // space; "255, 0, 0" becomes "255,0,0", which ColorConverter still parses.
                    string colorString = FormatColor(colorInfo.Color.Value).Replace(" ", string.Empty);

                    colorInfoBuilder.AppendFormat(COLORTAG + "{0} ", colorString);
                }
                else if (colorInfo.ThemeColorType.HasValue)
                {
                    colorInfoBuilder.AppendFormat(THEMECOLORTYPETAG + "{0} ", colorInfo.ThemeColorType.Value.ToString());
                }
                if (colorInfo.Tint.HasValue)
                {
                    colorInfoBuilder.AppendFormat(TINTTAG + "{0} ", colorInfo.Tint.Value.ToString());
                }
            }
            colorInfoBuilder.Append(";");
            colorInfoBuilder.Append(" ");
            return colorInfoBuilder.ToString();
        }

        /// <summary>
        /// Loads "Infragistics.Win.UltraWinSpreadsheet.Images.&lt;enum member name&gt;.png", so
        /// each CachedImages member name must match an embedded file. A missing resource gives a
        /// null stream, and loading then fails with an exception. The stream is left open, as
        /// Image.FromStream requires for the bitmap's lifetime. Magenta pixels are made
        /// transparent.
        /// </summary>
        private static Bitmap GetImageFromResource(CachedImages cachedImages)
        {
            Bitmap Image;
            string spreadsheetImageName = cachedImages.ToString();
            Type spreadsheetType = typeof(SpreadsheetUtilities);
            string resourceString = string.Format("Infragistics.Win.UltraWinSpreadsheet.Images.{0}.png", spreadsheetImageName);
            Stream imageStream = spreadsheetType.Assembly.GetManifestResourceStream(resourceString);
            Image = (Bitmap)Bitmap.FromStream(imageStream);
            Image.MakeTransparent(Color.Magenta);
            return Image;
        }

        /// <summary>
        /// Same resource pattern as images, under the Cursors folder with a .cur extension; the
        /// Cursor is built directly from the resource stream.
        /// </summary>
        private static Cursor GetCursorFromResource(string resourceName)
        {
            Cursor cursor;
            Type spreadsheetType = typeof(SpreadsheetUtilities);
            string resourceString = string.Format("Infragistics.Win.UltraWinSpreadsheet.Cursors.{0}.cur", resourceName);
            Stream cursorStream = spreadsheetType.Assembly.GetManifestResourceStream(resourceString);
            cursor = new Cursor(cursorStream);
            return cursor;
        }

        /// <summary>
        /// Returns the text after the first occurrence of tagName up to the next space or the end
        /// of the string, or an empty string when the tag is absent. For example, with "Tint=" in
        /// "Color=255,0,0 Tint=0.5 " the search skips past "Tint=" and stops at the final space,
        /// giving "0.5".
        /// </summary>
        private static string GetTagValueString(string tagName, string colorInfoAttributeText)
        {
            int tagNameIndex = colorInfoAttributeText.IndexOf(tagName);
            if (tagNameIndex != -1)
            {
                tagNameIndex += tagName.Length;

                int nextIndex = colorInfoAttributeText.IndexOf(" ", tagNameIndex);

                if (nextIndex == -1)
                    return colorInfoAttributeText.Substring(tagNameIndex);

                int length = nextIndex - tagNameIndex;

                return colorInfoAttributeText.Substring(tagNameIndex, length);
            }

            return string.Empty;
        }

        #endregion //CreateFormattedText

        #region Helpers

        /// <summary>
        /// Looks for FlagsAttribute, including inherited ones; used by ValidateEnum to let combined
        /// flag values through.
        /// </summary>
        private static bool IsEnumFlags(Type enumType)
        {
            object[] attribs = enumType.GetCustomAttributes(typeof(FlagsAttribute), true);

            return attribs != null && attribs.Length != 0;
        }

        #endregion //Helpers

        #region Public Members

        /// <summary>
        /// Delegates entirely to the image editor's ColorSelector comparison.
        /// </summary>
        public static bool IsSameColor(Color color1, Color color2)
        {
            return Infragistics.Win.UltraImageEditor.ColorSelector.IsSameColor(color1, color2);
        }

        /// <summary>
        /// The inverse of FormatColor: accepts color names and comma-separated components, with or
        /// without spaces. Text the converter cannot parse raises an exception from the converter.
        /// </summary>
        private static Color ParseColor(string text)
        {
            TypeConverter colorConverter = new ColorConverter();

            return (Color)colorConverter.ConvertFromInvariantString(text);
        }

        /// <summary>
        /// Converts to points first and then scales by the zoom: 200 twips is 10 points, which at
        /// zoom 2 gives 20.
        /// </summary>
        public static double ConvertTwipsToPoints(double twips, double zoomLevel)
        {
            double points = Workbook.ConvertTwipsToPoints(twips);
            points *= zoomLevel;
            return points;
        }

        /// <summary>
        /// The inverse of ConvertTwipsToPoints: it divides by the zoom, so 20 points at zoom 2
        /// gives 400 twips halved to 200. A zoom of 0 yields an infinite double rather than an
        /// exception.
        /// </summary>
        public static double ConvertPointsToTwips(double points, double zoomLevel)
        {
            double twips = Workbook.ConvertPointsToTwips(points);
            twips /= zoomLevel;
            return twips;
        }

        /// <summary>
        /// Default and any unlisted value map to the caller's fallback, which is False unless one
        /// is given.
        /// </summary>
        public static DefaultableBoolean ConvertToDefaultableBoolean(ExcelDefaultableBoolean excelDefaultableBoolean, DefaultableBoolean defaultValue = DefaultableBoolean.False)
        {
            switch (excelDefaultableBoolean)
            {
                case ExcelDefaultableBoolean.False:
                    return DefaultableBoolean.False;
                case ExcelDefaultableBoolean.True:
                    return DefaultableBoolean.True;
                case ExcelDefaultableBoolean.Default:
                    return defaultValue;
                default:
                    return defaultValue;
            }
        }

        /// <summary>
        /// Mirror of ConvertToDefaultableBoolean: Default and unknown values map to the supplied
        /// fallback.
        /// </summary>
        public static ExcelDefaultableBoolean ConvertToExcelDefaultableBoolean(DefaultableBoolean defaultableBoolean, ExcelDefaultableBoolean defaultValue = ExcelDefaultableBoolean.False)
        {
            switch (defaultableBoolean)
            {
                case DefaultableBoolean.False:
                    return ExcelDefaultableBoolean.False;
                case DefaultableBoolean.True:
                    return ExcelDefaultableBoolean.True;
                case DefaultableBoolean.Default:
                    return defaultValue;
                default:
                    return defaultValue;
            }
        }

        /// <summary>
        /// HAlign has no fill, justify or distributed modes, so those collapse: Fill and Justify
        /// map to Left, and CenterAcrossSelection and Distributed map to Center. Any other value
        /// maps to Left.
        /// </summary>
        internal static HAlign ConvertToHAlign(HorizontalCellAlignment horizontalCellAlignment)
        {
            switch (horizontalCellAlignment)
            {
                case HorizontalCellAlignment.Left:
                case HorizontalCellAlignment.Fill:
                    return HAlign.Left;
                case HorizontalCellAlignment.Center:
                case HorizontalCellAlignment.CenterAcrossSelection:
                    return HAlign.Center;
                case HorizontalCellAlignment.Right:
                    return HAlign.Right;
                case HorizontalCellAlignment.Justify:
                    return HAlign.Left;
                case HorizontalCellAlignment.Distributed:
                    return HAlign.Center;
                default:
                    return HAlign.Left;
            }
        }

        /// <summary>
        /// Justify maps to Top and Distributed to Middle; InitializeVerticalAlignment handles those
        /// two separately so it can also set a distribution mode.
        /// </summary>
        public static VAlign ConvertToVAlign(VerticalCellAlignment verticalCellAlignment)
        {
            switch (verticalCellAlignment)
            {
                case VerticalCellAlignment.Default:
                    return VAlign.Default;
                case VerticalCellAlignment.Top:
                    return VAlign.Top;
                case VerticalCellAlignment.Center:
                    return VAlign.Middle;
                case VerticalCellAlignment.Bottom:
                    return VAlign.Bottom;
                case VerticalCellAlignment.Justify:
                    return VAlign.Top;
                case VerticalCellAlignment.Distributed:
                    return VAlign.Middle;
                default:
                    return VAlign.Top;
            }
        }

        /// <summary>
        /// Counts only non-overlapping Environment.NewLine sequences (CRLF on Windows), so a lone
        /// "\n" is not counted; "a\r\nb\r\n" gives 2. A null string throws when IndexOf is called
        /// on it.
        /// </summary>
        public static int CountNewLines(string text)
        {
            int count = 0;
            int startIndex = 0;
            do
            {
                startIndex = text.IndexOf(Environment.NewLine, startIndex);

                if (startIndex != -1)
                {
                    count++;
                    startIndex += Environment.NewLine.Length;
                }
            } while (startIndex != -1);

            return count;
        }

        /// <summary>
        /// Returns null for null color info. With a cache, the brush is looked up by the color info
        /// object and stored on a miss, so later calls with the same key return the same
        /// SolidBrush. Without a cache, every call allocates a new brush.
        /// </summary>
        internal static Brush CreateBrush(Workbook workbook, WorkbookColorInfo colorInfo, SpreadsheetRenderCache renderCache)
        {
            if (colorInfo == null)
                return null;

            SolidBrush brush = renderCache != null
                ? renderCache.GetCachedResource<SolidBrush>(fill: true, key: colorInfo)
                : null;

            if (brush == null)
            {
                // The color is resolved against the workbook and then converted to a
                // System.Drawing color.
                Color color = Documents.Excel.Utilities.ToNative(colorInfo.GetResolvedColorInternal(workbook, false, true));
                brush = new SolidBrush(color);

                if (renderCache != null)
                    renderCache.CacheResource(fill: true, resource: brush, key: colorInfo);
            }

            return brush;
        }

        /// <summary>
        /// Dispatches on the fill's runtime type. Any other fill type gets the shared stock
        /// Brushes.White rather than a new instance.
        /// </summary>
        public static Brush CreateCellFillBrush(CellFill cellFill, Rectangle rect)
        {
            if (cellFill is CellFillPattern)
                return CreateCellFillBrush((CellFillPattern)cellFill);

            if (cellFill is CellFillLinearGradient)
                return CreateCellFillBrush((CellFillLinearGradient)cellFill, rect);

            if (cellFill is Documents.Excel.CellFillRectangularGradient)
                return CreateCellFillBrush((Documents.Excel.CellFillRectangularGradient)cellFill, rect);
            
            return Brushes.White;
        }

        /// <summary>
        /// Colors are resolved without a workbook. None means no brush at all. Solid paints the
        /// background color, not the pattern color. Every other style is built from a template grid
        /// of bytes and tiled through a TextureBrush.
        /// </summary>
        public static Brush CreateCellFillBrush(CellFillPattern cellFillPattern)
        {
            FillPatternStyle patternStyle = cellFillPattern.PatternStyle;
            Color patternColor = cellFillPattern.PatternColorInfo.GetResolvedColor();
            Color bgColor = cellFillPattern.BackgroundColorInfo.GetResolvedColor();
            switch (patternStyle)
            {
                case FillPatternStyle.None:
                    return null;
                case FillPatternStyle.Solid:
                    return new SolidBrush(bgColor);
                default:
                    // In the template grid, dimension 0 is rows (y) and dimension 1 is columns
                    // (x); a null template yields no brush.
                    byte[,] array = Controls.Grids.Core.SpreadsheetUtilities.CellFillPatternTemplates[patternStyle];
                    if (array == null)
                        return null;

                    int width = array.GetLength(1);
                    int height = array.GetLength(0);
                    // The bitmap is disposed when this block ends, after the TextureBrush has been
                    // constructed from it.
                    using (Bitmap image = new Bitmap(width, height))
                    {
                        using (Graphics graphics = Graphics.FromImage(image))
                            graphics.Clear(bgColor);

                        for (int y = 0; y < height; y++)
                        {
                            for (int x = 0; x < width; x++)
                            {
                                if (array[y, x] == 1)
                                    image.SetPixel(x, y, patternColor);
                            }
                        }

                        return new TextureBrush(image);
                    }
            }
        }

        /// <summary>
        /// Copies the stop offsets and resolved colors into parallel lists; CreateLinearGradient
        /// pads them to span 0..1 and applies the fill's angle.
        /// </summary>
        public static Brush CreateCellFillBrush(CellFillLinearGradient cellFillLinearGradient, Rectangle rect)
        {
            float angle = (float)cellFillLinearGradient.Angle;
            IList<CellFillGradientStop> stops = cellFillLinearGradient.Stops;
            List<float> positions = new List<float>(stops.Count);
            List<Color> colors = new List<Color>(stops.Count);
            foreach (CellFillGradientStop stop in stops)
            {
                positions.Add((float)stop.Offset);
                colors.Add(stop.ColorInfo.GetResolvedColor());
            }

            return CreateLinearGradient(angle, rect, positions, colors);
        }

        /// <summary>
        /// The path is the cell rectangle itself, and the fill's Left, Top, Right and Bottom are
        /// fractions of the cell size that mark the inner focus rectangle. For example, for a
        /// 100x50 cell at the origin with all four at 0.5, the focus rectangle collapses to (50,25)
        /// with zero size, so the gradient converges on the cell center.
        /// </summary>
        public static Brush CreateCellFillBrush(Documents.Excel.CellFillRectangularGradient cellFillRectangularGradient, Rectangle rect)
        {
            // We don't have gradient size, so assume that it covers whole cell
            Size gradientSize = rect.Size;

            // Calculate focus rectangle
            float rectLeft = rect.Left;
            float rectTop = rect.Top;

            float rectRight = rect.Right;
            float rectBottom = rect.Bottom;

            PointF[] path = new PointF[] { new PointF(rectLeft, rectTop), new PointF(rectRight, rectTop), new PointF(rectRight, rectBottom), new PointF(rectLeft, rectBottom) };
            PathGradientBrush pathBrush = new PathGradientBrush(path);

            // Calculate focus rect size
            float focusLeft = rectLeft + (float)cellFillRectangularGradient.Left * gradientSize.Width;
            float focusTop = rectTop + (float)cellFillRectangularGradient.Top * gradientSize.Height;
            float focusRight = rectLeft + (float)cellFillRectangularGradient.Right * gradientSize.Width;
            float focusBottom = rectTop + (float)cellFillRectangularGradient.Bottom * gradientSize.Height;

            float focusWidth = focusRight - focusLeft;
            float focusHeight = focusBottom - focusTop;

            // If Right is below Left or Bottom is below Top, the focus size is clamped to 0 so the
            // focus scales never go negative.
            focusWidth = Math.Max(0, focusWidth);
            focusHeight = Math.Max(0, focusHeight);

            // Calculate focus point
            PointF focus = new PointF();
            // Left = 0 pins the center to the left edge; otherwise Right = 1 pins it to the focus
            // right edge, and else it sits midway across the focus rectangle. The same rule
            // applies vertically below.
            if (cellFillRectangularGradient.Left == 0)
                focus.X = rect.Left;
            else if (cellFillRectangularGradient.Right == 1)
                focus.X = focusRight;
            else
                focus.X = focusLeft + focusWidth / 2;

            if (cellFillRectangularGradient.Top == 0)
                focus.Y = rect.Top;
            else if (cellFillRectangularGradient.Bottom == 1)
                focus.Y = focusBottom;
            else
                focus.Y = focusTop + focusHeight / 2;

            // Calculate focus scales
            float scaleX = focusWidth;
            float scaleY = focusHeight;

            // FocusScales are fractions of the path size, so dividing the focus size by the cell
            // size gives back Right - Left and Bottom - Top; for example, 0.2..0.8 gives 0.6.
            PointF focusScales = new PointF(scaleX / gradientSize.Width, scaleY / gradientSize.Height);

            pathBrush.CenterPoint = focus;
            pathBrush.FocusScales = focusScales;

            IList<CellFillGradientStop> stops = cellFillRectangularGradient.Stops;
            List<float> positions = new List<float>(stops.Count);
            List<Color> colors = new List<Color>(stops.Count);
            foreach (CellFillGradientStop stop in stops)
            {
                positions.Add((float)stop.Offset);
                colors.Add(stop.ColorInfo.GetResolvedColor());
            }

            // A ColorBlend's positions must start at 0 and end at 1, so missing ends are padded
            // with black; stops at 0.2 and 0.8 become [0, 0.2, 0.8, 1] with black at both ends.
            if (positions[0] != 0)
            {
                positions.Insert(0, 0f);
                colors.Insert(0, Color.Black);
            }

            if (positions[positions.Count - 1] != 1)
            {
                positions.Add(1f);
                colors.Add(Color.Black);
            }

            // Only the colors are reversed, so the first stop's color lands at position 1. A
            // PathGradientBrush blend runs from the boundary at 0 to the center point at 1, while
            // the positions stay ascending as ColorBlend requires.
            colors.Reverse();

            // The arrays assigned next replace those sized by this constructor, so the padded
            // entries are kept.
            ColorBlend colorBlend = new ColorBlend(stops.Count);
            colorBlend.Positions = positions.ToArray();
            colorBlend.Colors = colors.ToArray();
            pathBrush.InterpolationColors = colorBlend;

            return pathBrush;
        }

        /// <summary>
        /// A null or empty fill means draw nothing. Solid fills go through the render cache, and
        /// gradient fills become linear brushes. Any other fill type gets the shared Brushes.White.
        /// </summary>
        public static Brush CreateChartFillBrush(Workbook workbook, ChartFillBase fill, RectangleF rect, SpreadsheetRenderCache renderCache = null)
        {
            if (fill == null || fill is ChartEmptyFill)
                return null;

            if (fill is ChartSolidFill)
                return CreateChartFillBrush(workbook, (ChartSolidFill)fill, renderCache);

            if (fill is ChartGradientFill)
                return CreateChartFillBrush(workbook, (ChartGradientFill)fill, rect, renderCache);

            return Brushes.White;
        }

        /// <summary>
        /// A solid fill with no color draws nothing; otherwise CreateBrush supplies a cached or new
        /// SolidBrush.
        /// </summary>
        public static Brush CreateChartFillBrush(Workbook workbook, ChartSolidFill solidFill, SpreadsheetRenderCache renderCache = null)
        {
            WorkbookColorInfo color = solidFill.Color;
            if (color == null)
                return null;
            return SpreadsheetUtilities.CreateBrush(workbook, color, renderCache);
        }

        /// <summary>
        /// Stop colors are resolved against the workbook. Every gradient type, including non-linear
        /// ones through the default branch, is drawn as a linear gradient at the fill's angle.
        /// </summary>
        public static Brush CreateChartFillBrush(Workbook workbook, ChartGradientFill gradientFill, RectangleF rect, SpreadsheetRenderCache renderCache = null)
        {
            float angle = (float)gradientFill.Angle;
            List<GradientStop> gradientStops = new List<GradientStop>(gradientFill.GetStops());

            List<float> positions = new List<float>(gradientStops.Count);
            List<Color> colors = new List<Color>(gradientStops.Count);
            foreach (GradientStop stop in gradientStops)
            {
                positions.Add(stop.Position);
                colors.Add(stop.Color.GetResolvedColor(workbook));
            }

            switch (gradientFill.GradientType)
            {
                case GradientType.Linear:
                default:
                    return CreateLinearGradient(angle, rect, positions, colors);
            }
        }
        #region  Modified
        /// <summary>
        /// Returns null for a missing border, a None line style, or a border whose resolved fill
        /// gives no brush. Otherwise the pen is built on the fill brush with round joins, and its
        /// width comes from GetPenThickness. Dashed styles take a dash pattern from
        /// CreateDashArray, whose lengths GDI+ scales by the pen width. Styles not listed keep the
        /// pen's default solid dash style.
        /// </summary>
        internal static Pen CreateChartOutlinePen(IWorkbookProvider workbookProvider, ChartBorder border,
            RectangleF fillRect, float pixelSize, SpreadsheetRenderCache renderCache)
        {
            if (border == null)
                return null;

            BorderLineStyle borderLineStyle = border.LineStyle;
            if (borderLineStyle == BorderLineStyle.None)
                return null;

            Workbook wb = workbookProvider != null ? workbookProvider.Workbook : null;
            Brush brush = CreateChartFillBrush(wb, border.FillResolved, fillRect, renderCache);
            Pen result;
            if (brush == null)
                result = null;
            else
            {
                Pen pen = new Pen(brush, GetPenThickness(border, wb, pixelSize));
                pen.LineJoin = LineJoin.Round;
                switch (borderLineStyle)
                {
                    case BorderLineStyle.Solid:
                        pen.DashStyle = DashStyle.Solid;
                        break;
                    case BorderLineStyle.DashSol:
                    case BorderLineStyle.ShortDash:
                    case BorderLineStyle.ShortDashDot:
                    case BorderLineStyle.ShortDashDotDot:
                    case BorderLineStyle.Dot:
                    case BorderLineStyle.Dash:
                    case BorderLineStyle.DashDot:
                    case BorderLineStyle.DashDotDot:
                    case BorderLineStyle.System:
                    case BorderLineStyle.SilverDots:
                        pen.DashPattern = Controls.Grids.Core.SpreadsheetUtilities.CreateDashArray(borderLineStyle);
                        break;
                }
                result = pen;
            }
            return result;
        }
        #endregion
        /// <summary>
        /// The two Color.Empty arguments are placeholders replaced by InterpolationColors below;
        /// the final true scales the angle to the rectangle's aspect ratio. The caller's lists are
        /// padded in place: positions [0.25, 1] with [Red, Blue] become [0, 0.25, 1] with [Black,
        /// Red, Blue].
        /// </summary>
        internal static LinearGradientBrush CreateLinearGradient(float angle, System.Drawing.RectangleF rect,
            List<float> positions, List<Color> colors)
        {
            LinearGradientBrush brush = new LinearGradientBrush(rect, Color.Empty, Color.Empty, angle, true);

            if (positions[0] != 0)
            {
                positions.Insert(0, 0f);
                colors.Insert(0, Color.Black);
            }

            if (positions[positions.Count - 1] != 1)
            {
                positions.Add(1f);
                colors.Add(Color.Black);
            }

            ColorBlend colorBlend = new ColorBlend(colors.Count);
            colorBlend.Positions = positions.ToArray();
            colorBlend.Colors = colors.ToArray();
            brush.InterpolationColors = colorBlend;

            return brush;
        }

        /// <summary>
        /// NoFill returns null. A solid fill uses CreateBrush with the provider's workbook, or null
        /// when there is no provider. An image fill becomes a texture stretched to exactly cover
        /// fillRect. Any other fill type returns null.
        /// </summary>
        internal static Brush CreateShapeFillBrush(IWorkbookProvider workbookProvider, ShapeFill resolvedFill, RectangleF fillRect, SpreadsheetRenderCache renderCache)
        {
            if (resolvedFill is ShapeFillNoFill)
                return null;

            if (resolvedFill is ShapeFillSolid)
            {
                Workbook wb = workbookProvider != null ? workbookProvider.Workbook : null;
                return CreateBrush(wb, ((ShapeFillSolid)resolvedFill).ColorInfo, renderCache);
            }

            if (resolvedFill is ShapeFillImage)
            {
                byte[] imageData = ((ShapeFillImage)resolvedFill).Image.Data;

                MemoryStream stream = new MemoryStream(imageData);
                // The memory stream stays open, as Image.FromStream requires while the image is in
                // use.
                Image nativeImage = Image.FromStream(stream);

                TextureBrush imageBrush = new TextureBrush(nativeImage);
                // Scaling by the rectangle-to-image size ratio makes one copy of the image fill
                // fillRect; the translation is appended so it applies after scaling, moving the
                // image to the rectangle's origin.
                imageBrush.ScaleTransform(fillRect.Width / nativeImage.Width, fillRect.Height / nativeImage.Height);
                imageBrush.TranslateTransform(fillRect.X, fillRect.Y, MatrixOrder.Append);
                // Clamp stops the image from tiling beyond the rectangle.
                imageBrush.WrapMode = WrapMode.Clamp;

                // Unlike the solid path, this branch calls the render cache without a null check,
                // so a cache must be supplied for image fills; the brush serves as its own key.
                renderCache.CacheResource(fill: true, resource: imageBrush, key: imageBrush);

                return imageBrush;
            }

            return null;
        }

        /// <summary>
        /// Emits one &lt;p&gt; per paragraph, each opened with its alignment and then the
        /// document-level text settings, not per-paragraph ones. For example, a centered bold
        /// paragraph starts '&lt;p style="text-align: center; font-weight: bold; "&gt;' and is
        /// followed by its runs and '&lt;/p&gt;'.
        /// </summary>
        internal static string CreateFormattedText(Controls.Grids.Core.IGFormattedTextDocument document, Workbook workbook, double zoomFactor, bool wrapText)
        {
            StringBuilder sb = new StringBuilder();
            for (int i = 0; i < document.Children.Count; i++)
            {
                IGFormattedTextParagraph paragraph = document.Children[i];

                string align;
                
                // A paragraph with no alignment is treated as Left; the two justified kinds share
                // "justify", and the two distributed kinds share "distributed".
                switch (paragraph.Alignment ?? HorizontalTextAlignment.Left)
                {
                    case HorizontalTextAlignment.Justified:
                    case HorizontalTextAlignment.JustifiedLow:
                        align = "justify"; break;
                    case HorizontalTextAlignment.Distributed:
                    case HorizontalTextAlignment.ThaiDistributed:
                        align = "distributed"; break;
                    case HorizontalTextAlignment.Left:
                        align = "left"; break;
                    case HorizontalTextAlignment.Right:
                        align = "right"; break;
                    case HorizontalTextAlignment.Center:
                        align = "center"; break;
                    default:
                        align = "left"; break;
                }

                sb.AppendFormat("<p style=\"{0}: {1}; ", "text-align", align);
                AddStyleForTextSettings(workbook, zoomFactor, document.TextSettings, sb);
                sb.Append("\">");

                // The callback runs for the runs within the paragraph's Start/Length range and
                // appends each run's markup to the shared builder.
                document.ForEachRun(paragraph.Start, paragraph.Length, delegate(IGFormattedTextRun textRun)
                {
                    string text = document.Text.ToString(textRun.Start, textRun.Length);

                    text = CreateFormattedText(textRun, text, workbook, zoomFactor, wrapText);
                    sb.Append(text);
                });//(end of ForEachRun callback)

                sb.Append("</p>");
            }//(end of for)

            return sb.ToString();
        }

        /// <summary>
        /// Escapes XML first, so markup added afterwards (&lt;br/&gt;, the space placeholders, span
        /// tags) is not itself escaped. CRLF is replaced before a bare "\n" so a CRLF becomes one
        /// break instead of leaving a stray "\r". For example, "a b\r\nc" with wrapText gives
        /// "a&amp;edsp;b&lt;br/&gt;c". Without wrapping, newlines first become spaces and then
        /// placeholders.
        /// </summary>
        private static string CreateFormattedText(IGFormattedTextRun textRun, string text, Workbook workbook, double zoomFactor, bool wrapText)
        {
            text = ParsedFormattedTextValue.EscapeXML(text);

            string newLineCharacter = wrapText ? "<br/>" : " ";

            text = text.Replace(Environment.NewLine, newLineCharacter);
            text = text.Replace("\n", newLineCharacter);

            text = text.Replace(" ", EDSP);
            text = text.Replace("\u3000".ToString(), IGSP);

            var textSettings = textRun.TextSettings;
            StringBuilder sb = new StringBuilder();
            // Runs with only default settings return the converted text without a span wrapper.
            if (!textRun.HasNonDefaultSettings())
                return text;

            sb.Append("<span style=\"");
            AddStyleForTextSettings(workbook, zoomFactor, textSettings, sb);
            sb.Append("\">");
            sb.Append(text);
            sb.Append("</span>");
            return sb.ToString();
        }

        /// <summary>
        /// Takes the parsed formatted-text value, then walks its node tree with a visitor that
        /// builds the document using the base font and zoom level.
        /// </summary>
        internal static Controls.Grids.Core.IGFormattedTextDocument CreateFormattedTextDocument(FormattedLinkEditor formattedLinkEditor, EmbeddableEditorOwnerBase owner, object ownerContext, Font baseFont, double zoomLevel)
        {
            ParsedFormattedTextValue formattedTextValue = GetParsedFormattedTextValue(formattedLinkEditor, owner, ownerContext);
            NodeRoot root = formattedTextValue.RootNode;
            LinkEditorInfo editorInfo = new LinkEditorInfo(formattedLinkEditor, owner, ownerContext);

            FormattedTextToIGFormattedDocumentVisitor documentGenerator =
                new FormattedTextToIGFormattedDocumentVisitor(editorInfo, baseFont, zoomLevel);

            documentGenerator.VisitNode(root);
            Controls.Grids.Core.IGFormattedTextDocument document = documentGenerator.Document;
            // The length is set to the full generated text so the document's range covers
            // everything the visitor produced.
            document.Length = document.Text.Length;
            return document;
        }

        /// <summary>
        /// Radii are clamped to half the width and height, so a 100x40 rectangle with 30/30 radii
        /// uses rY = 20. The vertical edges are then skipped because the 40-unit diameter equals
        /// the height, and the corner arcs meet in a pill shape. The figure is traced clockwise
        /// from the top edge. A rectangle with zero or negative width or height yields an empty
        /// path.
        /// </summary>
        internal static GraphicsPath CreateRoundedRect(RectangleF rect, float rX, float rY)
        {
            rX = Math.Min(rect.Width / 2, rX);
            rY = Math.Min(rect.Height / 2, rY);

            float rX2 = rX * 2;
            float rY2 = rY * 2;

            GraphicsPath path = new GraphicsPath();

            if (rect.Width > 0 && rect.Height > 0)
            {
                path.StartFigure();

                // top line
                if (rX2 < rect.Width)
                    path.AddLine(rect.X + rX2, rect.Y, rect.Right - rX2, rect.Y);

                // top right corner
                path.AddArc(rect.Right - rX2, rect.Y, rX2, rY2, -90, 90);

                // right line
                if (rY2 < rect.Height)
                    path.AddLine(rect.Right, rect.Y + rY2, rect.Right, rect.Bottom - rY2);

                // right bottom corner
                path.AddArc(rect.Right - rX2, rect.Bottom - rY2, rX2, rY2, 0f, 90f);

                // bottom line
                if (rX2 < rect.Width)
                    path.AddLine(rect.Right - rX2, rect.Bottom, rect.Left + rX2, rect.Bottom);

                // left bottom corner
                path.AddArc(rect.X, rect.Bottom - rY2, rX2, rY2, 90.0f, 90.0f);

                // left line
                if (rY2 < rect.Height)
                    path.AddLine(rect.X, rect.Bottom - rY2, rect.X, rect.Y + rY2);

                // left top corner
                path.AddArc(rect.X, rect.Y, rX2, rY2, 180.0f, 90);

                path.CloseFigure();
            }
            return path;
        }

        /// <summary>
        /// Tries Control.Focus first. On a SecurityException it falls back to the native focus call
        /// by handle, when the control can take focus, and ignores a second SecurityException. On
        /// the fallback path the result is read from Focused rather than from the call.
        /// </summary>
        internal static bool FocusControl(Control control)
        {
            try
            {
                return control.Focus();
            }
            catch (SecurityException)
            {
                // It is not allowed to directly Focus some controls when embedded
                // inside a Host because a permission demand that 'inherits'
                // FullTrust will fail, even though the parent windows all 
                // have FullTrust.
                // 
                // This was found to be an issue with the SplitterControl and 
                // also the SpellCheckerControl.
                try
                {
                    if (control.CanFocus)
                        NativeWindowMethods.SetFocusApi(control.Handle);
                }
                catch (SecurityException)
                {
                }
            }

            return control.Focused;
        }

        /// <summary>
        /// Focuses only when the editor reports that it can take focus, and ignores any exception;
        /// the caller gets no indication of success.
        /// </summary>
        public static void FocusEditor(EmbeddableEditorBase editor)
        {
            if (editor.CanFocus)
            {
                try
                {
                    editor.Focus();
                }
                catch
                {// ignore errors in focusing
                }
            }
        }

        /// <summary>
        /// Offsets a rectangle given relative to the element by the element's location; an element
        /// at (10,20) turns (5,5,30,10) into (15,25,30,10).
        /// </summary>
        internal static Rectangle GetAbsoluteRect(UIElement element, Portable.Rect relativeRect)
        {
            Rectangle rect = Controls.Grids.Core.SpreadsheetUtilities.ToNative(relativeRect);
            rect.Offset(element.Rect.Location);
            return rect;
        }

        /// <summary>
        /// Creates the per-thread dictionary on first use. A missing key is built once and stored,
        /// including stock cursors returned by CreateCachedCursor, so later calls on that thread
        /// get the same instance.
        /// </summary>
        public static Cursor GetCachedCursor(Controls.Grids.Core.SpreadsheetCursor spreadsheetCursor)
        {
            if (cachedCursors == null)
            {
                cachedCursors = new Dictionary<Controls.Grids.Core.SpreadsheetCursor, Cursor>();
            }
            Cursor cachedCursor;
            bool foundInCachedCursors = cachedCursors.TryGetValue(spreadsheetCursor, out cachedCursor);

            if (!foundInCachedCursors)
            {
                cachedCursor = CreateCachedCursor(spreadsheetCursor);
                cachedCursors[spreadsheetCursor] = cachedCursor;
            }
            return cachedCursor;
        }

        /// <summary>
        /// Same lazy per-thread caching as GetCachedCursor: the first request loads the resource,
        /// and later calls on that thread return the same Image object.
        /// </summary>
        public static Image GetCachedImage(CachedImages cachedImage)
        {
            if (cachedImages == null)
            {
                cachedImages = new Dictionary<CachedImages, Image>();
            }
            Image cachedImg;
            bool foundInCachedImages = cachedImages.TryGetValue(cachedImage, out cachedImg);

            if (!foundInCachedImages)
            {
                cachedImg = CreateCachedImage(cachedImage);
                cachedImages[cachedImage] = cachedImg;
            }
            return cachedImg;
        }

        /// <summary>
        /// Returns 0 for a missing border, a None line style, or a missing or empty resolved fill,
        /// the same cases in which CreateChartOutlinePen draws no line. Otherwise the width in
        /// points is converted to twips and then to a whole number of pixels, which is multiplied
        /// by pixelSize; 2 pixels at pixelSize 0.5 gives 1.0.
        /// </summary>
        internal static float GetPenThickness(ChartBorder border, Workbook wb, float pixelSize)
        {
            if (border == null || border.LineStyle == BorderLineStyle.None)
                return 0;

            ChartFillBase fill = border.FillResolved;
            if (fill == null || fill is ChartEmptyFill)
                return 0;

            int penThikness = Workbook.ConvertTwipsToPixels(wb, Workbook.ConvertPointsToTwips((float)border.WidthInPoints), false, true);
            return penThikness * pixelSize;
        }

        /// <summary>
        /// Each component is rounded up on its own, so X = 1.2 with Width = 3.1 gives X = 2 and
        /// Width = 4; the right edge can therefore move by up to two units.
        /// </summary>
        public static Rectangle GetRectangle(Portable.Rect rect)
        {
            // Don't use implicit cast here.
            //
            return new Rectangle((int)Math.Ceiling(rect.X), (int)Math.Ceiling(rect.Y), (int)Math.Ceiling(rect.Width), (int)Math.Ceiling(rect.Height));
        }

        /// <summary>
        /// A plain narrowing of each component to float, with no rounding.
        /// </summary>
        public static System.Drawing.RectangleF GetRectangleF(Portable.Rect rect)
        {
            // Don't use implicit cast here.
            //
            return new System.Drawing.RectangleF((float)rect.X, (float)rect.Y, (float)rect.Width, (float)rect.Height);
        }

        /// <summary>
        /// Both coordinates are rounded up: (1.1, -1.9) becomes (2, -1).
        /// </summary>
        internal static Point GetPoint(Portable.Point point)
        {
            // Don't use implicit cast here.
            //
            return System.Drawing.Point.Ceiling(new PointF((float)point.X, (float)point.Y));
        }

        /// <summary>
        /// Resource string lookups all delegate to LocalSR.SR; the overloads only add a specific
        /// culture and/or format arguments.
        /// </summary>
        public static string GetResourceString(string name)
        {
            return LocalSR.SR.GetString(name);
        }

        public static string GetResourceString(string name, params object[] args)
        {
            return LocalSR.SR.GetString(name, args);
        }

        public static string GetResourceString(CultureInfo culture, string name)
        {
            return LocalSR.SR.GetString(culture, name);
        }

        public static string GetResourceString(CultureInfo culture, string name, params object[] args)
        {
            return LocalSR.SR.GetString(culture, name, args);
        }

        /// <summary>
        /// Returns null when the element's control is not an UltraSpreadsheet.
        /// </summary>
        public static FormulaBar GetFormulaBar(UIElement element)
        {
            UltraSpreadsheet spreadsheet = GetSpreadsheet(element);

            if (spreadsheet == null)
                return null;

            return spreadsheet.FormulaBar;
        }

        /// <summary>
        /// The value being edited live is used only when the editor's current element belongs to
        /// the same owner and the same context object. Otherwise the owner's stored value is parsed
        /// as XML, and any load exception reported by Parse is ignored here.
        /// </summary>
        public static ParsedFormattedTextValue GetParsedFormattedTextValue(FormattedLinkEditor formattedLinkEditor, EmbeddableEditorOwnerBase owner, object ownerContext)
        {
            ParsedFormattedTextValue formattedTextValue;

            FormattedLinkEmbeddableUIElement elem = formattedLinkEditor.ElementBeingEdited;
            if (elem != null && elem.Owner == owner && elem.OwnerContext == ownerContext)
            {
                formattedTextValue = elem.FormattedTextElem.Value;
            }
            else
            {
                object valueAsObject = owner.GetValue(ownerContext);
                Exception loadExceptionReported;
                formattedTextValue = ParsedFormattedTextValue.Parse(
                    valueAsObject, ParsedFormattedTextValue.ValueType.Xml, out loadExceptionReported);
            }

            return formattedTextValue;
        }

        /// <summary>
        /// Maps a point from the source element's space into the target's: a source at (100,50), a
        /// target at (40,10) and the point (5,5) give (65,45).
        /// </summary>
        internal static Point GetRelativePoint(UIElement source, UIElement target, Point sourcePoint)
        {
            Point sourceOrigin = source.Rect.Location;
            Point targetOrigin = target.Rect.Location;

            return new Point(
                sourceOrigin.X - targetOrigin.X + sourcePoint.X,
                sourceOrigin.Y - targetOrigin.Y + sourcePoint.Y);
        }

        /// <summary>
        /// Same translation for a PointF; the element origins are still whole-number points.
        /// </summary>
        internal static PointF GetRelativePoint(UIElement source, UIElement target, PointF sourcePoint)
        {
            Point sourceOrigin = source.Rect.Location;
            Point targetOrigin = target.Rect.Location;

            return new PointF(
                sourceOrigin.X - targetOrigin.X + sourcePoint.X,
                sourceOrigin.Y - targetOrigin.Y + sourcePoint.Y);
        }

        /// <summary>
        /// The as-cast yields null when the element belongs to a different control type.
        /// </summary>
        public static UltraSpreadsheet GetSpreadsheet(UIElement element)
        {
            return element.Control as UltraSpreadsheet;
        }

        /// <summary>
        /// Reads the keyboard state at call time: Ctrl alone (not Ctrl+Shift, since the comparison
        /// is exact) turns the scroll buttons into jumps to the first or last sheet tab. Buttons
        /// not listed map to null, meaning no action.
        /// </summary>
        internal static UltraSpreadsheetAction? GetSpreadsheetAction(TabAreaButtonType buttonType)
        {
            switch (buttonType)
            {
                case TabAreaButtonType.AddSheet:
                    return UltraSpreadsheetAction.AddNewWorksheet;
                case TabAreaButtonType.ScrollPrevious:
                    return Control.ModifierKeys == Keys.Control
                        ? UltraSpreadsheetAction.FirstWorksheetTabButton
                        : UltraSpreadsheetAction.PreviousWorksheetTabButton;
                case TabAreaButtonType.ScrollNext:
                    return Control.ModifierKeys == Keys.Control
                        ? UltraSpreadsheetAction.LastWorksheetTabButton
                        : UltraSpreadsheetAction.NextWorksheetTabButton;
                case TabAreaButtonType.ActivatePreviousOutOfView:
                    return UltraSpreadsheetAction.ActivatePreviousOutOfViewWorksheet;
                case TabAreaButtonType.ActivateNextOutOfView:
                    return UltraSpreadsheetAction.ActivateNextOutOfViewWorksheet;
                default:
                    return null;
            }
        }

        /// <summary>
        /// The four plain values go through ConvertToVAlign and clear any distribution mode.
        /// Justify anchors at the top with even distribution, and Distributed anchors in the middle
        /// with centered distribution. Values not listed leave the element unchanged.
        /// </summary>
        internal static void InitializeVerticalAlignment(FormattedTextUIElement formattedText, VerticalCellAlignment verticalAlignment)
        {
            switch (verticalAlignment)
            {
                case VerticalCellAlignment.Top:
                case VerticalCellAlignment.Default:
                case VerticalCellAlignment.Center:
                case VerticalCellAlignment.Bottom:
                    {
                        VAlign vAlign = ConvertToVAlign(verticalAlignment);
                        formattedText.DefaultVerticalAlignment = vAlign;
                        formattedText.VerticalDistribution = null;
                        break;
                    }
                case VerticalCellAlignment.Justify:
                    formattedText.DefaultVerticalAlignment = VAlign.Top;
                    formattedText.VerticalDistribution = VerticalDistribution.Even;
                    break;
                case VerticalCellAlignment.Distributed:
                    formattedText.DefaultVerticalAlignment = VAlign.Middle;
                    formattedText.VerticalDistribution = VerticalDistribution.Centered;
                    break;
            }
        }

        /// <summary>
        /// Creates an <see cref="ImageUIElement"/> and maps the specified colors.
        /// </summary>
        /// <param name="imageElement">The <see cref="ImageUIElement"/> whose color will be mapped</param>
        /// <param name="foreColor">The color to be mapped (often the main color of the image being mapped)</param>
        /// <param name="newForeColor">The color to be mapped to</param>
        /// <param name="backColor">The color to be mapped (often the secondar background color of the image being mapped)</param>
        /// <param name="newBackColor">The color to be mapped to</param>
        public static void MapColors(ImageUIElement imageElement, Color foreColor, Color newForeColor, Color backColor, Color newBackColor)
        {
            // Create a colormap array
            ColorMap[] colorMapArray = new ColorMap[2];
            colorMapArray[0] = new ColorMap();
            colorMapArray[1] = new ColorMap();

            // Create a back and forecolor color map
            colorMapArray[0].OldColor = foreColor;
            colorMapArray[0].NewColor = newForeColor;

            colorMapArray[1].OldColor = backColor;
            colorMapArray[1].NewColor = newBackColor;

            // Assigning the array replaces any color maps the element already had with exactly
            // these two.
            imageElement.ColorMaps = colorMapArray;
        }

        /// <summary>
        /// "Automatic" must be the whole string, compared without regard to case, so a trailing ';'
        /// or other text falls through to tag parsing. A Color tag wins over a ThemeColorType tag.
        /// When neither is present, null is returned, even if a Tint was given. For example,
        /// "Color=255,0,0 Tint=0.5" yields that color with tint 0.5.
        /// </summary>
        public static WorkbookColorInfo ParseColorInfo(string colorInfoAttributeText)
        {
            if (string.Compare(colorInfoAttributeText, AUTOMATICTAG, /*ignoreCase:*/true) == 0)
            {
                return WorkbookColorInfo.Automatic;
            }
            else
            {
                double? tintValue = null;
                string tintString = GetTagValueString(TINTTAG, colorInfoAttributeText);
                if (!string.IsNullOrEmpty(tintString))
                {
                    // Parsed with the current culture; text that is not a number throws a
                    // FormatException.
                    tintValue = double.Parse(tintString);
                }

                string colorString = GetTagValueString(COLORTAG, colorInfoAttributeText);
                string colorTypeString = GetTagValueString(THEMECOLORTYPETAG, colorInfoAttributeText);

                if (!string.IsNullOrEmpty(colorString))
                {
                    Color color = ParseColor(colorString);
                    if (tintValue.HasValue)
                        return new WorkbookColorInfo(color, tintValue.Value);
                    return new WorkbookColorInfo(color);
                }

                if (!string.IsNullOrEmpty(colorTypeString))
                {
                    // Enum.Parse here matches names case-sensitively and throws on an unknown
                    // name.
                    WorkbookThemeColorType colorType = (WorkbookThemeColorType)Enum.Parse(typeof(WorkbookThemeColorType), colorTypeString);
                    if (tintValue.HasValue)
                        return new WorkbookColorInfo(colorType, tintValue.Value);
                    return new WorkbookColorInfo(colorType);
                }
            }

            return null;
        }

        /// <summary>
        /// Clears flagToCheck only when all of its bits are set in flags. With flags A|B and a
        /// check of A|C, nothing changes and false is returned. A flagToCheck of zero always
        /// returns true without changing anything.
        /// </summary>
        internal static bool RemoveAppearancePropFlags(ref AppearancePropFlags flags, AppearancePropFlags flagToCheck)
        {
            if (flagToCheck == (flags & flagToCheck))
            {
                flags = (flags & ~flagToCheck);
                return true;
            }

            return false;
        }

        /// <summary>
        /// n positions give n + 1 pieces; positions must be ascending and within the text, so
        /// "abcdef" with [2, 4] gives "ab", "cd", "ef". An empty positions array makes the first
        /// branch read an element that does not exist and throw.
        /// </summary>
        public static string[] SplitString(string text, int[] splitPositions)
        {
            string[] substrings = new string[splitPositions.Length + 1];

            for (int i = 0; i < substrings.Length; i++)
            {
                if (i == 0)
                {
                    substrings[i] = text.Substring(0, splitPositions[i]);
                }
                else if (i == substrings.Length - 1)
                {
                    substrings[i] = text.Substring(splitPositions[i - 1]);
                }
                else
                {
                    int start = splitPositions[i - 1];
                    int end = splitPositions[i];
                    substrings[i] = text.Substring(start, end - start);
                }
            }

            return substrings;
        }

        /// <summary>
        /// Default and any unlisted value map to null.
        /// </summary>
        internal static bool? ToBool(DefaultableBoolean defaultableBoolean)
        {
            switch (defaultableBoolean)
            {
                case DefaultableBoolean.True:
                    return true;
                case DefaultableBoolean.False:
                    return false;
                case DefaultableBoolean.Default:
                    return null;
                default:
                    return null;
            }
        }

        /// <summary>
        /// A one-to-one mapping by member name; values not listed fall through to Default.
        /// </summary>
        internal static FontUnderlineStyle ToFontUnderlineStyle(UnderlineStyle value)
        {
            switch (value)
            {
                case UnderlineStyle.Default:
                    return FontUnderlineStyle.Default;
                case UnderlineStyle.Double:
                    return FontUnderlineStyle.Double;
                case UnderlineStyle.DoubleAccounting:
                    return FontUnderlineStyle.DoubleAccounting;
                case UnderlineStyle.None:
                    return FontUnderlineStyle.None;
                case UnderlineStyle.Single:
                    return FontUnderlineStyle.Single;
                case UnderlineStyle.SingleAccounting:
                    return FontUnderlineStyle.SingleAccounting;
            }

            return FontUnderlineStyle.Default; 
        }

        #region ValidateEnum

        /// <summary>
        /// Throws only when the value is not defined and the enum is not marked [Flags], so flag
        /// enums accept any combination unchecked. The enum type's name is reported as the argument
        /// name.
        /// </summary>
        public static void ValidateEnum(Type enumType, object enumVal)
        {
            if (!Enum.IsDefined(enumType, enumVal)
                && !IsEnumFlags(enumType))
                throw new InvalidEnumArgumentException(enumType.Name, (int)enumVal, enumType);
        }

        /// <summary>
        /// Same check as the overload above, but it reports the caller's argument name in the
        /// exception.
        /// </summary>
        public static void ValidateEnum(string argumentName, Type enumType, object enumVal)
        {
            if (!Enum.IsDefined(enumType, enumVal)
                && !IsEnumFlags(enumType))
                throw new InvalidEnumArgumentException(argumentName, (int)enumVal, enumType);
        }

        #endregion //ValidateEnum

        #endregion Public Members

    }
}
