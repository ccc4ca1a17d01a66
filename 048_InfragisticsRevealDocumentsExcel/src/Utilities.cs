using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Reflection;
using System.Text;
using System.Windows;
using Microsoft.Win32;
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.Core.Packaging;
using Infragistics.Reveal.Documents.Core.StructuredStorage;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens;
using Infragistics.Reveal.Imaging;

namespace Infragistics.Reveal.Documents.Excel
{
    #region Utilities Class

    internal static partial class Utilities
    {
        #region Properties

        public static bool IsCurrentCultureJapanese
        {
            get
            {
                #region Gated Code

                // 1041 is the LCID for Japanese (Japan). Other Japanese locale IDs do not match.
                return CurrentCulture.LCID == 1041;

                #endregion
            }
        }

        #endregion // Properties

        #region Methods

        /// <summary>
        /// Parses an unknown type of value and returns a list of values. 
        /// </summary>
        /// <param name="value">The value to parse.</param>
        /// <param name="lineIndexes">An out param for the newline indexes. </param>
        /// <param name="newlines">An out param for the newline characters.</param>
        /// <returns></returns>
        /// <remarks>
        /// If the value contains newlines (\n, \r, \r\n), those newlines will be taken out the 
        /// string and the list of strings returned will be an individual line. The
        /// newline characters are added to the key in the dictionary as the list
        /// is added. So that the lists can be compared to make sure that the 
        /// value in the cell hasn't changed.
        /// </remarks>
        public static List<string> GetLines(string value, out List<int> lineIndexes, out List<string> newlines)
        {
            #region Gated Code

            lineIndexes = new List<int>();
            lineIndexes.Add(0);

            newlines = new List<string>();

            var lines = new List<string>();
            var startIndex = 0;

            // Treats \n, \r and \r\n each as a single break. For "a\r\nb\nc" this gives lines
            // ["a","b","c"], newlines ["\r\n","\n"] and lineIndexes [0,3,5].
            for (int i = 0; i < value.Length; i++)
            {
                switch (value[i])
                {
                    case '\n':
                        {   
                            newlines.Add("\n");
                            lines.Add(value.Substring(startIndex, i - startIndex));
                            startIndex = i + 1;
                            lineIndexes.Add(startIndex);
                        }
                        break;
                    case '\r':
                        {
                            lines.Add(value.Substring(startIndex, i - startIndex));

                            // The bounds check stops a trailing \r from reading past the end. A
                            // lone \r is recorded as its own newline.
                            if (i < value.Length - 1 && value[i + 1] == '\n')
                            {
                                newlines.Add("\r\n");
                                // Skips the \n of a \r\n pair so that it is not counted as a
                                // second break.
                                i++;
                            }
                            else
                            {
                                newlines.Add("\r");
                            }

                            startIndex = i + 1;
                            lineIndexes.Add(startIndex);
                        }
                        break;
                }
            }

            // The final segment is always added, so lines has one more entry than newlines. An
            // empty value gives [""], and a trailing newline gives a trailing "". lineIndexes
            // always matches lines in count.
            lines.Add(value.Substring(startIndex));

            return lines;

            #endregion
        }

        /// <summary>
        /// Returns the opposite border value of a specified value.
        /// </summary>
        /// <param name="value"></param>
        /// <returns></returns>
        public static CellFormatValue GetOppositeBorderValue(CellFormatValue value)
        {
            #region Gated Code

            switch (value)
            {
                case CellFormatValue.BottomBorderColorInfo:
                    return CellFormatValue.TopBorderColorInfo;
                case CellFormatValue.BottomBorderStyle:
                    return CellFormatValue.TopBorderStyle;
                case CellFormatValue.LeftBorderColorInfo:
                    return CellFormatValue.RightBorderColorInfo;
                case CellFormatValue.LeftBorderStyle:
                    return CellFormatValue.RightBorderStyle;
                case CellFormatValue.RightBorderColorInfo:
                    return CellFormatValue.LeftBorderColorInfo;
                case CellFormatValue.RightBorderStyle:
                    return CellFormatValue.LeftBorderStyle;
                case CellFormatValue.TopBorderColorInfo:
                    return CellFormatValue.BottomBorderColorInfo;
                case CellFormatValue.TopBorderStyle:
                    return CellFormatValue.BottomBorderStyle;
                default:
                    return value;
            }

            #endregion
        }

        /// <summary>
        /// Returns the DPI of the process by getting a graphics context and seeing what its DPI is.
        /// </summary>
        /// <returns></returns>
        public static Size GetProcessDpi()
        {
            #region Gated Code

            // Starts at 96x96, which stays in place if creating the GDI+ graphics context fails.
            Size ret = new Size( 96, 96 );
            GetProcessDpiNative( ref ret );
            return ret;

            #endregion
        }

        private static void GetProcessDpiNative( ref Size dpi )
        {
            #region Gated Code

            // Any failure is swallowed so that callers always get a usable size.
            try
            {
                // We want to get the external "DPI" (this used in sizing) so we need to use a graphics context.
                using ( System.Drawing.Bitmap bmp = new System.Drawing.Bitmap( 1, 1 ) )
                using ( System.Drawing.Graphics graphics = System.Drawing.Graphics.FromImage( bmp ) )
                    dpi = new Size( graphics.DpiX, graphics.DpiY );
            }
            catch { }

            #endregion
        }

        /// <summary>
        /// Returns the quarter for the specified date.
        /// </summary>
        /// <param name="value">The value to return the quarter for.</param>
        public static int GetQuarter(DateTime value)
        {
            #region Gated Code

            int month = value.Month;

            // Maps months 1 to 3 to 1, 4 to 6 to 2, and so on up to 12, which gives 4.
            int i = (month - 1) / 3;
            return (i + 1);

            #endregion
        }

        public static List<CellAddressRange> GetRangesFromFormula(Formula formula)
        {
            #region Gated Code

            List<CellAddressRange> list = new List<CellAddressRange>();
            if (formula == null)
            {
                return list;
            }

            foreach (FormulaToken token in formula.PostfixTokenList)
            {
                // Memory and union operators carry no address and are skipped. Only 3D reference
                // and area tokens add entries, a single cell becoming a one-cell range.
                if (token is MemOperatorBase || token is UnionOperator)
                {
                }
                else
                {
                    Ref3DToken ref3DToken = token as Ref3DToken;
                    if (ref3DToken != null)
                    {
                        list.Add(new CellAddressRange(ref3DToken.CellAddress, ref3DToken.CellAddress));
                        continue;
                    }
                    Area3DToken area3DToken = token as Area3DToken;
                    if (area3DToken != null)
                    {
                        list.Add(area3DToken.CellAddressRange);
                        continue;
                    }
                }
            }
            return list;

            #endregion
        }

