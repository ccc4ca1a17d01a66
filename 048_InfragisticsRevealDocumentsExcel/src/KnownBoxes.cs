/*
 * Keeps one shared boxed object for each commonly stored integer, double and enum value, so code
 * that puts these values into object-typed storage can reuse a box instead of allocating a new one
 * on every call. The boxes are created once, when the static fields are initialized, and the
 * readonly fields keep handing out the same references. Each Get overload maps a value to its
 * shared box through a switch, or for WorksheetCellFormatOptions through a lookup table filled
 * during initialization; a value with no prepared box is boxed afresh by the implicit conversion
 * in the fall-through return. Because of that fallback, two results for the same value may be
 * different objects, so callers must compare them with Equals rather than by reference.
 */
using System.Collections.Generic;

namespace Infragistics.Reveal.Documents.Excel
{
    // Pre-boxed integer, double and enum values
    // This is to improve performance when loading/saving (we call Dictionary.Add and Dictionary.Set on raw but boxed values
    // and boxing value types - especially doubles is quite slow - it may allocate a lot of memory on heap)
    internal static class KnownBoxes
    {
        /// <summary>
        /// Only these two double values get a shared box, and no Get overload takes a double, so
        /// callers use these fields directly; a boxed double compares by value through Equals, so a
        /// dictionary holding Double_Zero still matches a freshly boxed 0.0.
        /// </summary>
        public static readonly object Double_One = 1.0;
        public static readonly object Double_Zero = 0.0;

        /// <summary>
        /// Each field below is assigned an enum member through an implicit boxing conversion to
        /// object, done once during type initialization; readonly keeps the field pointing at that
        /// same box for the life of the process.
        /// </summary>
        public static readonly object CellBorderLineStyle_Default = CellBorderLineStyle.Default;
        public static readonly object CellBorderLineStyle_None = CellBorderLineStyle.None;
        public static readonly object CellBorderLineStyle_DashDot = CellBorderLineStyle.DashDot;
        public static readonly object CellBorderLineStyle_DashDotDot = CellBorderLineStyle.DashDotDot;
        public static readonly object CellBorderLineStyle_Dashed = CellBorderLineStyle.Dashed;
        public static readonly object CellBorderLineStyle_Dotted = CellBorderLineStyle.Dotted;
        public static readonly object CellBorderLineStyle_Double = CellBorderLineStyle.Double;
        public static readonly object CellBorderLineStyle_Hair = CellBorderLineStyle.Hair;
        public static readonly object CellBorderLineStyle_Medium = CellBorderLineStyle.Medium;
        public static readonly object CellBorderLineStyle_MediumDashDot = CellBorderLineStyle.MediumDashDot;
        public static readonly object CellBorderLineStyle_MediumDashDotDot = CellBorderLineStyle.MediumDashDotDot;
        public static readonly object CellBorderLineStyle_MediumDashed = CellBorderLineStyle.MediumDashed;
        public static readonly object CellBorderLineStyle_SlantedDashDot = CellBorderLineStyle.SlantedDashDot;
        public static readonly object CellBorderLineStyle_Thick = CellBorderLineStyle.Thick;
        public static readonly object CellBorderLineStyle_Thin = CellBorderLineStyle.Thin;

        /// <summary>
        /// Boxes for DiagonalBorders; the matching Get overload returns them for these five members
        /// only, and any other value of the enum is boxed anew.
        /// </summary>
        public static readonly object DiagonalBorders_Default = DiagonalBorders.Default;
        public static readonly object DiagonalBorders_All = DiagonalBorders.All;
        public static readonly object DiagonalBorders_DiagonalDown = DiagonalBorders.DiagonalDown;
        public static readonly object DiagonalBorders_DiagonalUp = DiagonalBorders.DiagonalUp;
        public static readonly object DiagonalBorders_None = DiagonalBorders.None;

        /// <summary>
        /// Shared boxes for the three ExcelDefaultableBoolean members handled by its Get overload.
        /// </summary>
        public static readonly object ExcelDefaultableBoolean_Default = ExcelDefaultableBoolean.Default;
        public static readonly object ExcelDefaultableBoolean_False = ExcelDefaultableBoolean.False;
        public static readonly object ExcelDefaultableBoolean_True = ExcelDefaultableBoolean.True;