        /// <summary>
        /// Reads the Control Panel or registry to determine the user-defined DPI.
        /// </summary>
        /// <returns></returns>
        /// <remarks>
        /// Test procedure:
        /// * Control Panel (Win7) > Make text and other items larger or smaller > Larger - 150 %. 
        /// * Log off and log in that Windows user.
        /// * Expect Surface exe text to appear larger because Surface text size will adjust based on the user's registry setting.
        ///
        /// By default there is no such key in the registry. Wait for user changes before adding anything.
        ///
        /// From MSDN:
        /// http://msdn.microsoft.com/en-us/library/ms997958.aspx#selfdpiawareness_topic4
        /// The Microsoft Windows Server 2003 and Microsoft Windows© XP installer installs the registry key AppliedDPI to monitor the system DPI settings, as indicated below.
        /// The effective dots per inch for the system, captured by the GDI+ RegistryDPI object. Before setting the DPI setting, the application must determine that it was set.
        /// Corresponding location in the registry: HKCU\Control Panel\Desktop\WindowMetrics, AppliedDPI, REG_DWORD in Hex decimal: the number of dots per inch.
        /// </remarks>
        public static Size GetRegistryDpi()
        {
            // Instead of role-playing DPI, let's just pass on whatever we get from the registry, if anything.
            Size dpi = Workbook.ProcessDpi;
            GetRegistryDpiNative( ref dpi );
            return dpi;
        }

        private static void GetRegistryDpiNative( ref Size dpi )
        {
            #region Gated Code

            try
            {
                RegistryKey key = Registry.CurrentUser.OpenSubKey( @"Control Panel\Desktop\WindowMetrics" );

                if ( key != null )
                {
                    // Only a DWORD value is applied; other value kinds unbox to null and the dpi
                    // passed in is kept. The opened key is never disposed.
                    int? appliedDpi = key.GetValue( "AppliedDPI" ) as int?;

                    if ( appliedDpi != null )
                        dpi = new Size( appliedDpi.Value, appliedDpi.Value );
                }
            }
            catch( Exception ) { }

            #endregion
        }

        private static int GetRowNumber( int rowNumber, bool rowNumberIsOffset, WorksheetRow originCellRow )
        {
            // The row's index and the format's max row count supply the base and the limit used to
            // resolve an offset.
            return GetAddressNumberHelper( rowNumber, rowNumberIsOffset, originCellRow.Index, Workbook.GetMaxRowCount( originCellRow.Worksheet.CurrentFormat ) );
        }

        #region GetString

        /// <summary>
        /// Returns the formatted resource string.
        /// </summary>
        /// <param name="name">The string name.</param>
        public static string GetString(string name)
        {
            #region Gated Code

            return SR.GetString(name);

            #endregion
        }

        /// <summary>
        ///  Returns the formatted resource string, formatting it with the given arguments.
        /// </summary>
        /// <param name="name">The string name.</param>
        /// <param name="args">Arguments to format the string with.</param>
        public static string GetString(string name, params object[] args)
        {
            #region Gated Code

            return SR.GetString(name, args);

            #endregion
        }

        #endregion // GetString

        internal static CellFormatValue[] GetValueArray(CellFormatValue values, bool groupFontsIfPossible)
        {
            #region Gated Code

            // Grouping only happens when every font flag is present. A partial font set is listed
            // flag by flag and cached in the ungrouped table.
            if (groupFontsIfPossible)
            {
                if ((values & CellFormatValue.FontFormattingProperties) != CellFormatValue.FontFormattingProperties)
                    groupFontsIfPossible = false;
            }

            // There are two caches keyed by the same mask, because one mask yields a different
            // array depending on whether fonts are grouped.
            Dictionary<CellFormatValue, CellFormatValue[]> existingValueArrayTable =
                groupFontsIfPossible ? _groupedFontValueArrays : _valueArrays;

            if (existingValueArrayTable == null)
            {
                existingValueArrayTable = new Dictionary<CellFormatValue, CellFormatValue[]>();

                if (groupFontsIfPossible)
                    _groupedFontValueArrays = existingValueArrayTable;
                else
                    _valueArrays = existingValueArrayTable;
            }

            CellFormatValue[] existingValueArray;
            if (!existingValueArrayTable.TryGetValue(values, out existingValueArray))
            {
                // One list is reused as scratch across calls, and the cache stores a copy made by
                // ToArray. Together with the lazily created tables, this makes the method unsafe
                // for concurrent callers.
                if (_tempValueArray == null)
                    _tempValueArray = new List<CellFormatValue>();
                else
                    _tempValueArray.Clear();

                // Walks single-bit flags from Alignment upward by doubling. This assumes every
                // CellFormatValue between Alignment and _EndValue is a single power of two, with
                // _EndValue the next bit after the last one; otherwise the loop never reaches
                // _EndValue.
                for (CellFormatValue v = CellFormatValue.Alignment; v != CellFormatValue._EndValue; v = (CellFormatValue)((int)v << 1))
                {
                    if ((values & v) != 0)
                    {
                        CellFormatValue valueToAdd = v;
                        if (groupFontsIfPossible)
                        {
                            // If the value is one of the font formatting properties, add FontFormattingProperties instead.
                            // However, add it only once
                            if ((v & CellFormatValue.FontFormattingProperties) == v)
                            {
                                // All font flags collapse into one FontFormattingProperties entry,
                                // placed where FontBold falls in bit order, and every other font
                                // bit is skipped. For example, all font bits plus Alignment gives
                                // [Alignment, FontFormattingProperties] if Alignment is the lower
                                // bit.
                                if (v != CellFormatValue.FontBold)
                                    continue;

                                valueToAdd = CellFormatValue.FontFormattingProperties;
                            }
                        }

                        _tempValueArray.Add(valueToAdd);
                    }
                }

                // Stored before returning, so later calls with the same mask and grouping get the
                // same array instance. Callers must not modify it.
                existingValueArrayTable[values] = existingValueArray = _tempValueArray.ToArray();
            }

            return existingValueArray;

            #endregion
        }

        internal static object GetWeakReferenceTarget(WeakReference weakRef)
        {
            #region Gated Code

            try
            {
                // Checking IsAlive first avoids reading Target on a dead reference. A null
                // reference returns null instead of throwing.
                if (weakRef == null || !weakRef.IsAlive)
                    return null;

                return weakRef.Target;
            }
            catch (InvalidOperationException)
            {
                return null;
            }

            #endregion
        }