        /// <summary>
        /// Shared boxes for the four FontSuperscriptSubscriptStyle members handled by its Get
        /// overload.
        /// </summary>
        public static readonly object FontSuperscriptSubscriptStyle_Default = FontSuperscriptSubscriptStyle.Default;
        public static readonly object FontSuperscriptSubscriptStyle_None = FontSuperscriptSubscriptStyle.None;
        public static readonly object FontSuperscriptSubscriptStyle_Subscript = FontSuperscriptSubscriptStyle.Subscript;
        public static readonly object FontSuperscriptSubscriptStyle_Superscript = FontSuperscriptSubscriptStyle.Superscript;

        /// <summary>
        /// Shared boxes for the six FontUnderlineStyle members handled by its Get overload.
        /// </summary>
        public static readonly object FontUnderlineStyle_Default = FontUnderlineStyle.Default;
        public static readonly object FontUnderlineStyle_None = FontUnderlineStyle.None;
        public static readonly object FontUnderlineStyle_Double = FontUnderlineStyle.Double;
        public static readonly object FontUnderlineStyle_DoubleAccounting = FontUnderlineStyle.DoubleAccounting;
        public static readonly object FontUnderlineStyle_Single = FontUnderlineStyle.Single;
        public static readonly object FontUnderlineStyle_SingleAccounting = FontUnderlineStyle.SingleAccounting;

        /// <summary>
        /// Field order here differs from the case order in the matching Get overload; only the
        /// pairing of each case label with its field matters, so adding a member means adding both
        /// a field and a case.
        /// </summary>
        public static readonly object HorizontalCellAlignment_Default = HorizontalCellAlignment.Default;
        public static readonly object HorizontalCellAlignment_General = HorizontalCellAlignment.General;
        public static readonly object HorizontalCellAlignment_Center = HorizontalCellAlignment.Center;
        public static readonly object HorizontalCellAlignment_CenterAcrossSelection = HorizontalCellAlignment.CenterAcrossSelection;
        public static readonly object HorizontalCellAlignment_Distributed = HorizontalCellAlignment.Distributed;
        public static readonly object HorizontalCellAlignment_Fill = HorizontalCellAlignment.Fill;
        public static readonly object HorizontalCellAlignment_Justify = HorizontalCellAlignment.Justify;
        public static readonly object HorizontalCellAlignment_Left = HorizontalCellAlignment.Left;
        public static readonly object HorizontalCellAlignment_Right = HorizontalCellAlignment.Right;

        /// <summary>
        /// Only -1 and 0 are prepared for Int32; Get(int) hands these out and boxes any other
        /// integer freshly, so Get(5) allocates on each call.
        /// </summary>
        public static readonly object Int32_NegativeOne = -1;
        public static readonly object Int32_Zero = 0;

        /// <summary>
        /// The partial name OfficeOpenXml.Excel resolves against the enclosing
        /// Infragistics.Reveal.Documents namespace, so these fields box the same ST_CellType that
        /// the Get overload below names in full.
        /// </summary>
        public static readonly object ST_CellType_b = OfficeOpenXml.Excel.ST_CellType.b;
        public static readonly object ST_CellType_d = OfficeOpenXml.Excel.ST_CellType.d;
        public static readonly object ST_CellType_n = OfficeOpenXml.Excel.ST_CellType.n;
        public static readonly object ST_CellType_e = OfficeOpenXml.Excel.ST_CellType.e;
        public static readonly object ST_CellType_s = OfficeOpenXml.Excel.ST_CellType.s;
        public static readonly object ST_CellType_str = OfficeOpenXml.Excel.ST_CellType.str;
        public static readonly object ST_CellType_inlineStr = OfficeOpenXml.Excel.ST_CellType.inlineStr;

        /// <summary>
        /// Shared boxes for the six VerticalCellAlignment members handled by its Get overload.
        /// </summary>
        public static readonly object VerticalCellAlignment_Default = VerticalCellAlignment.Default;
        public static readonly object VerticalCellAlignment_Bottom = VerticalCellAlignment.Bottom;
        public static readonly object VerticalCellAlignment_Center = VerticalCellAlignment.Center;
        public static readonly object VerticalCellAlignment_Distributed = VerticalCellAlignment.Distributed;
        public static readonly object VerticalCellAlignment_Justify = VerticalCellAlignment.Justify;
        public static readonly object VerticalCellAlignment_Top = VerticalCellAlignment.Top;