        /// <summary>
        /// Determines the workbook format for the specified file.
        /// </summary>
        /// <param name="stream">The binary data. May be null, in which case the method will use the filename to
        /// determine the format. Note: even if not null, some formats use the file name to determine the format.</param>
        /// <param name="parameterName">
        /// The name of the parameter used to pass the filename. This must be <i>fileName</i> if
        /// called on behalf of an earlier publicly accessible method taking <i>fileName</i>, etc.
        /// </param>
        /// <param name="throwExcepionOnError">
        /// Specifies how to handle a failure to determine the format. <b>NOTE</b> partial failures are handled differently,
        /// e.g. for xml-based formats we'll throw an exception if the specified xml file does not contain the expected part.
        /// </param>
        /// <param name="options">The <see cref="WorkbookOptionsBase"/> used by this workbook (used to get the correct package factory).</param>
        /// <returns>
        /// The workbook format, or -1 if the format could not be determined and <i>throwExcepionOnError</i> was false,
        /// </returns>
        private static WorkbookFormat GetWorkbookFormat(
            Stream stream,
            string parameterName,
            bool throwExcepionOnError,
            WorkbookOptionsBase options)
        {
            #region Gated Code

            WorkItem<WorkbookFormat> workItem = GetWorkbookFormatImpl(
                stream: stream,
                parameterName: parameterName,
                throwExcepionOnError: throwExcepionOnError,
                options: options);

            return workItem.GetResult();

            #endregion
        }

        /// <summary>
        /// Determines the workbook format for the specified file.
        /// </summary>
        /// <param name="stream">The binary data. May be null, in which case the method will use the filename to
        /// determine the format. Note: even if not null, some formats use the file name to determine the format.</param>
        /// <param name="parameterName">
        /// The name of the parameter used to pass the filename. This must be <i>fileName</i> if
        /// called on behalf of an earlier publicly accessible method taking <i>fileName</i>, etc.
        /// </param>
        /// <param name="throwExcepionOnError">
        /// Specifies how to handle a failure to determine the format. <b>NOTE</b> partial failures are handled differently,
        /// e.g. for xml-based formats we'll throw an exception if the specified xml file does not contain the expected part.
        /// </param>
        /// <param name="options">The <see cref="WorkbookOptionsBase"/> used by this workbook (used to get the correct package factory).</param>
        /// <param name="packageFactoryOverride">Optional package factory to use instead of the <see cref="WorkbookOptionsBase.PackageFactoryResolved"/>.</param>
        /// <returns>
        /// The workbook format, or -1 if the format could not be determined and <i>throwExcepionOnError</i> was false,
        /// </returns>
        internal static WorkItem<WorkbookFormat> GetWorkbookFormatImpl(
            Stream stream,
            string parameterName,
            bool throwExcepionOnError,
            WorkbookOptionsBase options,
            IPackageFactory packageFactoryOverride = null)
        {
            #region Gated Code

            // Null and zero-length streams give -1 right away and never throw, even when
            // throwExcepionOnError is true.
            if (stream == null || stream.Length == 0)
                return WorkItem.FromResult((WorkbookFormat)(-1));

            // Structured storage is checked before the package path, so any compound file reports
            // Excel97To2003 without the stream being opened as a package.
            if (StructuredStorageManager.IsStructuredStorageStream(stream))
                return WorkItem.FromResult(WorkbookFormat.Excel97To2003);

            // Captured by the continuation below. It stays -1 if the package opens but the xlsx
            // format function returns no value.
            var result = (WorkbookFormat)(-1);

            return
                Async.Try<Exception>(
                    () =>
                    {
                        // The override takes precedence, and options is only dereferenced when no
                        // override is given.
                        var packageFactory = packageFactoryOverride ?? options.PackageFactoryResolved;

                        var getPackageWorkItem = WorkItem.FromResult(packageFactory.Open(stream, FileMode.Open));

                        return getPackageWorkItem.Then(w =>
                        {
                            var package = w.GetResult();
                            var workbookFormat = _GetXlsxWorkbookFormatFunc(package);
                            if (workbookFormat.HasValue)
                                result = workbookFormat.Value;

                            return;
                        });
                    },
                    e =>
                    {
                        // Any exception from opening or inspecting the package lands here. Without
                        // throwExcepionOnError it is swallowed and result stays -1.
                        if (throwExcepionOnError)
                            throw new ArgumentException(GetString("LE_ArgumentException_InvalidFileFormat"), parameterName);
                    }).
                    Then(() => result);

            #endregion
        }

        /// <summary>
        /// Determines the workbook format for the specified file.
        /// </summary>
        /// <param name="fileName">
        /// The path to the file (not required to actually exists since some of these formats just inspect
        /// the file name to determine the format).
        /// </param>
        /// <param name="workbookStream"></param>
        /// <param name="options">The <see cref="WorkbookOptionsBase"/> used by this workbook (used to get the correct package factory).</param>
        /// <returns>
        /// The workbook format, or -1 if the format could not be determined,
        /// </returns>
        public static WorkbookFormat GetWorkbookFormat(string fileName, Stream workbookStream, WorkbookOptionsBase options)
        {
            #region Gated Code

            return GetWorkbookFormat(fileName, workbookStream, null, false, options);

            #endregion
        }

        /// <summary>
        /// Determines the workbook format for the specified file.
        /// </summary>
        /// <param name="fileName">
        /// The path to the file (not required to actually exists since some of these formats just inspect
        /// the file name to determine the format).
        /// </param>
        /// <param name="parameterName">
        /// The name of the parameter used to pass the filename. This must be <i>fileName</i> if
        /// called on behalf of an earlier publicly accessible method taking <i>fileName</i>, etc.
        /// </param>
        /// <param name="options">The <see cref="WorkbookOptionsBase"/> used by this workbook (used to get the correct package factory).</param>
        /// <param name="associatedStream">
        /// Optional. If specified it will be examined when computing the format. This is to guard against the possibility of
        /// files that have unusual extensions, especially if they don't match the actual format.
        /// </param>
        /// <returns></returns>
        public static WorkbookFormat GetWorkbookFormat(string fileName, string parameterName, WorkbookOptionsBase options, Stream associatedStream = null)
        {
            #region Gated Code

            return GetWorkbookFormat(fileName, associatedStream, parameterName, true, options);

            #endregion
        }

        /// <summary>
        /// Determines the workbook format for the specified file.
        /// </summary>
        /// <param name="fileName">
        /// The path to the file (not required to actually exists since some of these formats just inspect
        /// the file name to determine the format).
        /// </param>
        /// <param name="workbookStream">
        /// The binary data. May be null. May be used to determine the format, in particular
        /// structured storage contains a signature that can help determine whether or not
        /// it is a valid workbook (as opposed to some other kind of structured storage file).
        /// </param>
        /// <param name="parameterName">
        /// The name of the parameter used to pass the filename. This must be <i>fileName</i> if
        /// called on behalf of a public method. Values of null or empty string are meaningless.
        /// </param>
        /// <param name="throwExcepionOnError">
        /// Specifies how to handle a failure to determine the format. <b>NOTE</b> partial failures are handled differently,
        /// e.g. for xml-based formats we'll throw an exception if the specified xml file does not contain the expected part.
        /// </param>
        /// <param name="options">The <see cref="WorkbookOptionsBase"/> used by this workbook (used to get the correct package factory).</param>
        /// <returns>
        /// The workbook format, or -1 if the format could not be determined and <i>throwExcepionOnError</i> was false.
        /// </returns>
        private static WorkbookFormat GetWorkbookFormat(string fileName, Stream workbookStream, string parameterName, bool throwExcepionOnError, WorkbookOptionsBase options)
        {
            #region Gated Code

            // A format resolved from the file name wins over the stream contents. The stream is
            // only inspected when the name gives no answer.
            WorkbookFormat? wf = Workbook.GetWorkbookFormat(fileName);

            if (wf != null)
                return wf.Value;

            // With no stream, the format is looked up through the path instead.
            return workbookStream != null
                ? GetWorkbookFormat(workbookStream, parameterName, throwExcepionOnError, options)
                : GetWorkbookFormatFromPath(fileName, parameterName, throwExcepionOnError, options);

            #endregion
        }

        private static int HueToRGB( int n1, int n2, int hue )
        {
            #region Gated Code

            // Wraps the hue once into the range 0 to HLSMAX, so the input is expected to be at
            // most one HLSMAX out of range.
            if ( hue < 0 )
                hue += HLSMAX;

            if ( hue > HLSMAX )
                hue -= HLSMAX;

            /* return r,g, or b value from this tridrant */
            if ( hue < 40 )
                return n1 + ( ( ( n2 - n1 ) * hue + 20 ) / 40 );
            // Adding 20 before dividing by 40 rounds the interpolation to the nearest integer
            // rather than truncating it.
            if ( hue < 120 )
                return n2;
            if ( hue < UNDEFINED )
                return n1 + ( ( ( n2 - n1 ) * ( UNDEFINED - hue ) + 20 ) / 40 );
            return n1;

            #endregion
        }

        public static bool Is2003Format(WorkbookFormat format)
        {
            #region Gated Code

            // Anything not recognized as a 2007 format, including undefined values, counts as
            // 2003.
            return !Is2007Format(format);

            #endregion
        }

        /// <summary>
        /// Determines whether or not the values indicate a 2007 file format.
        /// </summary>
        public static bool Is2007Format(WorkbookFormat fileFormat)
        {
            #region Gated Code

            switch (fileFormat)
            {
                case WorkbookFormat.Excel97To2003:
                case WorkbookFormat.Excel97To2003Template:
                    return false;
                case WorkbookFormat.Excel2007:
                case WorkbookFormat.Excel2007MacroEnabled:
                case WorkbookFormat.Excel2007MacroEnabledTemplate:
                case WorkbookFormat.Excel2007Template:
#pragma warning disable 618
                case WorkbookFormat.StrictOpenXml:
#pragma warning restore 618
                    return true;
                default:
                    return false;
            }

            #endregion
        }

        /// <summary>
        /// Determines whether or not the value can be enumerated via a
        /// foreach statement.
        /// </summary>
        /// <param name="value">The value to check</param>
        /// <returns>True if the object supports foreach enumeration; otherwise false</returns>
        public static bool IsEnumerable(object value)
        {
            #region Gated Code

            if (value == null)
                return false;

            Type type = value.GetType();
            if (type == null)
                return false;

            if (type == typeof(string))
                return false;

            return value is IEnumerable;

            #endregion
        }

        #region IsCellBorderLineStyleDefined

        public static bool IsCellBorderLineStyleDefined(CellBorderLineStyle value)
        {
            #region Gated Code

            switch (value)
            {
                case CellBorderLineStyle.Default:
                case CellBorderLineStyle.None:
                case CellBorderLineStyle.Thin:
                case CellBorderLineStyle.Medium:
                case CellBorderLineStyle.Dashed:
                case CellBorderLineStyle.Dotted:
                case CellBorderLineStyle.Thick:
                case CellBorderLineStyle.Double:
                case CellBorderLineStyle.Hair:
                case CellBorderLineStyle.MediumDashed:
                case CellBorderLineStyle.DashDot:
                case CellBorderLineStyle.MediumDashDot:
                case CellBorderLineStyle.DashDotDot:
                case CellBorderLineStyle.MediumDashDotDot:
                case CellBorderLineStyle.SlantedDashDot:
                    return true;

                default:
                    return false;
            }

            #endregion
        }

        #endregion  // IsCellBorderLineStyleDefined

        /// <summary>
        /// Determines whether the specified mode is defined.
        /// </summary>
        /// <param name="value">The CellReferenceMode mode to test.</param>
        public static bool IsCellReferenceModeDefined(CellReferenceMode value)
        {
            #region Gated Code

            switch (value)
            {
                case CellReferenceMode.Default:
                case CellReferenceMode.A1:
                    return true;
                default:
                    return false;
            }

            #endregion
        }

        public static bool IsDiagonalDownSet(DiagonalBorders diagonalBorders)
        {
            #region Gated Code

            return (diagonalBorders & DiagonalBorders.DiagonalDown) == DiagonalBorders.DiagonalDown;

            #endregion
        }

        public static bool IsDiagonalUpSet(DiagonalBorders diagonalBorders)
        {
            #region Gated Code

            return (diagonalBorders & DiagonalBorders.DiagonalUp) == DiagonalBorders.DiagonalUp;

            #endregion
        }

        public static bool IsEdgeBorderValue(CellFormatValue value)
        {
            #region Gated Code

            return IsHorizontalBorderValue(value) || IsVerticalBorderValue(value);

            #endregion
        }

        #region IsExcelDefaultableBooleanDefined

        public static bool IsExcelDefaultableBooleanDefined(ExcelDefaultableBoolean value)
        {
            #region Gated Code

            // Only the underlying values 0 to 2 count as defined.
            switch (Utilities.ToInt(value))
            {
                case 0:
                case 1:
                case 2:
                    return true;

                default:
                    return false;
            }

            #endregion
        }

        #endregion  // IsExcelDefaultableBooleanDefined

        internal static bool IsHorizontalBorderValue(CellFormatValue value)
        {
            #region Gated Code

            switch (value)
            {
                case CellFormatValue.BottomBorderColorInfo:
                case CellFormatValue.BottomBorderStyle:
                case CellFormatValue.TopBorderColorInfo:
                case CellFormatValue.TopBorderStyle:
                    return true;
                default:
                    return false;
            }

            #endregion
        }

        #region IsHorizontalCellAlignmentDefined

        public static bool IsHorizontalCellAlignmentDefined(HorizontalCellAlignment value)
        {
            #region Gated Code

            switch (value)
            {
                case HorizontalCellAlignment.Default:
                case HorizontalCellAlignment.General:
                case HorizontalCellAlignment.Left:
                case HorizontalCellAlignment.Center:
                case HorizontalCellAlignment.Right:
                case HorizontalCellAlignment.Fill:
                case HorizontalCellAlignment.Justify:
                case HorizontalCellAlignment.CenterAcrossSelection:
                case HorizontalCellAlignment.Distributed:
                    return true;

                default:
                    return false;
            }

            #endregion
        }