        /// <summary>
        /// Returns the shared box for a named CellBorderLineStyle member; the switch compares by
        /// value, so each case picks the field boxed from that same member, and the result equals a
        /// fresh box of the argument.
        /// </summary>
        public static object Get(CellBorderLineStyle value)
        {
            switch (value)
            {
                case CellBorderLineStyle.Default:
                    return CellBorderLineStyle_Default;

                case CellBorderLineStyle.None:
                    return CellBorderLineStyle_None;

                case CellBorderLineStyle.DashDot:
                    return CellBorderLineStyle_DashDot;

                case CellBorderLineStyle.DashDotDot:
                    return CellBorderLineStyle_DashDotDot;

                case CellBorderLineStyle.Dashed:
                    return CellBorderLineStyle_Dashed;

                case CellBorderLineStyle.Dotted:
                    return CellBorderLineStyle_Dotted;

                case CellBorderLineStyle.Double:
                    return CellBorderLineStyle_Double;

                case CellBorderLineStyle.Hair:
                    return CellBorderLineStyle_Hair;

                case CellBorderLineStyle.Medium:
                    return CellBorderLineStyle_Medium;

                case CellBorderLineStyle.MediumDashDot:
                    return CellBorderLineStyle_MediumDashDot;

                case CellBorderLineStyle.MediumDashDotDot:
                    return CellBorderLineStyle_MediumDashDotDot;

                case CellBorderLineStyle.MediumDashed:
                    return CellBorderLineStyle_MediumDashed;

                case CellBorderLineStyle.SlantedDashDot:
                    return CellBorderLineStyle_SlantedDashDot;

                case CellBorderLineStyle.Thick:
                    return CellBorderLineStyle_Thick;

                case CellBorderLineStyle.Thin:
                    return CellBorderLineStyle_Thin;

                // Reached for a value that matches no case, such as an integer cast to the enum;
                // the return converts it to object, allocating a new box each time.
                default:
                    return value;
            }
        }

        /// <summary>
        /// Same pattern as the border-style overload: the switch picks the prepared box and
        /// anything else falls through to a fresh box.
        /// </summary>
        public static object Get(DiagonalBorders value)
        {
            switch (value)
            {
                case DiagonalBorders.Default:
                    return DiagonalBorders_Default;

                case DiagonalBorders.All:
                    return DiagonalBorders_All;

                case DiagonalBorders.DiagonalDown:
                    return DiagonalBorders_DiagonalDown;

                case DiagonalBorders.DiagonalUp:
                    return DiagonalBorders_DiagonalUp;

                case DiagonalBorders.None:
                    return DiagonalBorders_None;

                default:
                    return value;
            }
        }

        /// <summary>
        /// Maps Default, False and True to their shared boxes; other values of the enum are boxed
        /// per call.
        /// </summary>
        public static object Get(ExcelDefaultableBoolean value)
        {
            switch (value)
            {
                case ExcelDefaultableBoolean.Default:
                    return ExcelDefaultableBoolean_Default;

                case ExcelDefaultableBoolean.False:
                    return ExcelDefaultableBoolean_False;

                case ExcelDefaultableBoolean.True:
                    return ExcelDefaultableBoolean_True;

                default:
                    return value;
            }
        }

        /// <summary>
        /// Maps the four superscript and subscript members to their shared boxes; other values are
        /// boxed per call.
        /// </summary>
        public static object Get(FontSuperscriptSubscriptStyle value)
        {
            switch (value)
            {
                case FontSuperscriptSubscriptStyle.Default:
                    return FontSuperscriptSubscriptStyle_Default;

                case FontSuperscriptSubscriptStyle.None:
                    return FontSuperscriptSubscriptStyle_None;

                case FontSuperscriptSubscriptStyle.Subscript:
                    return FontSuperscriptSubscriptStyle_Subscript;

                case FontSuperscriptSubscriptStyle.Superscript:
                    return FontSuperscriptSubscriptStyle_Superscript;

                default:
                    return value;                    
            }
        }

        /// <summary>
        /// Maps the six underline members to their shared boxes; other values are boxed per call.
        /// </summary>
        public static object Get(FontUnderlineStyle value)
        {
            switch (value)
            {
                case FontUnderlineStyle.Default:
                    return FontUnderlineStyle_Default;

                case FontUnderlineStyle.None:
                    return FontUnderlineStyle_None;

                case FontUnderlineStyle.Double:
                    return FontUnderlineStyle_Double;

                case FontUnderlineStyle.DoubleAccounting:
                    return FontUnderlineStyle_DoubleAccounting;

                case FontUnderlineStyle.Single:
                    return FontUnderlineStyle_Single;

                case FontUnderlineStyle.SingleAccounting:
                    return FontUnderlineStyle_SingleAccounting;

                default:
                    return value;
            }
        }