        #endregion  // IsHorizontalCellAlignmentDefined

        /// <summary>
        /// Determines based on the format whether or not the file should
        /// save macros.
        /// </summary>
        public static bool IsMacroEnabledFormat(WorkbookFormat fileFormat)
        {
            #region Gated Code

            switch (fileFormat)
            {
                case WorkbookFormat.Excel97To2003:
                case WorkbookFormat.Excel97To2003Template:
                case WorkbookFormat.Excel2007MacroEnabled:
                case WorkbookFormat.Excel2007MacroEnabledTemplate:
                    return true;
                case WorkbookFormat.Excel2007:
                case WorkbookFormat.Excel2007Template:
#pragma warning disable 618
                case WorkbookFormat.StrictOpenXml:
#pragma warning restore 618
                    return false;
                default:
                    return false;
            }

            #endregion
        }

        /// <summary>
        /// Determines if the specified value should be treated
        /// as null because is either DBNull or null.
        /// </summary>
        /// <param name="value">The value to check</param>
        /// <returns>True if the value is null or DBNull.</returns>
        public static bool IsNullResolved(object value)
        {
            #region Gated Code

            Utilities.CoerceNullResolvedValue(ref value);
            return value == null;

            #endregion
        }

        private static void CoerceNullResolvedValue(ref object value)
        {
            #region Gated Code

            if (value == DBNull.Value)
                value = null;

            #endregion
        }

        public static bool IsNumber(object value)
        {
            #region Gated Code

            return value is sbyte || value is byte || value is short || value is ushort || value is int || value is uint || value is long || value is ulong || value is float || value is double || value is decimal;

            #endregion
        }

        /// <summary>
        /// Calls <see cref="IsPrimitive"/> to see if the value's type is a primitive number type and returns true if so, except
        /// for the primitive numeric values that do not make sense. Specifically bool, char and for types that can represent infinity
        /// such as fractional-numerics (double, float), infinity.
        /// </summary>
        public static bool IsNumericType(object value)
        {
            #region Gated Code

            // It's ok that this check is only for doubles because Decimals don't have infinity in .Net.
            if (value is double)
            {
                double dVal = (double)value;
                if (Double.IsInfinity(dVal) || Double.IsNaN(dVal))
                    return false;

                return true;
            }

            Type valType = value.GetType();

            // Decimal is allowed explicitly here. A null value throws at GetType.
            if (!IsPrimitive(valType) && valType != typeof(decimal))
                return false;

            return valType != typeof(bool) && valType != typeof(char);

            #endregion
        }

        internal static bool IsRotatedShapeAngle(float angle)
        {
            #region Gated Code

            // For angles from 45 up, the result is true when the angle lies within 45 degrees of
            // 90 modulo 180. For example, 100 gives 145 % 180 = 145, which is at least 90, so
            // true; 200 gives 245 % 180 = 65, so false.
            if (angle >= 45)
                return (angle + 45) % 180 >= 90;

            // The mirror case for angles below -45. For example, -100 gives -145 % 180 = -145,
            // which is below -90, so true. Angles from -45 up to but not including 45 are never
            // rotated.
            if (angle < -45)
                return (angle - 45) % 180 < -90;

            return false;

            #endregion
        }

        #region IsTextFormatModeDefined

        public static bool IsTextFormatModeDefined(TextFormatMode value)
        {
            #region Gated Code

            switch (value)
            {
                case TextFormatMode.Default:
                case TextFormatMode.IgnoreCellWidth:
                    return true;

                default:
                    return false;
            }

            #endregion
        }

        #endregion  // IsTextFormatModeDefined

        public static bool IsUnicodeString(string value)
        {
            #region Gated Code

            // Works in chunks of up to 100 chars. It returns true as soon as a UTF-16LE code unit
            // has a nonzero high byte, meaning a char above U+00FF. Text limited to Latin-1
            // returns false, and so does an empty string.
            int startingIndex = 0;
            while (startingIndex < value.Length)
            {
                // Encode at most 100 chars at a time to limit
                // allocating a huge array in embedded environments
                int numChars = value.Length - startingIndex;
                if (numChars > 100)
                    numChars = 100;

                byte[] buffer = Encoding.Unicode.GetBytes(value.Substring(startingIndex, numChars));
                // The odd offsets of the little-endian buffer hold each char's high byte.
                for (int i = 1; i < buffer.Length; i += 2)
                {
                    if (buffer[i] != 0)
                        return true;
                }

                startingIndex += numChars;
            }

            return false;

            #endregion
        }

        internal static bool IsVerticalBorderValue(CellFormatValue value)
        {
            #region Gated Code

            switch (value)
            {
                case CellFormatValue.LeftBorderColorInfo:
                case CellFormatValue.LeftBorderStyle:
                case CellFormatValue.RightBorderColorInfo:
                case CellFormatValue.RightBorderStyle:
                    return true;
                default:
                    return false;
            }

            #endregion
        }

        #region IsVerticalCellAlignmentDefined

        public static bool IsVerticalCellAlignmentDefined(VerticalCellAlignment value)
        {
            #region Gated Code

            switch (value)
            {
                case VerticalCellAlignment.Default:
                case VerticalCellAlignment.Top:
                case VerticalCellAlignment.Center:
                case VerticalCellAlignment.Bottom:
                case VerticalCellAlignment.Justify:
                case VerticalCellAlignment.Distributed:
                    return true;
                default:
                    return false;
            }

            #endregion
        }

        #endregion  // IsVerticalCellAlignmentDefined

        /// <summary>
        /// Determines whether or not the biff workbook stream represents an encrypted stream.
        /// </summary>
        /// <param name="biff8WorkbookStream"></param>
        /// <returns></returns>
        public static bool IsWorkbookEncrypted(Stream biff8WorkbookStream)
        {
            #region Gated Code

            if (biff8WorkbookStream == null)
                return false;

            // Returns false for a null stream and for any stream whose first records are not laid
            // out as BOF, optional write protection, then FilePass. The reader is disposed at the
            // end, which also closes the passed stream, so callers must not reuse it afterwards.
            using (BinaryReader reader = new BinaryReader(biff8WorkbookStream))
            {
                // If we are the last record in the stream then we aren't encrypted. We need to have both the record id and the length.
                if (reader.BaseStream.Length <= reader.BaseStream.Position + 4)
                    return false;

                // Read the record header. If it isn't a BOF (0x0809) we are not encrypted. This should always be the first record in the sream
                // but to be thorough we will check for it.
                ushort recordType = reader.ReadUInt16();
                if (recordType != 0x0809)
                    return false;

                // Advance to the next record
                ushort length = reader.ReadUInt16();
                // Skips the BOF record body using its declared length. Each record header is a
                // 2-byte type followed by a 2-byte body length, so the header costs 4 bytes before
                // the body.
                reader.BaseStream.Position += length;

                // If we don't have at least two more records we aren't encrypted.
                if (reader.BaseStream.Length <= reader.BaseStream.Position + 4)
                    return false;

                // Read another record header. We need to skip past a write protection record (0x0086) if we encounter one.
                recordType = reader.ReadUInt16();
                // A write protection record may sit between BOF and FilePass. It is skipped once,
                // and the record after it decides the result.
                if (recordType == 0x0086)
                {
                    // Skip past it and get the next record Id
                    ushort writeProtectRecordLength = reader.ReadUInt16();
                    reader.BaseStream.Position += writeProtectRecordLength;

                    // If we don't have one more records we aren't encrypted.
                    if (reader.BaseStream.Length <= reader.BaseStream.Position + 4)
                        return false;

                    // After a write protection record this is the third record's type, which is
                    // compared against FilePass below.
                    recordType = reader.ReadUInt16();
                }

                // We are encrypted only if the next record is a FilePass record (0x002F).
                return recordType == 0x002F;
            }

            #endregion
        }

        public static bool IsWorksheetColumnWidthUnitDefined(WorksheetColumnWidthUnit value)
        {
            #region Gated Code

            switch (value)
            {
                case WorksheetColumnWidthUnit.Character:
                case WorksheetColumnWidthUnit.Character256th:
                case WorksheetColumnWidthUnit.CharacterPaddingExcluded:
                case WorksheetColumnWidthUnit.Pixel:
                case WorksheetColumnWidthUnit.Point:
                case WorksheetColumnWidthUnit.Twip:
                    return true;
                default:
                    return false;
            }

            #endregion
        }

        /// <summary>
        /// Determines whether the specified value is a defined
        /// string in the WorkbookFormat enumeration.
        /// </summary>
        /// <returns></returns>
        public static bool IsWorkbookFormatDefined(WorkbookFormat value)
        {
            #region Gated Code

            switch (value)
            {
                case WorkbookFormat.Excel97To2003:
                case WorkbookFormat.Excel97To2003Template:
                case WorkbookFormat.Excel2007:
                case WorkbookFormat.Excel2007MacroEnabled:
                case WorkbookFormat.Excel2007MacroEnabledTemplate:
                case WorkbookFormat.Excel2007Template:
#pragma warning disable 618
                case WorkbookFormat.StrictOpenXml:
#pragma warning restore 618
                    return true;
                default:
                    return false;
            }

            #endregion
        }

        /// <summary>
        /// Loads the image referenced by the specified link of the workbook.
        /// </summary>
        /// <param name="workbook">Workbook</param>
        /// <param name="link">Link value representing image.</param>
        /// <returns>The loaded image, or null if it could not be loaded.</returns>
        public static ImageData LoadImageFromUri(Workbook workbook, Uri link)
        {
            #region Gated Code

            ImageData getImage = null;
            Utilities.LoadImageFromUriHelper(workbook, link, ref getImage);
            return getImage;

            #endregion
        }

        /// <summary>
        /// Loads the image referenced by the specified link of the workbook.
        /// </summary>
        /// <param name="workbook">Workbook.</param>
        /// <param name="link">Link representing image source.</param>
        /// <param name="result">Output value set to an image, if load is successful; null, otherwise</param>
        private static void LoadImageFromUriHelper(Workbook workbook, Uri link, ref ImageData result)
        {
            #region Gated Code

            try
            {
                // Any exception from getting the stream or decoding it is swallowed and leaves
                // result null. The stream is always disposed. The data is always tagged as PNG,
                // whatever the source format.
                using (Stream stream = Utilities.GetStream(workbook, link))
                {
                    if (stream != null)
                    {
                        result = new ImageData(ImageFormat.Png, stream);
                    }
                }
            }
            catch (Exception)
            {
            }

            #endregion
        }

        /// <summary>
        /// Returns the coterminal angle of the specified value that's between [0..360].
        /// </summary>
        /// <param name="value">The value to return the coterminal angle for.</param>
        /// <returns>The coterminal angle of the specified value that's between [0..360].</returns>
        public static double MakeAnglePositiveCoterminal( double value )
        {
            #region Gated Code

            // Both 0 and 360 map to 0.
            if ( value == 0 || value == 360 )
                return 0;

            value = value % 360;
            // For negative inputs, C# % keeps the dividend's sign and 360 is added back. For
            // example, -90 gives 270 and 720 gives 360, not 0, because only a zero remainder
            // reaches the 360 + value branch.
            return value > 0 ? value : 360 + value;

            #endregion
        }

        public static BorderThickness Max( BorderThickness a, BorderThickness b )
        {
            #region Gated Code

            // Compares by the underlying byte value, and a tie returns a.
            return (byte)b > (byte)a ? b : a;

            #endregion
        }

        public static T MergeObject<T>( T majorObject, T minorObject ) where T : class
        {
            #region Gated Code

            // Whichever side is null, the other is returned as it is, without a copy. When the
            // runtime types differ, majorObject wins without any merging.
            if ( object.Equals( minorObject, null ) )
                return majorObject;

            if ( object.Equals( majorObject, null ) )
                return minorObject;

            // The objects must be of the same type
            Type majorType = majorObject.GetType();
            if ( majorType != minorObject.GetType() )
                return majorObject;

            try
            {
                // Needs a public parameterless constructor on the runtime type. Without one, the
                // catch below returns majorObject unmerged.
                T result = (T)Activator.CreateInstance( majorType );

                foreach ( PropertyInfo pi in majorType.GetProperties() )
                {
                    try
                    {
                        object majorVal = pi.GetValue( majorObject, null );
                        object minorVal = pi.GetValue( minorObject, null );

                        // If its a ICollection, add all the elements from the major collection,
                        // or from the minor collection if the major one is empty.
                        Type propType = pi.PropertyType;
                        if ( typeof( IList ).IsAssignableFrom( propType ) )
                        {
                            IList majorCol = (IList)majorVal;
                            IList minorCol = (IList)minorVal;
                            // The major list is used unless it is empty. The two lists are never
                            // combined. The result's own list instance is filled, so read-only
                            // list properties still merge as long as the constructor created the
                            // list.
                            IList items = majorCol.Count == 0 ? minorCol : majorCol;

                            IList resultCol = (IList)pi.GetValue( result, null );
                            foreach ( object val in items )
                            {
                                resultCol.Add( val );
                            }

                            continue;
                        }

                        // Make sure it's writeable
                        if ( pi.CanWrite == false )
                            continue;

                        // If the type of the property is a value type, treat it like a primitive
                        // type and any value is good enough. Otherwise, merge the values.
                        object value2 = ( IsValueType( propType ) || propType == typeof( string ) )
                            ? majorVal ?? minorVal
                            : MergeObject( majorVal, minorVal );

                        // Set the value on the new
                        //
                        pi.SetValue( result, value2, null );
                    }
                    catch ( Exception )
                    {
                    }
                }

                return result;
            }
            catch ( Exception )
            {
                return majorObject;
            }

            #endregion
        }