        /// <summary>
        /// Maps the nine horizontal alignment members to their shared boxes; other values are boxed
        /// per call.
        /// </summary>
        public static object Get(HorizontalCellAlignment value)
        {
            switch (value)
            {
                case HorizontalCellAlignment.Default:
                    return HorizontalCellAlignment_Default;

                case HorizontalCellAlignment.General:
                    return HorizontalCellAlignment_General;

                case HorizontalCellAlignment.Left:
                    return HorizontalCellAlignment_Left;
                    
                case HorizontalCellAlignment.Center:
                    return HorizontalCellAlignment_Center;

                case HorizontalCellAlignment.Right:
                    return HorizontalCellAlignment_Right;

                case HorizontalCellAlignment.Fill:
                    return HorizontalCellAlignment_Fill;

                case HorizontalCellAlignment.Justify:
                    return HorizontalCellAlignment_Justify;

                case HorizontalCellAlignment.CenterAcrossSelection:
                    return HorizontalCellAlignment_CenterAcrossSelection;

                case HorizontalCellAlignment.Distributed:
                    return HorizontalCellAlignment_Distributed;

                default:
                    return value;
            }
        }

        /// <summary>
        /// Get(0) returns Int32_Zero on every call and Get(-1) returns Int32_NegativeOne, while
        /// Get(7) reaches the default branch and boxes 7 anew.
        /// </summary>
        public static object Get(int value)
        {
            switch (value)
            {
                case -1:
                    return Int32_NegativeOne;

                case 0:
                    return Int32_Zero;

                default:
                    return value;
            }
        }

        /// <summary>
        /// The cases cover the seven boxed cell types b, d, n, e, s, str and inlineStr, each
        /// returning the field created from the same member.
        /// </summary>
        public static object Get(Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_CellType value)
        {
            switch (value)
            {
                case Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_CellType.b:
                    return ST_CellType_b;

                case Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_CellType.d:
                    return ST_CellType_d;

                case Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_CellType.n:
                    return ST_CellType_n;

                case Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_CellType.e:
                    return ST_CellType_e;

                case Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_CellType.s:
                    return ST_CellType_s;

                case Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_CellType.str:
                    return ST_CellType_str;

                case Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_CellType.inlineStr:
                    return ST_CellType_inlineStr;

                // Any ST_CellType value outside those seven cases is boxed per call.
                default:
                    return value;
            }
        }

        /// <summary>
        /// Maps the six vertical alignment members to their shared boxes; other values are boxed
        /// per call.
        /// </summary>
        public static object Get(VerticalCellAlignment value)
        {
            switch (value)
            {
                case VerticalCellAlignment.Default:
                    return VerticalCellAlignment_Default;

                case VerticalCellAlignment.Bottom:
                    return VerticalCellAlignment_Bottom;

                case VerticalCellAlignment.Center:
                    return VerticalCellAlignment_Center;

                case VerticalCellAlignment.Distributed:
                    return VerticalCellAlignment_Distributed;

                case VerticalCellAlignment.Justify:
                    return VerticalCellAlignment_Justify;

                case VerticalCellAlignment.Top:
                    return VerticalCellAlignment_Top;

                default:
                    return value;
            }
        }

        /// <summary>
        /// Lookup table from the integer value of WorksheetCellFormatOptions to a shared box; the
        /// static initializer builds it before any Get call can read it.
        /// </summary>
        public static readonly Dictionary<int, object> _formatOptionBoxes = CreateFormatOptionsBoxes();

        /// <summary>
        /// Fills one entry for each integer from 0 through 63, 64 in all, so any option value in
        /// that span maps to a prepared box.
        /// </summary>
        private static Dictionary<int, object> CreateFormatOptionsBoxes()
        {
            Dictionary<int, object> boxes = new Dictionary<int, object>();

            // Valid values for WorksheetCellFormatOptions field - range(0-63)
            for (int i = 0; i <= 63; i++)
            {
                // The cast gives each entry the enum type, so the stored box unboxes as
                // WorksheetCellFormatOptions and equals a box of the same option value; the boxing
                // happens when it is passed as the object argument.
                boxes.Add(i, (WorksheetCellFormatOptions)i);
            }

            return boxes;
        }

        /// <summary>
        /// Uses a dictionary lookup instead of a switch: the value is cast to its integer key, so
        /// an option value of 5 finds key 5 and returns the box made at initialization, while 64 or
        /// -1 misses and is boxed freshly.
        /// </summary>
        public static object Get(WorksheetCellFormatOptions value)
        {
            object box;
            if (_formatOptionBoxes.TryGetValue((int)value, out box))
                return box;
            return value;
        }
    }
}