        /// <summary>
        /// Merges the specified fonts.
        /// </summary>
        /// <param name="fonts">
        /// An array of WorkbookFonts. The precedent is such that the ends up being
        /// the font attributes of the last font (which should be the "deepest"
        /// formatting.
        /// </param>
        /// <param name="wb">The Workbook associated with the fonts.</param>
        public static IWorkbookFont MergeWorkbookFont(IWorkbookFont[] fonts, Workbook wb)
        {
            #region Gated Code

            WorkbookFontProxy mergedWorkbookFontProxy = new WorkbookFontProxy(new WorkbookFontData(wb), wb.NonSharedFonts);

            // "Normalize" the fonts by calling their Data property.
            // To normalize from last to first. We always want to use the "highest level".
            // formatting (i.e. Cell > Row (n to 0) > Column > WorkbookFont)
            for (int i = fonts.Length - 1; i >= 0; i--)
            {
                IWorkbookFont workbookFont = fonts[i];

                // This value could be null.  For instance if the Column is the lowest
                // levle, don't try and merge it.
                if (workbookFont == null)
                    continue;

                // 'bold' should be treated like a ternary property, so we must make sure it is not set to default
                if (workbookFont.Bold != ExcelDefaultableBoolean.Default)
                    mergedWorkbookFontProxy.Bold = workbookFont.Bold;

                if (workbookFont.ColorInfo != null)
                    mergedWorkbookFontProxy.ColorInfo = workbookFont.ColorInfo;

                // A negative height counts as unset. Zero is still applied.
                if (workbookFont.Height >= 0)
                    mergedWorkbookFontProxy.Height = workbookFont.Height;

                if (workbookFont.Italic != ExcelDefaultableBoolean.Default)
                    mergedWorkbookFontProxy.Italic = workbookFont.Italic;

                // Null or empty names count as unset.
                if (!String.IsNullOrEmpty(workbookFont.Name))
                    mergedWorkbookFontProxy.Name = workbookFont.Name;

                if (workbookFont.Strikeout != ExcelDefaultableBoolean.Default)
                    mergedWorkbookFontProxy.Strikeout = workbookFont.Strikeout;

                if (workbookFont.SuperscriptSubscriptStyle != FontSuperscriptSubscriptStyle.Default)
                    mergedWorkbookFontProxy.SuperscriptSubscriptStyle = workbookFont.SuperscriptSubscriptStyle;

                if (workbookFont.UnderlineStyle != FontUnderlineStyle.Default)
                    mergedWorkbookFontProxy.UnderlineStyle = workbookFont.UnderlineStyle;
            }

            return mergedWorkbookFontProxy;

            #endregion
        }

        /// <summary>
        /// Offsets the given rectangle by the given amount in both axes.
        /// </summary>
        /// <param name="rectangle">The rectangle to offset</param>
        /// <param name="x">Amount to offset in the x-axis</param>
        /// <param name="y">Amount to offset in the y-axis.</param>
        public static void OffsetRectangle(ref Rect rectangle, double x, double y)
        {
            #region Gated Code

            // Width and height are kept, and only the position moves.
            rectangle = new Rect(rectangle.X + x, rectangle.Y + y, rectangle.Width, rectangle.Height);

            #endregion
        }

        /// <summary>
        /// Parses an A1 cell address.
        /// </summary>
        /// <param name="address">The address to parse.</param>
        /// <param name="format">The format of the workbook associated with the address.</param>
        /// <param name="culture">The culture to use when parsing the cell address.</param>
        /// <param name="columnIndex">The column index parsed out of the address.</param>
        /// <param name="rowIndex">The row index parsed out of the address.</param>
        public static bool ParseA1CellAddress(string address, WorkbookFormat format, CultureInfo culture, out short columnIndex, out int rowIndex)
        {
            #region Gated Code

            // Checks the whole string; the index overload checks a slice of a larger text.
            return ParseA1CellAddress(address, 0, address.Length, format, culture, out columnIndex, out rowIndex);

            #endregion
        }

        /// <summary>
        /// Parses an A1 cell address from the given text starting at the given index
        /// </summary>
        public static bool ParseA1CellAddress(string valueWithAddress, int addressStartIndex, int length, WorkbookFormat format, CultureInfo culture, out short columnIndex, out int rowIndex)
        {
            #region Gated Code

            columnIndex = 0;
            rowIndex = 0;

            bool isNumber = false;
            int numChars;
            if (!FormulaParser.ParseColumnAddressA1(valueWithAddress, addressStartIndex, format, culture, ref columnIndex, ref isNumber, out numChars))
                return false;

            bool isColumn = false;
            int numChars2;
            if (!FormulaParser.ParseRowAddressA1(valueWithAddress, addressStartIndex + numChars, format, ref rowIndex, ref isColumn, out numChars2))
                return false;

            // Succeeds only when the column and row parts together consume exactly length
            // characters, so trailing text makes the parse fail.
            return numChars2 + numChars == length;

            #endregion
        }

        /// <summary>
        /// Creates a region from an A1-type address.
        /// </summary>
        /// <param name="address">
        /// The address, which might refer to a single cell, a rectangular range of cells or a full row or column.
        /// </param>
        /// <param name="worksheet">The worksheet address.</param>
        /// <param name="culture">The culture to use when parsing the cell address.</param>
        /// <returns>A worksheet region. May be null if the address could not be parsed.</returns>
        public static WorksheetRegion ParseA1RegionAddress(string address, Worksheet worksheet, CultureInfo culture)
        {
            #region Gated Code

            int firstRowIndex;
            short firstColumnIndex;
            int lastRowIndex;
            short lastColumnIndex;
            ParseA1RegionAddress(address, worksheet.CurrentFormat, culture, out firstRowIndex, out firstColumnIndex, out lastRowIndex, out lastColumnIndex);

            // Use GetCachedRange because that returns null of the range was invalid.
            if (0 <= lastRowIndex)
                return worksheet.GetCachedRegion(firstRowIndex, firstColumnIndex, lastRowIndex, lastColumnIndex);

            if (0 <= firstRowIndex)
                return worksheet.GetCachedRegion(firstRowIndex, firstColumnIndex, firstRowIndex, firstColumnIndex);

            return null;

            #endregion
        }

        /// <summary>
        /// Parses an A1 region address.
        /// </summary>
        /// <param name="address">The address to parse.</param>
        /// <param name="format">The format of the workbook associated with the address.</param>
        /// <param name="culture">The culture to use when parsing the cell address.</param>
        /// <param name="firstRowIndex">The first row index defined by the given address.</param>
        /// <param name="firstColumnIndex">The first column index defined by the given address.</param>
        /// <param name="lastRowIndex">The last row index defined by the given address.</param>
        /// <param name="lastColumnIndex">The last column index defined by the given address.</param>
        public static void ParseA1RegionAddress(string address, WorkbookFormat format, CultureInfo culture, out int firstRowIndex, out short firstColumnIndex, out int lastRowIndex, out short lastColumnIndex)
        {
            #region Gated Code

            firstRowIndex = -1;
            firstColumnIndex = -1;
            lastRowIndex = -1;
            lastColumnIndex = -1;

            address = address.TrimEnd();

            int colonIndex = address.IndexOf(':');
            if (0 <= colonIndex)
            {
                string firstAddress = address.Substring(0, colonIndex);
                firstAddress = firstAddress.TrimEnd();

                // already trimmed end
                string lastAddress = address.Substring(colonIndex + 1);
                lastAddress = lastAddress.TrimStart();

                bool foundAddress = false;
                short firstxColIndex = 0;
                int firstxRowIndex = 0;
                short lastxColIndex = 0;
                int lastxRowIndex = 0;

                // The first attempt reads both halves as full cells. If that fails, the halves are
                // tried as whole columns and then as whole rows.
                if (ParseA1CellAddress(firstAddress, format, culture, out firstxColIndex, out firstxRowIndex) &&
                    ParseA1CellAddress(lastAddress, format, culture, out lastxColIndex, out lastxRowIndex))
                    foundAddress = true;

                // Either one could be a valid column range or row range.
                if (!foundAddress)
                {
                    bool isNumber = false;
                    int numChars;
                    if (FormulaParser.ParseColumnAddressA1(firstAddress, 0, format, culture, ref firstxColIndex, ref isNumber, out numChars))
                    {
                        // Partial matches are rejected. Returning here leaves every output at -1
                        // and skips the row-range attempt as well.
                        if (numChars != firstAddress.Length)
                            return;

                        // If the first column we parsed was in fact a column...
                        if (FormulaParser.ParseColumnAddressA1(lastAddress, 0, format, culture, ref lastxColIndex, ref isNumber, out numChars))
                        {
                            if (numChars != lastAddress.Length)
                                return;

                            // Set the first and last row indexes to entire columns.
                            firstxRowIndex = 0;
                            // A column-only range such as "B:D" spans every row the format allows,
                            // from 0 to the max row count minus 1.
                            lastxRowIndex = Workbook.GetMaxRowCount(format) - 1;
                            foundAddress = true;
                        }
                    }
                }

                if (!foundAddress)
                {
                    bool isColumn = false;
                    int numChars;
                    if (FormulaParser.ParseRowAddressA1(firstAddress, 0, format, ref firstxRowIndex, ref isColumn, out numChars))
                    {
                        if (numChars != firstAddress.Length)
                            return;

                        if (FormulaParser.ParseRowAddressA1(lastAddress, 0, format, ref lastxRowIndex, ref isColumn, out numChars))
                        {
                            if (numChars != lastAddress.Length)
                                return;

                            // Set the first and last column indexes to entire row.
                            firstxColIndex = 0;
                            // A row-only range such as "3:5" spans every column, from 0 to the max
                            // column count minus 1.
                            lastxColIndex = (short)(Workbook.GetMaxColumnCount(format) - 1);
                            foundAddress = true;
                        }
                    }
                }

                if (!foundAddress)
                    return;

                // If the columns are swapped, correct the range.
                if (lastxColIndex < firstxColIndex)
                    Utilities.SwapValues<short>(ref firstxColIndex, ref lastxColIndex);

                // If the rows are swapped, correct the range.
                if (lastxRowIndex < firstxRowIndex)
                    Utilities.SwapValues<int>(ref firstxRowIndex, ref lastxRowIndex);

                firstRowIndex = firstxRowIndex;
                firstColumnIndex = firstxColIndex;
                lastRowIndex = lastxRowIndex;
                lastColumnIndex = lastxColIndex;

                return;
            }

            // No colon, so process as a single cell address.
            short columnIndex;
            int rowIndex;
            if (ParseA1CellAddress(address, format, culture, out columnIndex, out rowIndex))
            {
                firstRowIndex = lastRowIndex = rowIndex;
                firstColumnIndex = lastColumnIndex = columnIndex;
            }

            #endregion
        }

        /// <summary>
        /// Parses an R1C1 cell address.
        /// </summary>
        /// <param name="address">The address to parse.</param>
        /// <param name="format">The format of the workbook associated with the address.</param>
        /// <param name="columnNumber">The column number parsed out of the address.</param>
        /// <param name="columnNumberIsOffset">
        /// If false then the specified number points directly to the column. If true then the number represents an offset from the containing column.
        /// </param>
        /// <param name="rowNumber">The row number parsed out of the address.</param>
        /// <param name="rowNumberIsOffset">
        /// If false then the specified number points directly to the row. If true then the number represents an offset from the containing row.
        /// </param>
        public static bool ParseR1C1CellAddress(string address, WorkbookFormat format, out short columnNumber, out bool columnNumberIsOffset, out int rowNumber, out bool rowNumberIsOffset)
        {
            #region Gated Code

            return ParseR1C1CellAddress(address, 0, address.Length, format, out columnNumber, out columnNumberIsOffset, out rowNumber, out rowNumberIsOffset);

            #endregion
        }

        /// <summary>
        /// Parses an R1C1 cell address from the given text starting at the given index
        /// </summary>
        public static bool ParseR1C1CellAddress(string valueWithAddress, int addressStartIndex, int length, WorkbookFormat format, out short columnNumber, out bool columnNumberIsOffset, out int rowNumber, out bool rowNumberIsOffset)
        {
            #region Gated Code

            columnNumber = 0;
            columnNumberIsOffset = false;
            rowNumber = 0;
            rowNumberIsOffset = false;

            int numChars;
            if (!FormulaParser.ParseRowAddressR1C1(valueWithAddress, addressStartIndex, format, ref rowNumber, ref rowNumberIsOffset, out numChars))
                return false;

            int tempNumChars;
            if (!FormulaParser.ParseColumnAddressR1C1(valueWithAddress, addressStartIndex + numChars, format, ref columnNumber, ref columnNumberIsOffset, out tempNumChars))
                return false;

            numChars += tempNumChars;

            // The row part is parsed first and the column part starts right after it, so the row
            // must come before the column. The parse fails unless all length characters are
            // consumed.
            return numChars == length;

            #endregion
        }

        #endregion // Methods
    }

    #endregion  // Utilities Class
}
