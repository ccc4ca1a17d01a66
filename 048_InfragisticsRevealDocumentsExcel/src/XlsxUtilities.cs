/*
 * Translates between the workbook object model and the Office Open XML serialization types, in
 * both directions. Most members are one-to-one enum conversions that fall back to a fixed default
 * for any unrecognized value, so some conversions lose detail when a value is read and then
 * written again. The rest builds DrawingML transforms for shapes, opens embedded resources, caches
 * decoded images on their ImageData, and turns DrawingML color choices into WorkbookColorInfo. For
 * colors, ToWorkbookColorInfo hands the element to the WorkbookColorInfoCreator visitor. That
 * visitor builds a base color and runs its transforms: simple luminance transforms stay on a theme
 * color, and any other list is resolved to a concrete color and passed step by step through the
 * ColorTransformsApplicator visitor.
 */
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;
using System.Diagnostics.CodeAnalysis;
using Infragistics.Reveal.Documents.Excel.Sorting;
using Infragistics.Reveal.Documents.Excel.Filtering;
using CT_StyleSheet = Infragistics.Reveal.Documents.OfficeOpenXml.Excel.CT_StyleSheet;
using CT_Font = Infragistics.Reveal.Documents.OfficeOpenXml.Excel.CT_Font;
using System.Runtime.CompilerServices;
using System.Windows.Media;
using Infragistics.Reveal.Documents.Excel.Serialization;
using System.Windows;
using System.Drawing;
using System.IO;
using Infragistics.Reveal.Imaging;
using Bitmap = System.Drawing.Bitmap;
using Color = System.Windows.Media.Color;
using Point = System.Windows.Point;

namespace Infragistics.Reveal.Documents.Excel
{
#pragma warning disable 1591
	/// <summary>
	/// A static extension class used by the reader and writer code. Its only state is the two
	/// stateless visitor singletons and the image cache kept on each ImageData's Tag.
	/// </summary>
	internal static class XlsxUtilities
	{
        #region Constants

        /// <summary>
        /// Prefix put in front of every relative path given to GetEmbeddedResourceStream to form
        /// the full manifest resource name, so the trailing dot must stay.
        /// </summary>
        private const string RootEmbeddedResourcePath = "Infragistics.Reveal.Documents.Excel.";

        #endregion //Constants

        #region Methods

        /// <summary>
        /// Builds the group transform written for a shape group, with every twip value converted to
        /// EMU and truncated toward zero by the long cast. The child offset and child extents
        /// repeat the group's own offset and extents, so the children's coordinate space maps
        /// one-to-one onto the group box. Child shapes therefore keep the same EMU coordinates they
        /// would have outside the group. Rotation is given in degrees and converted by
        /// ST_Angle.FromDegrees.
        /// </summary>
        public static CT_GroupTransform2D GetCT_GroupTransform2D(this WorksheetShapeGroup shape)
        {
            // One bounds rectangle feeds both the outer frame and the child frame; changing only
            // one of them would scale or shift every child of the group.
            Rect bounds = shape.GetBoundsInTwips();

            return new CT_GroupTransform2D()
            {
                Rotation = ST_Angle.FromDegrees(shape.Rotation),
                HorizontalFlip = shape.FlippedHorizontally,
                VerticalFlip = shape.FlippedVertically,
                Offset = new CT_Point2D()
                {
                    X = new ST_Coordinate((ST_CoordinateUnqualified)(long)Utilities.TwipsToEMU(bounds.X)),
                    Y = new ST_Coordinate((ST_CoordinateUnqualified)(long)Utilities.TwipsToEMU(bounds.Y))
                },
                Extents = new CT_PositiveSize2D()
                {
                    CX = new ST_PositiveCoordinate((long)Utilities.TwipsToEMU(bounds.Width)),
                    CY = new ST_PositiveCoordinate((long)Utilities.TwipsToEMU(bounds.Height))
                },
                ChildOffset = new CT_Point2D()
                {
                    X = new ST_Coordinate((ST_CoordinateUnqualified)(long)Utilities.TwipsToEMU(bounds.X)),
                    Y = new ST_Coordinate((ST_CoordinateUnqualified)(long)Utilities.TwipsToEMU(bounds.Y))
                },
                ChildExtents = new CT_PositiveSize2D()
                {
                    CX = new ST_PositiveCoordinate((long)Utilities.TwipsToEMU(bounds.Width)),
                    CY = new ST_PositiveCoordinate((long)Utilities.TwipsToEMU(bounds.Height))
                }
            };
        }

        /// <summary>
        /// Single-shape counterpart of GetCT_GroupTransform2D. It has the same offset, extent,
        /// rotation and flip conversion but no child frame, because a lone shape has no children to
        /// map.
        /// </summary>
        public static CT_Transform2D GetCT_Transform2D(this WorksheetShape shape)
        {
            Rect bounds = shape.GetBoundsInTwips();

            return new CT_Transform2D()
            {
                Rotation = ST_Angle.FromDegrees(shape.Rotation),
                HorizontalFlip = shape.FlippedHorizontally,
                VerticalFlip = shape.FlippedVertically,
                Offset = new CT_Point2D()
                {
                    X = new ST_Coordinate((ST_CoordinateUnqualified)(long)Utilities.TwipsToEMU(bounds.X)),
                    Y = new ST_Coordinate((ST_CoordinateUnqualified)(long)Utilities.TwipsToEMU(bounds.Y))
                },
                Extents = new CT_PositiveSize2D()
                {
                    CX = new ST_PositiveCoordinate((long)Utilities.TwipsToEMU(bounds.Width)),
                    CY = new ST_PositiveCoordinate((long)Utilities.TwipsToEMU(bounds.Height))
                }
            };
        }

        /// <summary>
        /// Looks up a resource in the assembly returned by Utilities.GetCurrentAssembly. A
        /// relativePath of "A.b" is looked up as the full prefix followed by "A.b".
        /// </summary>
        public static Stream GetEmbeddedResourceStream(string relativePath)
        {
            string resourceName = RootEmbeddedResourcePath + relativePath;
            // GetManifestResourceStream returns null when no resource has that name, so callers
            // must check for null, and they own and must dispose any stream returned.
            return Utilities.GetCurrentAssembly().GetManifestResourceStream( resourceName);
        }

        /// <summary>
        /// Decodes the image bytes at most once per ImageData while the Tag keeps the result. Later
        /// calls return the same cached ImageHolder instance rather than a fresh copy.
        /// </summary>
        public static ImageHolder GetImageHolder(this Infragistics.Reveal.Documents.Core.ImageData imageData)
        {
            // The as cast yields null for an empty Tag and also for a Tag that holds any other
            // kind of object, and in both cases the Tag is overwritten below.
            var retVal = imageData.Tag as ImageHolder;
            if (retVal == null)
            {
                // The memory stream exists only for the decode. The private overload returns
                // bitmaps copied away from the stream-backed source, so the stream can be disposed
                // as soon as it returns.
                using (var stream = new MemoryStream(imageData.Data))
                    retVal = GetImageHolder(stream, imageData.Format);

                // Caching on the Tag ties the decoded bitmap's lifetime to the ImageData and
                // avoids decoding the same bytes again.
                imageData.Tag = retVal;
            }

            return retVal;
        }

        /// <summary>
        /// Decodes a bitmap from the stream and returns an ImageHolder over a copy of it, so the
        /// result does not depend on the stream or on the source bitmap, which is disposed when the
        /// using block ends.
        /// </summary>
        private static ImageHolder GetImageHolder(Stream imageStream, ImageFormat format)
        {
            // A GDI+ Bitmap built from a stream needs that stream for its whole lifetime, which is
            // why every return path hands back a separate copy rather than this object.
            using(var image = new Bitmap(imageStream))
            {
                // For indexed pixel format we need to first create a indexed Bitmap and then
                // copy the pixels from the original image to the new one.
                Bitmap destImage;
                // The deep copy helper is tried first. A null result sends control to the manual
                // copy below, which chooses its method by pixel format.
                var deepCopiedOriginal = Utilities.DeepCopyBitmap(image);
                if (deepCopiedOriginal != null)
                    return new ImageHolder(deepCopiedOriginal, image.RawFormat);
                else
                {
                    // Graphics.FromImage cannot draw into bitmaps whose pixel format is indexed,
                    // so the copy method depends on the source format.
                    switch (image.PixelFormat)
                    {
                        // For these formats, including undefined, indexed, 16-bit ARGB 1555 and
                        // 16-bit grayscale, the Bitmap copy constructor is used instead of drawing
                        // into a bitmap of the same format.
                        case System.Drawing.Imaging.PixelFormat.Undefined:
                        case System.Drawing.Imaging.PixelFormat.Format1bppIndexed:
                        case System.Drawing.Imaging.PixelFormat.Format4bppIndexed:
                        case System.Drawing.Imaging.PixelFormat.Format8bppIndexed:
                        case System.Drawing.Imaging.PixelFormat.Format16bppArgb1555:
                        case System.Drawing.Imaging.PixelFormat.Format16bppGrayScale:
                            destImage = new Bitmap(image);
                            break;
                        default:
                            // Every other format gets a blank bitmap of the same size and pixel
                            // format. The source is drawn into it with identical source and
                            // destination rectangles in pixel units, so no scaling takes place.
                            destImage = new Bitmap(image.Width, image.Height, image.PixelFormat);
                            using (var g = Graphics.FromImage(destImage))
                            {
                                var imageRect = new System.Drawing.Rectangle(System.Drawing.Point.Empty, image.Size);
                                g.DrawImage(image, imageRect, imageRect, GraphicsUnit.Pixel);
                            }
                            break;
                    }

                    // Drawing copies pixels only, so metadata property items are copied one by one
                    // onto the new bitmap.
                    foreach (var pi in image.PropertyItems)
                        destImage.SetPropertyItem(pi);

                    // The source's RawFormat is kept so the holder still knows the encoded format
                    // of the original bytes, even though destImage is an in-memory bitmap.
                    return new ImageHolder(destImage, image.RawFormat);
                }
            }            
        }
        #endregion //Methods

        #region Extension methods

        /// <summary>
        /// Reads a workbook calculation mode. The switch has no default branch, so any value not
        /// listed falls through to the Automatic return after it.
        /// </summary>
        public static CalculationMode ToCalculationMode(this ST_CalcMode calcMode)
        {
            switch (calcMode)
            {
                case ST_CalcMode.auto:
                    return CalculationMode.Automatic;
                case ST_CalcMode.autoNoTable:
                    return CalculationMode.AutomaticExceptForDataTables;
                case ST_CalcMode.manual:
                    return CalculationMode.Manual;
            }

            
            return CalculationMode.Automatic;
        }

        /// <summary>
        /// Maps each listed calendar type by name. Any value not listed ends at the return below
        /// with CalendarType.None, which matches ToST_CalendarType's fallback of none, so an
        /// unknown calendar type reads and writes as none.
        /// </summary>
        public static CalendarType ToCalendarType(this ST_CalendarType calcMode)
		{
            switch (calcMode)
            {
	            case ST_CalendarType.gregorian:
	                return CalendarType.Gregorian;
	            case ST_CalendarType.gregorianArabic:
	                return CalendarType.GregorianArabic;
	            case ST_CalendarType.gregorianMeFrench:
	                return CalendarType.GregorianMeFrench;
	            case ST_CalendarType.gregorianUs:
	                return CalendarType.GregorianUs;
	            case ST_CalendarType.gregorianXlitEnglish:
	                return CalendarType.GregorianXlitEnglish;
	            case ST_CalendarType.gregorianXlitFrench:
	                return CalendarType.GregorianXlitFrench;
	            case ST_CalendarType.hebrew:
	                return CalendarType.Hebrew;
	            case ST_CalendarType.hijri:
	                return CalendarType.Hijri;
	            case ST_CalendarType.japan:
	                return CalendarType.Japan;
	            case ST_CalendarType.korea:
	                return CalendarType.Korea;
	            case ST_CalendarType.none:
	                return CalendarType.None;
	            case ST_CalendarType.saka:
	                return CalendarType.Saka;
	            case ST_CalendarType.taiwan:
	                return CalendarType.Taiwan;
	            case ST_CalendarType.thai:
	                return CalendarType.Thai;
            }

	        return CalendarType.None;
        }

        /// <summary>
        /// Reads a border line style. Unknown values become None, and the result never equals
        /// CellBorderLineStyle.Default, because ToST_BorderStyle writes both Default and None as
        /// none.
        /// </summary>
        public static CellBorderLineStyle ToCellBorderLineStyle(this ST_BorderStyle borderStyle)
        {
            switch (borderStyle)
            {
                case ST_BorderStyle.dashDot:
                    return CellBorderLineStyle.DashDot;
                case ST_BorderStyle.dashDotDot:
                    return CellBorderLineStyle.DashDotDot;
                case ST_BorderStyle.dashed:
                    return CellBorderLineStyle.Dashed;
                case ST_BorderStyle.dotted:
                    return CellBorderLineStyle.Dotted;
                case ST_BorderStyle.@double:
                    return CellBorderLineStyle.Double;
                case ST_BorderStyle.hair:
                    return CellBorderLineStyle.Hair;
                case ST_BorderStyle.medium:
                    return CellBorderLineStyle.Medium;
                case ST_BorderStyle.mediumDashDot:
                    return CellBorderLineStyle.MediumDashDot;
                case ST_BorderStyle.mediumDashDotDot:
                    return CellBorderLineStyle.MediumDashDotDot;
                case ST_BorderStyle.mediumDashed:
                    return CellBorderLineStyle.MediumDashed;
                case ST_BorderStyle.none:
                    return CellBorderLineStyle.None;
                case ST_BorderStyle.slantDashDot:
                    return CellBorderLineStyle.SlantedDashDot;
                case ST_BorderStyle.thick:
                    return CellBorderLineStyle.Thick;
                case ST_BorderStyle.thin:
                    return CellBorderLineStyle.Thin;
                default:
                    return CellBorderLineStyle.None;
            }
        }

        /// <summary>
        /// Reads the reference mode. Anything other than R1C1 is treated as A1.
        /// </summary>
        public static CellReferenceMode ToCellReferenceMode(this ST_RefMode refMode)
        {
            switch (refMode)
            {
                case ST_RefMode.A1:
                    return CellReferenceMode.A1;
                case ST_RefMode.R1C1:
                    return CellReferenceMode.R1C1;
                default:
                    return CellReferenceMode.A1;
            }
        }

        /// <summary>
        /// Reads a validation error style. Values not listed become Information, the same fallback
        /// ToST_DataValidationErrorStyle uses when writing.
        /// </summary>
        public static DataValidationErrorStyle ToDataValidationErrorStyle(this ST_DataValidationErrorStyle dataValidationErrorStyle)
        {
            switch (dataValidationErrorStyle)
            {
                case ST_DataValidationErrorStyle.information:
                    return DataValidationErrorStyle.Information;
                case ST_DataValidationErrorStyle.stop:
                    return DataValidationErrorStyle.Stop;
                case ST_DataValidationErrorStyle.warning:
                    return DataValidationErrorStyle.Warning;
                default:
                    return DataValidationErrorStyle.Information;
            }
        }

        /// <summary>
        /// Reads a validation operator. Unrecognized operators become Equal, matching the writer's
        /// fallback of equal.
        /// </summary>
        public static DataValidationOperatorType ToDataValidationOperatorType(this ST_DataValidationOperator dataValidationOperator)
        {
            switch (dataValidationOperator)
            {
                case ST_DataValidationOperator.between:
                    return DataValidationOperatorType.Between;
                case ST_DataValidationOperator.equal:
                    return DataValidationOperatorType.Equal;
                case ST_DataValidationOperator.greaterThan:
                    return DataValidationOperatorType.GreaterThan;
                case ST_DataValidationOperator.greaterThanOrEqual:
                    return DataValidationOperatorType.GreaterThanOrEqual;
                case ST_DataValidationOperator.lessThan:
                    return DataValidationOperatorType.LessThan;
                case ST_DataValidationOperator.lessThanOrEqual:
                    return DataValidationOperatorType.LessThanOrEqual;
                case ST_DataValidationOperator.notBetween:
                    return DataValidationOperatorType.NotBetween;
                case ST_DataValidationOperator.notEqual:
                    return DataValidationOperatorType.NotEqual;
                default:
                    return DataValidationOperatorType.Equal;
            }
        }

        /// <summary>
        /// Reads a validation type. The file's none means the model's AnyValue and custom means
        /// Formula, and the inverse mapping in ToST_DataValidationType pairs them the same way.
        /// </summary>
        public static DataValidationType ToDataValidationType(this ST_DataValidationType dataValidationType)
        {
            switch (dataValidationType)
            {
                case ST_DataValidationType.none:
                    return DataValidationType.AnyValue;
                case ST_DataValidationType.date:
                    return DataValidationType.Date;
                case ST_DataValidationType.@decimal:
                    return DataValidationType.Decimal;
                case ST_DataValidationType.custom:
                    return DataValidationType.Formula;
                case ST_DataValidationType.list:
                    return DataValidationType.List;
                case ST_DataValidationType.textLength:
                    return DataValidationType.TextLength;
                case ST_DataValidationType.time:
                    return DataValidationType.Time;
                case ST_DataValidationType.whole:
                    return DataValidationType.WholeNumber;
                default:
                    return DataValidationType.AnyValue;
            }
        }

        /// <summary>
        /// A missing attribute (null) becomes Default, and a present value goes through the bool
        /// overload below.
        /// </summary>
        public static ExcelDefaultableBoolean ToExcelDefaultableBoolean(this bool? value)
        {
            return value == null ? ExcelDefaultableBoolean.Default : value.Value.ToExcelDefaultableBoolean();
        }

        public static ExcelDefaultableBoolean ToExcelDefaultableBoolean(this bool value)
        {
            // Only two outcomes are possible, so this overload never produces Default.
            return value == false ? ExcelDefaultableBoolean.False : ExcelDefaultableBoolean.True;
        }

        /// <summary>
        /// Lifts the pattern conversion to nullables, so a missing pattern stays null instead of
        /// turning into None.
        /// </summary>
        public static FillPatternStyle? ToFillPatternStyle(this ST_PatternType? patternType)
        {
            return patternType == null ? (FillPatternStyle?)null : patternType.Value.ToFillPatternStyle();
        }

        /// <summary>
        /// Reads a fill pattern. The two finest gray patterns map from gray12_5Percentage to
        /// Gray12percent and from gray6_25Percentage to Gray6percent, and anything unrecognized
        /// becomes None.
        /// </summary>
        public static FillPatternStyle ToFillPatternStyle(this ST_PatternType patternType)
        {
            switch (patternType)
            {
                case ST_PatternType.none:
                    return FillPatternStyle.None;
                case ST_PatternType.solid:
                    return FillPatternStyle.Solid;
                case ST_PatternType.gray50PercentGray:
                    return FillPatternStyle.Gray50percent;
                case ST_PatternType.gray75PercentGray:
                    return FillPatternStyle.Gray75percent;
                case ST_PatternType.gray25PercentGray:
                    return FillPatternStyle.Gray25percent;
                case ST_PatternType.horizontalStripe:
                    return FillPatternStyle.HorizontalStripe;
                case ST_PatternType.verticalStripe:
                    return FillPatternStyle.VerticalStripe;
                case ST_PatternType.reverseDiagonalStripe:
                    return FillPatternStyle.ReverseDiagonalStripe;
                case ST_PatternType.diagonalStripe:
                    return FillPatternStyle.DiagonalStripe;
                case ST_PatternType.diagonalCrosshatch:
                    return FillPatternStyle.DiagonalCrosshatch;
                case ST_PatternType.thickDiagonalCrosshatch:
                    return FillPatternStyle.ThickDiagonalCrosshatch;
                case ST_PatternType.thinHorizontalStripe:
                    return FillPatternStyle.ThinHorizontalStripe;
                case ST_PatternType.thinVerticalStripe:
                    return FillPatternStyle.ThinVerticalStripe;
                case ST_PatternType.thinReverseDiagonalStripe:
                    return FillPatternStyle.ThinReverseDiagonalStripe;
                case ST_PatternType.thinDiagonalStripe:
                    return FillPatternStyle.ThinDiagonalStripe;
                case ST_PatternType.thinHorizontalCrosshatch:
                    return FillPatternStyle.ThinHorizontalCrosshatch;
                case ST_PatternType.thinDiagonalCrosshatch:
                    return FillPatternStyle.ThinDiagonalCrosshatch;
                case ST_PatternType.gray12_5Percentage:
                    return FillPatternStyle.Gray12percent;
                case ST_PatternType.gray6_25Percentage:
                    return FillPatternStyle.Gray6percent;
                default:
                    return FillPatternStyle.None;
            }
        }

        /// <summary>
        /// Reads superscript or subscript from a run's vertical alignment. Baseline and unknown
        /// values both give None, never Default.
        /// </summary>
        public static FontSuperscriptSubscriptStyle ToFontSuperscriptSubscriptStyle(this ST_VerticalAlignRun verticalAlignRun)
        {
            switch (verticalAlignRun)
            {
                case ST_VerticalAlignRun.baseline:
                    return FontSuperscriptSubscriptStyle.None;
                case ST_VerticalAlignRun.superscript:
                    return FontSuperscriptSubscriptStyle.Superscript;
                case ST_VerticalAlignRun.subscript:
                    return FontSuperscriptSubscriptStyle.Subscript;
                default:
                    return FontSuperscriptSubscriptStyle.None;
            }
        }

        /// <summary>
        /// Reads a cell font underline and keeps the accounting variants. Unknown values become
        /// None.
        /// </summary>
        public static FontUnderlineStyle ToFontUnderlineStyle(this ST_UnderlineValues underlineValues)
        {
            switch (underlineValues)
            {
                case ST_UnderlineValues.none:
                    return FontUnderlineStyle.None;
                case ST_UnderlineValues.single:
                    return FontUnderlineStyle.Single;
                case ST_UnderlineValues.@double:
                    return FontUnderlineStyle.Double;
                case ST_UnderlineValues.singleAccounting:
                    return FontUnderlineStyle.SingleAccounting;
                case ST_UnderlineValues.doubleAccounting:
                    return FontUnderlineStyle.DoubleAccounting;
                default:
                    return FontUnderlineStyle.None;
            }
        }

        /// <summary>
        /// Reads an underline on DrawingML text, where only none, sng and dbl are handled. Any
        /// other underline kind becomes Single rather than None, so text carrying another kind of
        /// underline still reads as underlined.
        /// </summary>
        public static FontUnderlineStyle ToFontUnderlineStyle(this ST_TextUnderlineType textUnderlineType)
        {
            switch (textUnderlineType)
            {
                case ST_TextUnderlineType.none:
                    return FontUnderlineStyle.None;
                case ST_TextUnderlineType.sng:
                    return FontUnderlineStyle.Single;
                case ST_TextUnderlineType.dbl:
                    return FontUnderlineStyle.Double;
                default:
                    return FontUnderlineStyle.Single;
            }
        }

        /// <summary>
        /// A missing alignment attribute (null) maps to Default. ToST_HorizontalAlignment writes
        /// Default back as null, so the pair round-trips.
        /// </summary>
        public static HorizontalCellAlignment ToHorizontalCellAlignment(this ST_HorizontalAlignment? horizontalAlignment)
        {
            return horizontalAlignment == null 
                ? HorizontalCellAlignment.Default
                : horizontalAlignment.Value.ToHorizontalCellAlignment();
        }

        /// <summary>
        /// Reads a cell's horizontal alignment. The file's centerContinuous is the model's
        /// CenterAcrossSelection, and unknown values become General.
        /// </summary>
        public static HorizontalCellAlignment ToHorizontalCellAlignment(this ST_HorizontalAlignment horizontalAlignment)
        {
            switch (horizontalAlignment)
            {
                case ST_HorizontalAlignment.general:
                    return HorizontalCellAlignment.General;
                case ST_HorizontalAlignment.left:
                    return HorizontalCellAlignment.Left;
                case ST_HorizontalAlignment.center:
                    return HorizontalCellAlignment.Center;
                case ST_HorizontalAlignment.right:
                    return HorizontalCellAlignment.Right;
                case ST_HorizontalAlignment.fill:
                    return HorizontalCellAlignment.Fill;
                case ST_HorizontalAlignment.justify:
                    return HorizontalCellAlignment.Justify;
                case ST_HorizontalAlignment.centerContinuous:
                    return HorizontalCellAlignment.CenterAcrossSelection;
                case ST_HorizontalAlignment.distributed:
                    return HorizontalCellAlignment.Distributed;
                default:
                    return HorizontalCellAlignment.General;
            }
        }

        /// <summary>
        /// Reads DrawingML paragraph alignment from its short codes. Unknown codes become Left, the
        /// same fallback ToST_TextAlignType uses in the other direction.
        /// </summary>
        public static HorizontalTextAlignment ToHorizontalTextAlignment(this ST_TextAlignType textAlignType)
        {
            switch (textAlignType)
            {
                case ST_TextAlignType.ctr:
                    return HorizontalTextAlignment.Center;
                case ST_TextAlignType.just:
                    return HorizontalTextAlignment.Justified;
                case ST_TextAlignType.justLow:
                    return HorizontalTextAlignment.JustifiedLow;
                case ST_TextAlignType.l:
                    return HorizontalTextAlignment.Left;
                case ST_TextAlignType.r:
                    return HorizontalTextAlignment.Right;
                case ST_TextAlignType.thaiDist:
                    return HorizontalTextAlignment.ThaiDistributed;
                case ST_TextAlignType.dist:
                    return HorizontalTextAlignment.Distributed;
                default:
                    return HorizontalTextAlignment.Left;
            }
        }

        /// <summary>
        /// Reads a pane location. Unknown values become TopLeft.
        /// </summary>
        public static PaneLocation ToPaneLocation(this ST_Pane pane)
        {
            switch (pane)
            {
                case ST_Pane.topLeft:
                    return PaneLocation.TopLeft;
                case ST_Pane.topRight:
                    return PaneLocation.TopRight;
                case ST_Pane.bottomLeft:
                    return PaneLocation.BottomLeft;
                case ST_Pane.bottomRight:
                    return PaneLocation.BottomRight;
                default:
                    return PaneLocation.TopLeft;
            }
        }

        /// <summary>
        /// Reads object display. The file's none means HideAll, and unknown values show all
        /// objects.
        /// </summary>
        public static ObjectDisplayStyle ToObjectDisplayStyle(this ST_Objects objects)
        {
            switch (objects)
            {
                case ST_Objects.none:
                    return ObjectDisplayStyle.HideAll;
                case ST_Objects.all:
                    return ObjectDisplayStyle.ShowAll;
                case ST_Objects.placeholders:
                    return ObjectDisplayStyle.ShowPlaceholders;
                default:
                    return ObjectDisplayStyle.ShowAll;
            }
        }

        /// <summary>
        /// Reads page orientation. The file's default value and any unknown value both become
        /// Orientation.Default.
        /// </summary>
        public static Orientation ToOrientation(this ST_Orientation orientation)
        {
            switch (orientation)
            {
                case ST_Orientation.@default:
                    return Orientation.Default;
                case ST_Orientation.landscape:
                    return Orientation.Landscape;
                case ST_Orientation.portrait:
                    return Orientation.Portrait;
                default:
                    return Orientation.Default;
            }
        }

        /// <summary>
        /// Reads page order. Anything other than downThenOver becomes OverThenDown.
        /// </summary>
        public static PageOrder ToPageOrder(this ST_PageOrder pageOrder)
        {
            switch (pageOrder)
            {
                case ST_PageOrder.downThenOver:
                    return PageOrder.DownThenOver;
                case ST_PageOrder.overThenDown:
                    return PageOrder.OverThenDown;
                default:
                    return PageOrder.OverThenDown;
            }
        }

        /// <summary>
        /// Reads how cell errors print. The file's blank is the model's DontPrint and NA is
        /// PrintAsNA, and unknown values print as displayed.
        /// </summary>
        public static PrintErrors ToPrintErrors(this ST_PrintError printError)
        {
            switch (printError)
            {
                case ST_PrintError.blank:
                    return PrintErrors.DontPrint;
                case ST_PrintError.dash:
                    return PrintErrors.PrintAsDashes;
                case ST_PrintError.displayed:
                    return PrintErrors.PrintAsDisplayed;
                case ST_PrintError.NA:
                    return PrintErrors.PrintAsNA;
                default:
                    return PrintErrors.PrintAsDisplayed;
            }
        }
        
        /// <summary>
        /// Reads how cell comments print. Unknown values become DontPrint.
        /// </summary>
        public static PrintNotes ToPrintNotes(this ST_CellComments cellComments)
        {
            switch (cellComments)
            {
                case ST_CellComments.none:
                    return PrintNotes.DontPrint;
                case ST_CellComments.asDisplayed:
                    return PrintNotes.PrintAsDisplayed;
                case ST_CellComments.atEnd:
                    return PrintNotes.PrintAtEndOfSheet;
                default:
                    return PrintNotes.DontPrint;
            }
        }

        /// <summary>
        /// Reads a drawing anchor's edit mode. absolute stays fixed, twoCell moves and sizes with
        /// cells, oneCell only moves with them, and unknown values are treated as absolute.
        /// </summary>
        public static ShapePositioningMode ToShapePositioningMode(this ST_EditAs editAs)
        {
            switch (editAs)
            {
                case ST_EditAs.absolute:
                    return ShapePositioningMode.DontMoveOrSizeWithCells;
                case ST_EditAs.twoCell:
                    return ShapePositioningMode.MoveAndSizeWithCells;
                case ST_EditAs.oneCell:
                    return ShapePositioningMode.MoveWithCells;
                default:
                    return ShapePositioningMode.DontMoveOrSizeWithCells;
            }
        }

        /// <summary>
        /// Writes a border line style. Default has no counterpart in the file, so it is written as
        /// none together with None.
        /// </summary>
        public static ST_BorderStyle ToST_BorderStyle(this CellBorderLineStyle cellBorderLineStyle)
        {
            switch (cellBorderLineStyle)
            {
                case CellBorderLineStyle.DashDot:
                    return ST_BorderStyle.dashDot;
                case CellBorderLineStyle.DashDotDot:
                    return ST_BorderStyle.dashDotDot;
                case CellBorderLineStyle.Dashed:
                    return ST_BorderStyle.dashed;
                case CellBorderLineStyle.Dotted:
                    return ST_BorderStyle.dotted;
                case CellBorderLineStyle.Double:
                    return ST_BorderStyle.@double;
                case CellBorderLineStyle.Hair:
                    return ST_BorderStyle.hair;
                case CellBorderLineStyle.Medium:
                    return ST_BorderStyle.medium;
                case CellBorderLineStyle.MediumDashDot:
                    return ST_BorderStyle.mediumDashDot;
                case CellBorderLineStyle.MediumDashDotDot:
                    return ST_BorderStyle.mediumDashDotDot;
                case CellBorderLineStyle.MediumDashed:
                    return ST_BorderStyle.mediumDashed;
                case CellBorderLineStyle.Default:
                case CellBorderLineStyle.None:
                    return ST_BorderStyle.none;
                case CellBorderLineStyle.SlantedDashDot:
                    return ST_BorderStyle.slantDashDot;
                case CellBorderLineStyle.Thick:
                    return ST_BorderStyle.thick;
                case CellBorderLineStyle.Thin:
                    return ST_BorderStyle.thin;
                default:
                    return ST_BorderStyle.none;
            }
        }

        /// <summary>
        /// Writes a validation error style. Unknown values become information.
        /// </summary>
        public static ST_DataValidationErrorStyle ToST_DataValidationErrorStyle(this DataValidationErrorStyle dataValidationErrorStyle)
        {
            switch (dataValidationErrorStyle)
            {
                case DataValidationErrorStyle.Information:
                    return ST_DataValidationErrorStyle.information;
                case DataValidationErrorStyle.Stop:
                    return ST_DataValidationErrorStyle.stop;
                case DataValidationErrorStyle.Warning:
                    return ST_DataValidationErrorStyle.warning;
                default:
                    return ST_DataValidationErrorStyle.information;
            }
        }

        /// <summary>
        /// Writes a validation operator. Unknown values become equal.
        /// </summary>
        public static ST_DataValidationOperator ToST_DataValidationOperator(this DataValidationOperatorType dataValidationOperatorType)
        {
            switch (dataValidationOperatorType)
            {
                case DataValidationOperatorType.Between:
                    return ST_DataValidationOperator.between;
                case DataValidationOperatorType.Equal:
                    return ST_DataValidationOperator.equal;
                case DataValidationOperatorType.GreaterThan:
                    return ST_DataValidationOperator.greaterThan;
                case DataValidationOperatorType.GreaterThanOrEqual:
                    return ST_DataValidationOperator.greaterThanOrEqual;
                case DataValidationOperatorType.LessThan:
                    return ST_DataValidationOperator.lessThan;
                case DataValidationOperatorType.LessThanOrEqual:
                    return ST_DataValidationOperator.lessThanOrEqual;
                case DataValidationOperatorType.NotBetween:
                    return ST_DataValidationOperator.notBetween;
                case DataValidationOperatorType.NotEqual:
                    return ST_DataValidationOperator.notEqual;
                default:
                    return ST_DataValidationOperator.equal;
            }
        }

        /// <summary>
        /// Writes a validation type, the inverse of ToDataValidationType. AnyValue is written as
        /// none and Formula as custom.
        /// </summary>
        public static ST_DataValidationType ToST_DataValidationType(this DataValidationType dataValidationType)
        {
            switch (dataValidationType)
            {
                case DataValidationType.AnyValue:
                    return ST_DataValidationType.none;
                case DataValidationType.Date:
                    return ST_DataValidationType.date;
                case DataValidationType.Decimal:
                    return ST_DataValidationType.@decimal;
                case DataValidationType.Formula:
                    return ST_DataValidationType.custom;
                case DataValidationType.List:
                    return ST_DataValidationType.list;
                case DataValidationType.TextLength:
                    return ST_DataValidationType.textLength;
                case DataValidationType.Time:
                    return ST_DataValidationType.time;
                case DataValidationType.WholeNumber:
                    return ST_DataValidationType.whole;
                default:
                    return ST_DataValidationType.none;
            }
        }

        /// <summary>
        /// Writes the calculation mode. Unknown values become auto.
        /// </summary>
        public static ST_CalcMode ToST_CalcMode(this CalculationMode calculationMode)
        {
            switch (calculationMode)
            {
                case CalculationMode.Automatic:
                    return ST_CalcMode.auto;
                case CalculationMode.AutomaticExceptForDataTables:
                    return ST_CalcMode.autoNoTable;
                case CalculationMode.Manual:
                    return ST_CalcMode.manual;
                default:
                    return ST_CalcMode.auto;
            }
        }

        /// <summary>
        /// Writes a calendar type by name. Unknown values become none.
        /// </summary>
        public static ST_CalendarType ToST_CalendarType(this CalendarType calendarType)
        {
            switch (calendarType)
            {
                case CalendarType.Gregorian:
                    return ST_CalendarType.gregorian;
                case CalendarType.GregorianArabic:
                    return ST_CalendarType.gregorianArabic;
                case CalendarType.GregorianMeFrench:
                    return ST_CalendarType.gregorianMeFrench;
                case CalendarType.GregorianUs:
                    return ST_CalendarType.gregorianUs;
                case CalendarType.GregorianXlitEnglish:
                    return ST_CalendarType.gregorianXlitEnglish;
                case CalendarType.GregorianXlitFrench:
                    return ST_CalendarType.gregorianXlitFrench;
                case CalendarType.Hebrew:
                    return ST_CalendarType.hebrew;
                case CalendarType.Hijri:
                    return ST_CalendarType.hijri;
                case CalendarType.Japan:
                    return ST_CalendarType.japan;
                case CalendarType.Korea:
                    return ST_CalendarType.korea;
                case CalendarType.None:
                    return ST_CalendarType.none;
                case CalendarType.Saka:
                    return ST_CalendarType.saka;
                case CalendarType.Taiwan:
                    return ST_CalendarType.taiwan;
                case CalendarType.Thai:
                    return ST_CalendarType.thai; 
                default:
                    return ST_CalendarType.none;

            }
            
        }

        /// <summary>
        /// Writes how comments print. Unknown values become none.
        /// </summary>
        public static ST_CellComments ToST_CellComments(this PrintNotes printNotes)
        {
            switch (printNotes)
            {
                case PrintNotes.DontPrint:
                    return ST_CellComments.none;
                case PrintNotes.PrintAsDisplayed:
                    return ST_CellComments.asDisplayed;
                case PrintNotes.PrintAtEndOfSheet:
                    return ST_CellComments.atEnd;
                default:
                    return ST_CellComments.none;
            }
        }

        /// <summary>
        /// Writes a drawing anchor's edit mode, the inverse of ToShapePositioningMode. Unknown
        /// values become absolute.
        /// </summary>
        public static ST_EditAs ToST_EditAs(this ShapePositioningMode shapePositioningMode)
        {
            switch (shapePositioningMode)
            {
                case ShapePositioningMode.DontMoveOrSizeWithCells:
                    return ST_EditAs.absolute;
                case ShapePositioningMode.MoveAndSizeWithCells:
                    return ST_EditAs.twoCell;
                case ShapePositioningMode.MoveWithCells:
                    return ST_EditAs.oneCell;
                default:
                    return ST_EditAs.absolute;
            }
        }

        /// <summary>
        /// Writes a cell's horizontal alignment. Default returns null so the attribute can be left
        /// out, while an unrecognized value is written as general rather than left out.
        /// </summary>
        public static ST_HorizontalAlignment? ToST_HorizontalAlignment(this HorizontalCellAlignment horizontalCellAlignment)
        {
            switch (horizontalCellAlignment)
            {
                case HorizontalCellAlignment.Default:
                    return null;
                case HorizontalCellAlignment.General:
                    return ST_HorizontalAlignment.general;
                case HorizontalCellAlignment.Left:
                    return ST_HorizontalAlignment.left;
                case HorizontalCellAlignment.Center:
                    return ST_HorizontalAlignment.center;
                case HorizontalCellAlignment.Right:
                    return ST_HorizontalAlignment.right;
                case HorizontalCellAlignment.Fill:
                    return ST_HorizontalAlignment.fill;
                case HorizontalCellAlignment.Justify:
                    return ST_HorizontalAlignment.justify;
                case HorizontalCellAlignment.CenterAcrossSelection:
                    return ST_HorizontalAlignment.centerContinuous;
                case HorizontalCellAlignment.Distributed:
                    return ST_HorizontalAlignment.distributed;
                default:
                    return ST_HorizontalAlignment.general;
            }
        }

        /// <summary>
        /// Writes object display. Unknown values become all.
        /// </summary>
        public static ST_Objects ToST_Objects(this ObjectDisplayStyle objectDisplayStyle)
        {
            switch (objectDisplayStyle)
            {
                case ObjectDisplayStyle.HideAll:
                    return ST_Objects.none;
                case ObjectDisplayStyle.ShowAll:
                    return ST_Objects.all;
                case ObjectDisplayStyle.ShowPlaceholders:
                    return ST_Objects.placeholders;
                default:
                    return ST_Objects.all;
            }
        }

        /// <summary>
        /// Writes page orientation. Unknown values become the file's default value.
        /// </summary>
        public static ST_Orientation ToST_Orientation(this Orientation orientation)
        {
            switch (orientation)
            {
                case Orientation.Default:
                    return ST_Orientation.@default;
                case Orientation.Landscape:
                    return ST_Orientation.landscape;
                case Orientation.Portrait:
                    return ST_Orientation.portrait;
                default:
                    return ST_Orientation.@default;
            }
        }

        /// <summary>
        /// Writes page order. Unknown values become overThenDown.
        /// </summary>
        public static ST_PageOrder ToST_PageOrder(this PageOrder pageOrder)
        {
            switch (pageOrder)
            {
                case PageOrder.DownThenOver:
                    return ST_PageOrder.downThenOver;
                case PageOrder.OverThenDown:
                    return ST_PageOrder.overThenDown;
                default:
                    return ST_PageOrder.overThenDown;
            }
        }

        /// <summary>
        /// Writes a pane location. Unknown values become topLeft.
        /// </summary>
        public static ST_Pane ToST_Pane(this PaneLocation paneLocation)
        {
            switch (paneLocation)
            {
                case PaneLocation.TopLeft:
                    return ST_Pane.topLeft;
                case PaneLocation.TopRight:
                    return ST_Pane.topRight;
                case PaneLocation.BottomLeft:
                    return ST_Pane.bottomLeft;
                case PaneLocation.BottomRight:
                    return ST_Pane.bottomRight;
                default:
                    return ST_Pane.topLeft;
            }
        }

        /// <summary>
        /// Nullable form: a null pattern stays null, so no pattern element is implied.
        /// </summary>
        public static ST_PatternType? ToST_PatternType(this FillPatternStyle? fillPatternStyle)
        {
            return fillPatternStyle == null ? (ST_PatternType?)null : fillPatternStyle.Value.ToST_PatternType();
        }

        /// <summary>
        /// Writes a fill pattern, the exact inverse of ToFillPatternStyle for every listed value.
        /// Unknown values become none.
        /// </summary>
        public static ST_PatternType ToST_PatternType(this FillPatternStyle fillPatternStyle)
        {
            switch (fillPatternStyle)
            {
                case FillPatternStyle.None:
                    return ST_PatternType.none;
                case FillPatternStyle.Solid:
                    return ST_PatternType.solid;
                case FillPatternStyle.Gray50percent:
                    return ST_PatternType.gray50PercentGray;
                case FillPatternStyle.Gray75percent:
                    return ST_PatternType.gray75PercentGray;
                case FillPatternStyle.Gray25percent:
                    return ST_PatternType.gray25PercentGray;
                case FillPatternStyle.HorizontalStripe:
                    return ST_PatternType.horizontalStripe;
                case FillPatternStyle.VerticalStripe:
                    return ST_PatternType.verticalStripe;
                case FillPatternStyle.ReverseDiagonalStripe:
                    return ST_PatternType.reverseDiagonalStripe;
                case FillPatternStyle.DiagonalStripe:
                    return ST_PatternType.diagonalStripe;
                case FillPatternStyle.DiagonalCrosshatch:
                    return ST_PatternType.diagonalCrosshatch;
                case FillPatternStyle.ThickDiagonalCrosshatch:
                    return ST_PatternType.thickDiagonalCrosshatch;
                case FillPatternStyle.ThinHorizontalStripe:
                    return ST_PatternType.thinHorizontalStripe;
                case FillPatternStyle.ThinVerticalStripe:
                    return ST_PatternType.thinVerticalStripe;
                case FillPatternStyle.ThinReverseDiagonalStripe:
                    return ST_PatternType.thinReverseDiagonalStripe;
                case FillPatternStyle.ThinDiagonalStripe:
                    return ST_PatternType.thinDiagonalStripe;
                case FillPatternStyle.ThinHorizontalCrosshatch:
                    return ST_PatternType.thinHorizontalCrosshatch;
                case FillPatternStyle.ThinDiagonalCrosshatch:
                    return ST_PatternType.thinDiagonalCrosshatch;
                case FillPatternStyle.Gray12percent:
                    return ST_PatternType.gray12_5Percentage;
                case FillPatternStyle.Gray6percent:
                    return ST_PatternType.gray6_25Percentage;
                default:
                    return ST_PatternType.none;
            }
        }

        /// <summary>
        /// Writes how errors print. DontPrint is written as blank, and unknown values as displayed.
        /// </summary>
        public static ST_PrintError ToST_PrintError(this PrintErrors printErrors)
        {
            switch (printErrors)
            {
                case PrintErrors.DontPrint:
                    return ST_PrintError.blank;
                case PrintErrors.PrintAsDashes:
                    return ST_PrintError.dash;
                case PrintErrors.PrintAsDisplayed:
                    return ST_PrintError.displayed;
                case PrintErrors.PrintAsNA:
                    return ST_PrintError.NA;
                default:
                    return ST_PrintError.displayed;
            }
        }

        /// <summary>
        /// Writes the reference mode. Unknown values become A1.
        /// </summary>
        public static ST_RefMode ToST_RefMode(this CellReferenceMode cellReferenceMode)
        {
            switch (cellReferenceMode)
            {
                case CellReferenceMode.A1:
                    return ST_RefMode.A1;
                case CellReferenceMode.R1C1:
                    return ST_RefMode.R1C1;
                default:
                    return ST_RefMode.A1;
            }
        }

        /// <summary>
        /// Writes a theme color slot. The dark and light slots use dk1, dk2, lt1 and lt2, never tx
        /// or bg, so a color read as tx1 is written back as dk1. Unknown values become accent1.
        /// </summary>
        public static ST_SchemeColorVal ToST_SchemeColorVal(this WorkbookThemeColorType workbookThemeColorType)
        {
            switch (workbookThemeColorType)
            {
                case WorkbookThemeColorType.Accent1:
                    return ST_SchemeColorVal.accent1;
                case WorkbookThemeColorType.Accent2:
                    return ST_SchemeColorVal.accent2;
                case WorkbookThemeColorType.Accent3:
                    return ST_SchemeColorVal.accent3;
                case WorkbookThemeColorType.Accent4:
                    return ST_SchemeColorVal.accent4;
                case WorkbookThemeColorType.Accent5:
                    return ST_SchemeColorVal.accent5;
                case WorkbookThemeColorType.Accent6:
                    return ST_SchemeColorVal.accent6;
                case WorkbookThemeColorType.Dark1:
                    return ST_SchemeColorVal.dk1;
                case WorkbookThemeColorType.Dark2:
                    return ST_SchemeColorVal.dk2;
                case WorkbookThemeColorType.FollowedHyperlink:
                    return ST_SchemeColorVal.folHlink;
                case WorkbookThemeColorType.Hyperlink:
                    return ST_SchemeColorVal.hlink;
                case WorkbookThemeColorType.Light1:
                    return ST_SchemeColorVal.lt1;
                case WorkbookThemeColorType.Light2:
                    return ST_SchemeColorVal.lt2;
                default:
                    return ST_SchemeColorVal.accent1;
            }
        }

        /// <summary>
        /// Writes sheet visibility. StrongHidden is written as veryHidden, and unknown values as
        /// visible.
        /// </summary>
        public static ST_SheetState ToST_SheetState(this WorksheetVisibility worksheetVisibility)
        {
            switch (worksheetVisibility)
            {
                case WorksheetVisibility.Hidden:
                    return ST_SheetState.hidden;
                case WorksheetVisibility.StrongHidden:
                    return ST_SheetState.veryHidden;
                case WorksheetVisibility.Visible:
                    return ST_SheetState.visible;
                default:
                    return ST_SheetState.visible;
            }
        }

        /// <summary>
        /// Writes the sheet view type. Unknown values become normal.
        /// </summary>
        public static ST_SheetViewType ToST_SheetViewType(this WorksheetView worksheetView)
        {
            switch (worksheetView)
            {
                case WorksheetView.Normal:
                    return ST_SheetViewType.normal;
                case WorksheetView.PageBreakPreview:
                    return ST_SheetViewType.pageBreakPreview;
                case WorksheetView.PageLayout:
                    return ST_SheetViewType.pageLayout;
                default:
                    return ST_SheetViewType.normal;
            }
        }

        /// <summary>
        /// Writes a sort method. Default and unknown values are both written as none.
        /// </summary>
        public static ST_SortMethod ToST_SortMethod(this SortMethod sortMethod)
        {
            switch (sortMethod)
            {
                case SortMethod.Default:
                    return ST_SortMethod.none;
                case SortMethod.PinYin:
                    return ST_SortMethod.pinYin;
                case SortMethod.Stroke:
                    return ST_SortMethod.stroke;
                default:
                    return ST_SortMethod.none;
            }
        }

        /// <summary>
        /// Finds the named system color whose current value equals the given color. Colors that
        /// Utilities.ColorIsSystem rejects return null at once, as do colors that match no entry.
        /// </summary>
        public static ST_SystemColorVal? ToST_SystemColorVal(this Color value)
        {
            if (!Utilities.ColorIsSystem(value))
                return null;

            // The comparisons run in a fixed order and the first match wins, so if two system
            // entries currently share one color value, the earlier name in this chain is the one
            // written.
            if (value.Equals(SystemColorsInternal.ActiveBorderColor))
                return ST_SystemColorVal.activeBorder;
            else if (value.Equals(SystemColorsInternal.ActiveCaptionColor))
                return ST_SystemColorVal.activeCaption;
            else if (value.Equals(SystemColorsInternal.AppWorkspaceColor))
                return ST_SystemColorVal.appWorkspace;
            else if (value.Equals(SystemColorsInternal.DesktopColor))
                return ST_SystemColorVal.desktop;
            else if (value.Equals(SystemColorsInternal.ButtonFaceColor))
                return ST_SystemColorVal.btnFace;
            else if (value.Equals(SystemColorsInternal.ButtonHighlightColor))
                return ST_SystemColorVal.btnHighlight;
            else if (value.Equals(SystemColorsInternal.ControlTextColor))
                return ST_SystemColorVal.btnText;
            else if (value.Equals(SystemColorsInternal.ActiveCaptionTextColor))
                return ST_SystemColorVal.captionText;
            else if (value.Equals(SystemColorsInternal.ControlDarkColor))
                return ST_SystemColorVal.btnShadow;
            else if (value.Equals(SystemColorsInternal.GradientActiveCaptionColor))
                return ST_SystemColorVal.gradientActiveCaption;
            else if (value.Equals(SystemColorsInternal.GradientInactiveCaptionColor))
                return ST_SystemColorVal.gradientInactiveCaption;
            else if (value.Equals(SystemColorsInternal.GrayTextColor))
                return ST_SystemColorVal.grayText;
            else if (value.Equals(SystemColorsInternal.HighlightColor))
                return ST_SystemColorVal.highlight;
            else if (value.Equals(SystemColorsInternal.HighlightTextColor))
                return ST_SystemColorVal.highlightText;
            else if (value.Equals(SystemColorsInternal.HotTrackColor))
                return ST_SystemColorVal.hotLight;
            else if (value.Equals(SystemColorsInternal.InactiveBorderColor))
                return ST_SystemColorVal.inactiveBorder;
            else if (value.Equals(SystemColorsInternal.InactiveCaptionTextColor))
                return ST_SystemColorVal.inactiveCaptionText;
            else if (value.Equals(SystemColorsInternal.InfoColor))
                return ST_SystemColorVal.infoBk;
            else if (value.Equals(SystemColorsInternal.ControlLightColor))
                return ST_SystemColorVal._3dLight;
            else if (value.Equals(SystemColorsInternal.MenuColor))
                return ST_SystemColorVal.menu;
            else if (value.Equals(SystemColorsInternal.MenuBarColor))
                return ST_SystemColorVal.menuBar;
            else if (value.Equals(SystemColorsInternal.MenuHighlightColor))
                return ST_SystemColorVal.menuHighlight;
            else if (value.Equals(SystemColorsInternal.MenuTextColor))
                return ST_SystemColorVal.menuText;
            else if (value.Equals(SystemColorsInternal.ScrollBarColor))
                return ST_SystemColorVal.scrollBar;
            else if (value.Equals(SystemColorsInternal.WindowColor))
                return ST_SystemColorVal.window;
            else if (value.Equals(SystemColorsInternal.WindowFrameColor))
                return ST_SystemColorVal.windowFrame;
            else if (value.Equals(SystemColorsInternal.WindowTextColor))
                return ST_SystemColorVal.windowText;
            else
                return null;
        }
        /// <summary>
        /// Converts through byte, which relies on both enumerations declaring the same numeric
        /// value for each area; an area with no matching value gives an ST_TableStyleType that
        /// matches no declared member.
        /// </summary>
        public static ST_TableStyleType ToST_TableStyleType(this WorksheetTableStyleArea tableStyleArea)
        {
            return (ST_TableStyleType) (byte) tableStyleArea;
        }

        /// <summary>
        /// Writes paragraph alignment as DrawingML short codes. Unknown values become l.
        /// </summary>
        public static ST_TextAlignType ToST_TextAlignType(this HorizontalTextAlignment horizontalTextAlignment)
        {
            switch (horizontalTextAlignment)
            {
                case HorizontalTextAlignment.Center:
                    return ST_TextAlignType.ctr;
                case HorizontalTextAlignment.Justified:
                    return ST_TextAlignType.just;
                case HorizontalTextAlignment.JustifiedLow:
                    return ST_TextAlignType.justLow;
                case HorizontalTextAlignment.Left:
                    return ST_TextAlignType.l;
                case HorizontalTextAlignment.Right:
                    return ST_TextAlignType.r;
                case HorizontalTextAlignment.Distributed:
                    return ST_TextAlignType.dist;
                case HorizontalTextAlignment.ThaiDistributed:
                    return ST_TextAlignType.thaiDist;
                default:
                    return ST_TextAlignType.l;
            }
        }

        /// <summary>
        /// Writes vertical text anchoring. Only bottom, center and top are produced, and unknown
        /// values become b.
        /// </summary>
        public static ST_TextAnchoringType ToST_TextAnchoringType(this VerticalTextAlignment verticalTextAlignment)
        {
            switch (verticalTextAlignment)
            {
                case VerticalTextAlignment.Bottom:
                    return ST_TextAnchoringType.@b;
                case VerticalTextAlignment.Center:
                    return ST_TextAnchoringType.ctr;
                case VerticalTextAlignment.Top:
                    return ST_TextAnchoringType.t;
                default:
                    return ST_TextAnchoringType.@b;
            }
        }

        /// <summary>
        /// DrawingML text underline is written with three values only. The accounting styles fold
        /// into sng and dbl, so reading them back through ToFontUnderlineStyle gives plain Single
        /// or Double.
        /// </summary>
        public static ST_TextUnderlineType ToST_TextUnderlineType(this FontUnderlineStyle fontUnderlineStyle)
        {
            switch (fontUnderlineStyle)
            {
                case FontUnderlineStyle.Default:
                case FontUnderlineStyle.None:
                    return ST_TextUnderlineType.none;
                case FontUnderlineStyle.Single:
                case FontUnderlineStyle.SingleAccounting:
                    return ST_TextUnderlineType.sng;
                case FontUnderlineStyle.Double:
                case FontUnderlineStyle.DoubleAccounting:
                    return ST_TextUnderlineType.dbl;
                default:
                    return ST_TextUnderlineType.none;
            }
        }

        /// <summary>
        /// Writes a cell font underline and keeps the accounting variants. Default and None are
        /// both written as none.
        /// </summary>
        public static ST_UnderlineValues ToST_UnderlineValues(this FontUnderlineStyle fontUnderlineStyle)
        {
            switch (fontUnderlineStyle)
            {
                case FontUnderlineStyle.None:
                case FontUnderlineStyle.Default:
                    return ST_UnderlineValues.none;
                case FontUnderlineStyle.Single:
                    return ST_UnderlineValues.single;
                case FontUnderlineStyle.Double:
                    return ST_UnderlineValues.@double;
                case FontUnderlineStyle.SingleAccounting:
                    return ST_UnderlineValues.singleAccounting;
                case FontUnderlineStyle.DoubleAccounting:
                    return ST_UnderlineValues.doubleAccounting;
                default:
                    return ST_UnderlineValues.none;
            }
        }

        /// <summary>
        /// Writes a cell's vertical alignment. Default returns null so the attribute can be left
        /// out, while unknown values are written as bottom.
        /// </summary>
        public static ST_VerticalAlignment? ToST_VerticalAlignment(this VerticalCellAlignment verticalCellAlignment)
        {
            switch (verticalCellAlignment)
            {
                case VerticalCellAlignment.Default:
                    return null;
                case VerticalCellAlignment.Top:
                    return ST_VerticalAlignment.top;
                case VerticalCellAlignment.Center:
                    return ST_VerticalAlignment.center;
                case VerticalCellAlignment.Bottom:
                    return ST_VerticalAlignment.bottom;
                case VerticalCellAlignment.Justify:
                    return ST_VerticalAlignment.justify;
                case VerticalCellAlignment.Distributed:
                    return ST_VerticalAlignment.distributed;
                default:
                    return ST_VerticalAlignment.bottom;
            }
        }

        /// <summary>
        /// Writes a run's vertical alignment. Default, None and unknown values all become baseline.
        /// </summary>
        public static ST_VerticalAlignRun ToST_VerticalAlignRun(this FontSuperscriptSubscriptStyle fontSuperscriptSubscriptStyle)
        {
            switch (fontSuperscriptSubscriptStyle)
            {
                case FontSuperscriptSubscriptStyle.Default:
                case FontSuperscriptSubscriptStyle.None:
                    return ST_VerticalAlignRun.baseline;
                case FontSuperscriptSubscriptStyle.Superscript:
                    return ST_VerticalAlignRun.superscript;
                case FontSuperscriptSubscriptStyle.Subscript:
                    return ST_VerticalAlignRun.subscript;
                default:
                    return ST_VerticalAlignRun.baseline;
            }
        }

        /// <summary>
        /// Gives the color currently held for each named system color, the inverse of
        /// ToST_SystemColorVal. Names not listed return ColorsInternal.Empty.
        /// </summary>
        public static Color ToColor(this ST_SystemColorVal value)
        {
            switch (value)
            {
                case ST_SystemColorVal.activeBorder:
                    return SystemColorsInternal.ActiveBorderColor;
                case ST_SystemColorVal.activeCaption:
                    return SystemColorsInternal.ActiveCaptionColor;
                case ST_SystemColorVal.appWorkspace:
                    return SystemColorsInternal.AppWorkspaceColor;
                case ST_SystemColorVal.desktop:
                    return SystemColorsInternal.DesktopColor;
                case ST_SystemColorVal.btnFace:
                    return SystemColorsInternal.ButtonFaceColor;
                case ST_SystemColorVal.btnHighlight:
                    return SystemColorsInternal.ButtonHighlightColor;
                case ST_SystemColorVal.btnText:
                    return SystemColorsInternal.ControlTextColor;
                case ST_SystemColorVal.captionText:
                    return SystemColorsInternal.ActiveCaptionTextColor;
                case ST_SystemColorVal.btnShadow:
                    return SystemColorsInternal.ControlDarkColor;
                case ST_SystemColorVal.gradientActiveCaption:
                    return SystemColorsInternal.GradientActiveCaptionColor;
                case ST_SystemColorVal.gradientInactiveCaption:
                    return SystemColorsInternal.GradientInactiveCaptionColor;
                case ST_SystemColorVal.grayText:
                    return SystemColorsInternal.GrayTextColor;
                case ST_SystemColorVal.highlight:
                    return SystemColorsInternal.HighlightColor;
                case ST_SystemColorVal.highlightText:
                    return SystemColorsInternal.HighlightTextColor;
                case ST_SystemColorVal.hotLight:
                    return SystemColorsInternal.HotTrackColor;
                case ST_SystemColorVal.inactiveBorder:
                    return SystemColorsInternal.InactiveBorderColor;
                case ST_SystemColorVal.inactiveCaptionText:
                    return SystemColorsInternal.InactiveCaptionTextColor;
                case ST_SystemColorVal.infoBk:
                    return SystemColorsInternal.InfoColor;
                case ST_SystemColorVal._3dLight:
                    return SystemColorsInternal.ControlLightColor;
                case ST_SystemColorVal.menu:
                    return SystemColorsInternal.MenuColor;
                case ST_SystemColorVal.menuBar:
                    return SystemColorsInternal.MenuBarColor;
                case ST_SystemColorVal.menuHighlight:
                    return SystemColorsInternal.MenuHighlightColor;
                case ST_SystemColorVal.menuText:
                    return SystemColorsInternal.MenuTextColor;
                case ST_SystemColorVal.scrollBar:
                    return SystemColorsInternal.ScrollBarColor;
                case ST_SystemColorVal.window:
                    return SystemColorsInternal.WindowColor;
                case ST_SystemColorVal.windowFrame:
                    return SystemColorsInternal.WindowFrameColor;
                case ST_SystemColorVal.windowText:
                    return SystemColorsInternal.WindowTextColor;
                default:
                    return ColorsInternal.Empty;
            }
        }

        /// <summary>
        /// A missing vertical alignment (null) maps to Default, so it round-trips with
        /// ToST_VerticalAlignment.
        /// </summary>
        public static VerticalCellAlignment ToVerticalCellAlignment(this ST_VerticalAlignment? verticalAlignment)
        {
            return verticalAlignment == null ? VerticalCellAlignment.Default : verticalAlignment.Value.ToVerticalCellAlignment();
        }

        /// <summary>
        /// Reads a cell's vertical alignment. Unknown values become Bottom.
        /// </summary>
        public static VerticalCellAlignment ToVerticalCellAlignment(this ST_VerticalAlignment verticalAlignment)
        {
            switch (verticalAlignment)
            {
                case ST_VerticalAlignment.top:
                    return VerticalCellAlignment.Top;
	            case ST_VerticalAlignment.center:
	                return VerticalCellAlignment.Center;
	            case ST_VerticalAlignment.bottom:
	                return VerticalCellAlignment.Bottom;
	            case ST_VerticalAlignment.justify:
	                return VerticalCellAlignment.Justify;
	            case ST_VerticalAlignment.distributed:
	                return VerticalCellAlignment.Distributed;
                default:
                    return VerticalCellAlignment.Bottom;
            }
        }

        /// <summary>
        /// Reads DrawingML vertical anchoring. Five cases are mapped and three of them land on
        /// Bottom, so writing the value back through ToST_TextAnchoringType turns dist and just
        /// into b.
        /// </summary>
        public static VerticalTextAlignment ToVerticalTextAlignment(this ST_TextAnchoringType textAnchoringType)
        {
            switch (textAnchoringType)
            {
                case ST_TextAnchoringType.@b:
                    return VerticalTextAlignment.Bottom;
	            case ST_TextAnchoringType.ctr:
	                return VerticalTextAlignment.Center;
                case ST_TextAnchoringType.dist:    // for now treat this as Bottom
                    return VerticalTextAlignment.Bottom;
	            case ST_TextAnchoringType.just:    // for now treat this as Bottom
	                return VerticalTextAlignment.Bottom;
	            case ST_TextAnchoringType.t:
	                return VerticalTextAlignment.Top;
	            default:
                    return VerticalTextAlignment.Bottom;
            }
        }

        /// <summary>
        /// Dispatches through the color element's Accept to the matching Visit method on
        /// WorkbookColorInfoCreator, passing the workbook along so theme colors can be resolved
        /// when transforms require it.
        /// </summary>
        public static WorkbookColorInfo ToWorkbookColorInfo(this EG_ColorChoice colorChoice, Workbook workbook)
        {
            return colorChoice.Accept(WorkbookColorInfoCreator.Instance, workbook);
        }

        /// <summary>
        /// Same dispatch for fill properties. Only a solid fill produces a color; blip, group and
        /// no-fill properties give null.
        /// </summary>
        public static WorkbookColorInfo ToWorkbookColorInfo(this IEG_FillProperties fillProperties, Workbook workbook)
        {
            return fillProperties.Accept(WorkbookColorInfoCreator.Instance, workbook);
        }

        /// <summary>
        /// Reads a theme color slot. Both tx1 and dk1 give Dark1, tx2 and dk2 give Dark2, bg1 and
        /// lt1 give Light1, and bg2 and lt2 give Light2, so this mapping is many-to-one. Unknown
        /// values become Accent1.
        /// </summary>
        public static WorkbookThemeColorType ToWorkbookThemeColorType(this ST_SchemeColorVal schemeColorVal)
        {
            switch (schemeColorVal)
            {
                case ST_SchemeColorVal.accent1:
                    return WorkbookThemeColorType.Accent1;
                case ST_SchemeColorVal.accent2:
                    return WorkbookThemeColorType.Accent2;
                case ST_SchemeColorVal.accent3:
                    return WorkbookThemeColorType.Accent3;
                case ST_SchemeColorVal.accent4:
                    return WorkbookThemeColorType.Accent4;
                case ST_SchemeColorVal.accent5:
                    return WorkbookThemeColorType.Accent5;
                case ST_SchemeColorVal.accent6:
                    return WorkbookThemeColorType.Accent6;
                case ST_SchemeColorVal.tx1:
                    return WorkbookThemeColorType.Dark1;
                case ST_SchemeColorVal.tx2:
                    return WorkbookThemeColorType.Dark2;
                case ST_SchemeColorVal.dk1:
                    return WorkbookThemeColorType.Dark1;
                case ST_SchemeColorVal.dk2:
                    return WorkbookThemeColorType.Dark2;
                case ST_SchemeColorVal.folHlink:
                    return WorkbookThemeColorType.FollowedHyperlink;
                case ST_SchemeColorVal.hlink:
                    return WorkbookThemeColorType.Hyperlink;
                case ST_SchemeColorVal.bg1:
                    return WorkbookThemeColorType.Light1;
                case ST_SchemeColorVal.bg2:
                    return WorkbookThemeColorType.Light2;
                case ST_SchemeColorVal.lt1:
                    return WorkbookThemeColorType.Light1;
                case ST_SchemeColorVal.lt2:
                    return WorkbookThemeColorType.Light2;
                default:
                    return WorkbookThemeColorType.Accent1;
            }
        }

        /// <summary>
        /// Turns a drawing anchor marker into its cell address plus an offset inside that cell,
        /// expressed as a percentage of the cell's width and height.
        /// </summary>
        public static Tuple<WorksheetCellAddress, Point> ToWorksheetCellAndPosition(this CT_Marker marker, Worksheet worksheet)
        {
            // The column index is narrowed to short for the address constructor.
            var address = new WorksheetCellAddress(marker.Row, (short)marker.Col);

            var colWidth = worksheet.GetColumnWidthInTwips(marker.Col, true);
            var rowHeight = worksheet.GetRowHeightInTwips(marker.Row, true);

            // Both offsets are obtained with GetTwips, so each ratio below divides twips by twips.
            var taggedTwips = marker.ColOff.GetTwips();
            var taggedEMU = marker.RowOff.GetTwips();

            // For example, a column 1000 twips wide with a column offset of 250 twips gives X =
            // 25. A zero-width column or zero-height row gives 0 instead of dividing by zero, and
            // no clamping is applied, so an offset larger than the cell yields more than 100.
            var offset = new Point(colWidth == 0 ? 0 : (float)(taggedTwips * 100 / colWidth), (float)(rowHeight == 0 ? 0 : (float)(taggedEMU * 100 / rowHeight)));

            return Tuple.Create(address, offset);
        }

        /// <summary>
        /// Reads the sheet view type. The switch has no default branch, so values not listed reach
        /// the Normal return after it.
        /// </summary>
        public static WorksheetView ToWorksheetView(this ST_SheetViewType sheetViewType)
        {
	        switch (sheetViewType)
	        {
	            case ST_SheetViewType.normal:
	                return WorksheetView.Normal;
	            case ST_SheetViewType.pageBreakPreview:
	                return WorksheetView.PageBreakPreview;
	            case ST_SheetViewType.pageLayout:
	                return WorksheetView.PageLayout;
	        }

	        return WorksheetView.Normal;
        }

        /// <summary>
        /// Reads sheet visibility. veryHidden becomes StrongHidden, and unknown values become
        /// Visible.
        /// </summary>
        public static WorksheetVisibility ToWorksheetVisibility(this ST_SheetState visibility)
        {
            switch (visibility)
            {
                case ST_SheetState.hidden:
                    return WorksheetVisibility.Hidden;
                case ST_SheetState.veryHidden:
                    return WorksheetVisibility.StrongHidden;
                case ST_SheetState.visible:
                    return WorksheetVisibility.Visible;
                default:
                    return WorksheetVisibility.Visible;
            }
        }
        #endregion //Extension methods

        #region Private/Internal methods

        /// <summary>
        /// Turns a DrawingML preset color into a concrete color by reading the enum member's name
        /// as a CSS color name.
        /// </summary>
        internal static Color From_ST_PresetColorVal(ST_PresetColorVal value)
        {
            string colorName = value.ToString();
            // Preset names shorten dark, light and medium to dk, lt and med, so the prefix is
            // spelled out before parsing. For example, dkBlue becomes darkBlue and medSeaGreen
            // becomes mediumSeaGreen.
            if (colorName.StartsWith("dk"))
                colorName = "dark" + colorName.Substring(2);
            else if (colorName.StartsWith("lt"))
                colorName = "light" + colorName.Substring(2);
            else if (colorName.StartsWith("med"))
                colorName = "medium" + colorName.Substring(3);

            Color retVal = default(Color);
            
            // If the name is not a color CSSUtilities.TryParseColor recognizes, the result falls
            // back to opaque black.
            if (!Infragistics.Reveal.Documents.Core.CSS.CSSUtilities.TryParseColor(colorName, ref retVal))
                retVal = Color.FromArgb(255, 0, 0, 0);

            return retVal;
        }
        #endregion //Private/Internal methods

        #region Private/Internal class: ColorTransformsApplicator

        /// <summary>
        /// A stateless visitor that applies one DrawingML color transform to a color and returns
        /// the new color. ApplyColorTransforms folds a whole list through it, one transform after
        /// another. Transform values are divided by 100, so 50 means half. RGB channels use the 0
        /// to 255 range, while hue, saturation and luminance use the 0 to 240 scale of
        /// Utilities.ConvertRGBToHLS.
        /// </summary>
        private class ColorTransformsApplicator : IEG_ColorTransformVisitor<System.Windows.Media.Color, System.Windows.Media.Color>
        {
            #region Constructor

            /// <summary>
            /// The constructor is private so the shared Instance is the only object of this class.
            /// </summary>
            private ColorTransformsApplicator()
            {
            }

            #endregion //Constructor

            #region IEG_ColorTransformVisitor<Color,Color> Members

            /// <summary>
            /// Sets alpha to an absolute share of 255. A Value of 50 gives 127.5, which
            /// UpdateChannel rounds and clamps into 0 to 255.
            /// </summary>
            Color IEG_ColorTransformVisitor<Color, Color>.VisitColorTransform_Alpha(ColorTransform_Alpha value, Color color)
            {
                return UpdateChannel(color, ColorChannelRGB.A, () => (double)value.Value / 100.0 * 255.0);
            }

            /// <summary>
            /// Scales the current alpha. Convert.ToInt32 rounds half to even here before
            /// UpdateChannel clamps, so A = 255 with Value 50 gives 127.5, which becomes 128.
            /// </summary>
            Color IEG_ColorTransformVisitor<Color, Color>.VisitColorTransform_AlphaMod(ColorTransform_AlphaMod value, Color color)
            {
                return UpdateChannel(color, ColorChannelRGB.A, () =>
                    Convert.ToInt32((double)value.Value / 100.0 * color.A));
            }

            /// <summary>
            /// Adds an offset to alpha. The sum can go past 255 or below 0 and is clamped later;
            /// for example, A = 200 with Value 30 gives 200 + 76 = 276, which becomes 255.
            /// </summary>
            Color IEG_ColorTransformVisitor<Color, Color>.VisitColorTransform_AlphaOff(ColorTransform_AlphaOff value, Color color)
            {
                return UpdateChannel(color, ColorChannelRGB.A, () =>
                    color.A + Convert.ToInt32((((double)value.Value / 100.0) * 255.0)));
            }

            /// <summary>
            /// Sets blue to an absolute share of 255, in the same way as the alpha transform.
            /// </summary>
            Color IEG_ColorTransformVisitor<Color, Color>.VisitColorTransform_Blue(ColorTransform_Blue value, Color color)
            {
                return UpdateChannel(color, ColorChannelRGB.B, () => (double)value.Value / 100.0 * 255.0);
            }

            /// <summary>
            /// Scales the current blue value by Value divided by 100.
            /// </summary>
            Color IEG_ColorTransformVisitor<Color, Color>.VisitColorTransform_BlueMod(ColorTransform_BlueMod value, Color color)
            {
                return UpdateChannel(color, ColorChannelRGB.B, () =>
                    Convert.ToInt32((double)value.Value / 100.0 * color.B));
            }

            /// <summary>
            /// Adds an offset to blue. The result is clamped to 0 to 255 by UpdateChannel.
            /// </summary>
            Color IEG_ColorTransformVisitor<Color, Color>.VisitColorTransform_BlueOff(ColorTransform_BlueOff value, Color color)
            {
                return UpdateChannel(color, ColorChannelRGB.B, () =>
                    color.B + Convert.ToInt32((((double)value.Value / 100.0) * 255.0)));
            }

            /// <summary>
            /// Complements the RGB channels while keeping alpha. Here this is the same arithmetic
            /// as VisitColorTransform_Inv.
            /// </summary>
            Color IEG_ColorTransformVisitor<Color, Color>.VisitColorTransform_Comp(ColorTransform_Comp value, Color color)
            {
                return Color.FromArgb(
                    color.A,
                    (byte)(0xff - color.R),
                    (byte)(0xff - color.G),
                    (byte)(0xff - color.B));
            }

            /// <summary>
            /// Builds a weighted gray from 30% red, 59% green and 11% blue, truncated by the byte
            /// cast. For example, R 200, G 100, B 50 gives 124.5, which becomes 124. Alpha is set
            /// to fully opaque rather than kept.
            /// </summary>
            Color IEG_ColorTransformVisitor<Color, Color>.VisitColorTransform_Gray(ColorTransform_Gray value, Color color)
            {
                var gray = (byte)(color.R * 0.3 + color.G * 0.59 + color.B * 0.11);

                return Color.FromArgb(
                    0xff,
                    gray,
                    gray,
                    gray);
            }

            /// <summary>
            /// Sets green to an absolute share of 255.
            /// </summary>
            Color IEG_ColorTransformVisitor<Color, Color>.VisitColorTransform_Green(ColorTransform_Green value, Color color)
            {
                return UpdateChannel(color, ColorChannelRGB.G, () => (double)value.Value / 100.0 * 255.0);
            }

            /// <summary>
            /// Scales the current green value by Value divided by 100.
            /// </summary>
            Color IEG_ColorTransformVisitor<Color, Color>.VisitColorTransform_GreenMod(ColorTransform_GreenMod value, Color color)
            {
                return UpdateChannel(color, ColorChannelRGB.G, () =>
                    Convert.ToInt32((double)value.Value / 100.0 * color.G));
            }

            /// <summary>
            /// Adds an offset to green, clamped afterward.
            /// </summary>
            Color IEG_ColorTransformVisitor<Color, Color>.VisitColorTransform_GreenOff(ColorTransform_GreenOff value, Color color)
            {
                return UpdateChannel(color, ColorChannelRGB.G, () =>
                    color.G + Convert.ToInt32((((double)value.Value / 100.0) * 255.0)));
            }

            /// <summary>
            /// Sets hue absolutely. The angle in degrees is mapped onto the 0 to 240 scale, so 90
            /// degrees becomes 60.
            /// </summary>
            Color IEG_ColorTransformVisitor<Color, Color>.VisitColorTransform_Hue(ColorTransform_Hue value, Color color)
            {
                return UpdateChannel(color, ColorChannelHSL.H, h => 240.0 * (value.Value.ToDegrees() / 360.0));
            }

            /// <summary>
            /// Scales the current hue. A Value of 50 halves it.
            /// </summary>
            Color IEG_ColorTransformVisitor<Color, Color>.VisitColorTransform_HueMod(ColorTransform_HueMod value, Color color)
            {
                return UpdateChannel(color, ColorChannelHSL.H, h => h * ((double)value.Value / 100.0));
            }

            /// <summary>
            /// Adds a hue offset on the 240 scale. The sum is clamped rather than wrapped around,
            /// so a hue of 200 plus 90 degrees (60) gives 260, which stops at 240.
            /// </summary>
            Color IEG_ColorTransformVisitor<Color, Color>.VisitColorTransform_HueOff(ColorTransform_HueOff value, Color color)
            {
                return UpdateChannel(color, ColorChannelHSL.H, h => h + (240.0 * (value.Value.ToDegrees() / 360.0)));
            }

            /// <summary>
            /// Inverts the RGB channels and keeps alpha.
            /// </summary>
            Color IEG_ColorTransformVisitor<Color, Color>.VisitColorTransform_Inv(ColorTransform_Inv value, Color color)
            {
                return Color.FromArgb(
                    color.A,
                    (byte)(0xff - color.R),
                    (byte)(0xff - color.G),
                    (byte)(0xff - color.B));
            }

            /// <summary>
            /// Sets luminance absolutely as a share of 240. A Value of 50 gives 120.
            /// </summary>
            Color IEG_ColorTransformVisitor<Color, Color>.VisitColorTransform_Lum(ColorTransform_Lum value, Color color)
            {
                return UpdateChannel(color, ColorChannelHSL.L, l => 240.0 * ((double)value.Value / 100.0));
            }

            /// <summary>
            /// Scales luminance. L = 160 with Value 75 gives 120.
            /// </summary>
            Color IEG_ColorTransformVisitor<Color, Color>.VisitColorTransform_LumMod(ColorTransform_LumMod value, Color color)
            {
                return UpdateChannel(color, ColorChannelHSL.L, l => l * ((double)value.Value / 100.0));
            }

            /// <summary>
            /// Adds a luminance offset. L = 120 with Value 20 gives 120 + 48 = 168.
            /// </summary>
            Color IEG_ColorTransformVisitor<Color, Color>.VisitColorTransform_LumOff(ColorTransform_LumOff value, Color color)
            {
                return UpdateChannel(color, ColorChannelHSL.L, l => l + (240.0 * ((double)value.Value / 100.0)));
            }

            /// <summary>
            /// Sets red to an absolute share of 255.
            /// </summary>
            Color IEG_ColorTransformVisitor<Color, Color>.VisitColorTransform_Red(ColorTransform_Red value, Color color)
            {
                return UpdateChannel(color, ColorChannelRGB.R, () =>
                    (double)value.Value / 100.0 * 255.0);
            }

            /// <summary>
            /// Scales the current red value by Value divided by 100.
            /// </summary>
            Color IEG_ColorTransformVisitor<Color, Color>.VisitColorTransform_RedMod(ColorTransform_RedMod value, Color color)
            {
                return UpdateChannel(color, ColorChannelRGB.R, () =>
                    Convert.ToInt32((double)value.Value / 100.0 * color.R));
            }

            /// <summary>
            /// Adds an offset to red, clamped afterward.
            /// </summary>
            Color IEG_ColorTransformVisitor<Color, Color>.VisitColorTransform_RedOff(ColorTransform_RedOff value, Color color)
            {
                return UpdateChannel(color, ColorChannelRGB.R, () =>
                    color.R + Convert.ToInt32((((double)value.Value / 100.0) * 255.0)));
            }

            /// <summary>
            /// Sets saturation absolutely as a share of 240.
            /// </summary>
            Color IEG_ColorTransformVisitor<Color, Color>.VisitColorTransform_Sat(ColorTransform_Sat value, Color color)
            {
                return UpdateChannel(color, ColorChannelHSL.S, s => 240.0 * ((double)value.Value / 100.0));
            }

            /// <summary>
            /// Scales the current saturation by Value divided by 100.
            /// </summary>
            Color IEG_ColorTransformVisitor<Color, Color>.VisitColorTransform_SatMod(ColorTransform_SatMod value, Color color)
            {
                return UpdateChannel(color, ColorChannelHSL.S, s => s * ((double)value.Value / 100.0));
            }

            /// <summary>
            /// Adds a saturation offset on the 240 scale, clamped to 0 to 240.
            /// </summary>
            Color IEG_ColorTransformVisitor<Color, Color>.VisitColorTransform_SatOff(ColorTransform_SatOff value, Color color)
            {
                return UpdateChannel(color, ColorChannelHSL.S, s => s + (240.0 * ((double)value.Value / 100.0)));
            }

            /// <summary>
            /// Passes the shade amount to Utilities.ApplyShade as a fraction. Any exception is
            /// swallowed and the color comes back unchanged.
            /// </summary>
            Color IEG_ColorTransformVisitor<Color, Color>.VisitColorTransform_Shade(ColorTransform_Shade value, Color color)
            {
                try
                {
                    color = Utilities.ApplyShade(color, (double)value.Value / 100.0);
                }
                catch (Exception)
                {
                }

                return color;
            }

            /// <summary>
            /// Passes 1 minus the fraction to Utilities.ApplyTint, so a Value of 40 is applied as
            /// 0.6. On an exception the unchanged color is returned.
            /// </summary>
            Color IEG_ColorTransformVisitor<Color, Color>.VisitColorTransform_Tint(ColorTransform_Tint value, Color color)
            {
                try
                {
                    color = Utilities.ApplyTint(color, 1.0 - (double)value.Value / 100.0);
                }
                catch (Exception)
                {
                }

                return color;
            }
            #endregion //IEG_ColorTransformVisitor<Color,Color> Members

            #region Private/Internal methods



            #region UpdateChannel

            /// <summary>
            /// Selects which HSL component UpdateChannel replaces.
            /// </summary>
            public enum ColorChannelHSL
            {
                H,
                S,
                L
            }

            /// <summary>
            /// Selects which ARGB component UpdateChannel replaces.
            /// </summary>
            public enum ColorChannelRGB
            {
                A,
                R,
                G,
                B
            }

            /// <summary>
            /// Replaces one ARGB channel with a computed value. The delegate runs inside the try,
            /// so an exception from it, such as an overflow in Convert.ToInt32, leaves the color
            /// unchanged instead of propagating.
            /// </summary>
            private static Color UpdateChannel(Color color, ColorChannelRGB channel, Func<double> getNewValue)
            {
                try
                {
                    // The value is rounded and then clamped to 0 to 255 before the byte cast, so
                    // the cast never wraps. For example, -10 becomes 0 and 300 becomes 255.
                    var channelValue = (byte)Math.Max(0, Math.Min(MathUtilities.MidpointRoundingAwayFromZero(getNewValue()), byte.MaxValue));
                    switch (channel)
                    {
                        case ColorChannelRGB.A: return Color.FromArgb(channelValue, color.R, color.G, color.B);
                        case ColorChannelRGB.R: return Color.FromArgb(color.A, channelValue, color.G, color.B);
                        case ColorChannelRGB.G: return Color.FromArgb(color.A, color.R, channelValue, color.B);
                        case ColorChannelRGB.B: return Color.FromArgb(color.A, color.R, color.G, channelValue);
                        default: return color;
                    }
                }
                catch (Exception)
                {
                }

                return color;
            }

            /// <summary>
            /// Replaces one HSL component. The delegate receives that component's current value,
            /// which the absolute transforms ignore and the Mod and Off transforms use. The color
            /// is then rebuilt from H, L and S.
            /// </summary>
            private static Color UpdateChannel(Color color, ColorChannelHSL channel, Func<int, double> getNewValueFromOriginal)
            {
                try
                {
					int H, S, L;
			       // The out parameters come in H, L, S order even though the locals are declared
			       // H, S, L. Swapping them would mix up luminance and saturation.
			       Utilities.ConvertRGBToHLS(color, out H, out L, out S);

                    int original;
                    switch (channel)
                    {
                        case ColorChannelHSL.H: original = H; break;
                        case ColorChannelHSL.S: original = S; break;
                        case ColorChannelHSL.L: original = L; break;
                        default: original = H; break;
                    }

                    // The new component is rounded and clamped to 0 to 240, the scale these
                    // conversion helpers work in.
                    var channelValue = (int)Math.Max(0, Math.Min(MathUtilities.MidpointRoundingAwayFromZero(getNewValueFromOriginal(original)), 240));
                    switch (channel)
                    {
                        // ConvertHLSToRGB also takes its arguments in H, L, S order, so only the
                        // changed component differs from the decoded values.
                        case ColorChannelHSL.H: return Utilities.ConvertHLSToRGB(channelValue, L, S);
                        case ColorChannelHSL.S: return Utilities.ConvertHLSToRGB(H, L, channelValue);
                        case ColorChannelHSL.L: return Utilities.ConvertHLSToRGB(H, channelValue, S);
                        default: return color;
                    }
                }
                catch (Exception)
                {
                }

                return color;
            }
            #endregion //UpdateChannel
            #endregion //Private/Internal methods

            #region Properties

            /// <summary>
            /// One shared instance is enough because the visitor keeps no state between calls.
            /// </summary>
            public static readonly ColorTransformsApplicator Instance = new ColorTransformsApplicator();

            #endregion //Properties
        }

        #endregion //Private/Internal class: ColorTransformsApplicator

        #region Private/Internal class: WorkbookColorInfoCreator

        /// <summary>
        /// A visitor that turns DrawingML color choices and fill properties into WorkbookColorInfo.
        /// Each color branch builds a base color and then calls ApplyColorTransforms with the
        /// workbook, which needs it to resolve theme colors.
        /// </summary>
        private class WorkbookColorInfoCreator : IEG_ColorChoiceVisitor<Workbook, WorkbookColorInfo>, IEG_FillPropertiesVisitor<Workbook, WorkbookColorInfo>
        {

            #region Constructor
            /// <summary>
            /// The constructor is private so the Instance field is the only object of this class.
            /// </summary>
            private WorkbookColorInfoCreator() { }
            
            #endregion //Constructor
            
            #region IEG_ColorChoiceVisitor<Workbook,WorkbookColorInfo> Members
			
			/// <summary>
			/// Keeps the theme reference rather than a concrete color, so the result follows the
			/// workbook theme unless the transforms force it to be resolved.
			/// </summary>
			WorkbookColorInfo IEG_ColorChoiceVisitor<Workbook, WorkbookColorInfo>.VisitCT_SchemeColor(CT_SchemeColor value, Workbook workbook)
			{
                var result = new WorkbookColorInfo(value.Value.ToWorkbookThemeColorType());

                ApplyColorTransforms(value, workbook, ref result);

			    return result;
			}

			/// <summary>
			/// The stored sRGB value is converted with an explicit cast to Color before its
			/// transforms are applied.
			/// </summary>
			WorkbookColorInfo IEG_ColorChoiceVisitor<Workbook, WorkbookColorInfo>.VisitCT_SRgbColor(CT_SRgbColor value, Workbook workbook)
			{
                var result = new WorkbookColorInfo((Color)value.Value);

                ApplyColorTransforms(value, workbook, ref result);

			    return result;
			}

			/// <summary>
			/// The window system color with no transforms is read as Automatic. With transforms, it
			/// is resolved to the current window color and transformed like any other color.
			/// </summary>
			WorkbookColorInfo IEG_ColorChoiceVisitor<Workbook, WorkbookColorInfo>.VisitCT_SysColor(CT_SysColor value, Workbook workbook)
			{
                 if (value.Value == ST_SystemColorVal.window && value.ColorTransforms.Count == 0)
                     return WorkbookColorInfo.Automatic;

			    var result = new WorkbookColorInfo(value.Value.ToColor());

                ApplyColorTransforms(value, workbook, ref result);

                return result;
			}

			WorkbookColorInfo IEG_ColorChoiceVisitor<Workbook, WorkbookColorInfo>.VisitCT_PresetColor(CT_PresetColor_Core value, Workbook workbook)
			{
			    // The preset is resolved to a concrete color right away, and unknown preset names
			    // become opaque black.
			    var color = From_ST_PresetColorVal(value.Value);
			    var result = new WorkbookColorInfo(color);

                ApplyColorTransforms(value, workbook, ref result);

			    return result;
			}
            #endregion //IEG_ColorChoiceVisitor<Workbook,WorkbookColorInfo> Members

            #region IEG_FillPropertiesVisitor<Workbook,WorkbookColorInfo> Members

            /// <summary>
            /// Picture fills carry no single color, so null tells the caller no color was found.
            /// </summary>
            WorkbookColorInfo IEG_FillPropertiesVisitor<Workbook, WorkbookColorInfo>.VisitCT_BlipFillProperties(CT_BlipFillProperties value, Workbook workbook)
			{
				return null;
			}

			/// <summary>
			/// A group fill yields no color of its own, so null is returned.
			/// </summary>
			WorkbookColorInfo IEG_FillPropertiesVisitor<Workbook, WorkbookColorInfo>.VisitCT_GroupFillProperties(CT_GroupFillProperties value, Workbook workbook)
			{
				return null;
			}

			/// <summary>
			/// No fill means no color, which is reported as null.
			/// </summary>
			WorkbookColorInfo IEG_FillPropertiesVisitor<Workbook, WorkbookColorInfo>.VisitCT_NoFillProperties(CT_NoFillProperties value, Workbook workbook)
			{
				return null;
			}

			/// <summary>
			/// Re-enters this visitor through the fill's color choice, so solid fills get the same
			/// transform handling as bare colors.
			/// </summary>
			WorkbookColorInfo IEG_FillPropertiesVisitor<Workbook, WorkbookColorInfo>.VisitCT_SolidFillProperties(CT_SolidFillProperties value, Workbook workbook)
			{
                return value.Value.ToWorkbookColorInfo(workbook);
			}
            #endregion //IEG_FillPropertiesVisitor<Workbook,WorkbookColorInfo> Members

            #region Private/Internal methods

            #region ApplyColorTransforms

            /// <summary>
            /// Applies the color element's transform list to the result. A theme color whose tint
            /// is still null keeps its theme reference when the list is a single lumMod or a lumMod
            /// and lumOff pair, which become a WorkbookColorTransform. Any other list resolves the
            /// color and replaces it with a plain RGB color.
            /// </summary>
            private static void ApplyColorTransforms(EG_ColorChoice colorChoice, Workbook workbook, ref WorkbookColorInfo color)
            {
                // With no transforms, the color is left exactly as built, theme reference
                // included.
                if (colorChoice.ColorTransforms.Count == 0)
                    return;


                // Simplify the interaction with the color
                // if it is based of a theme color and has some
                // tints cases and just modifies the tint.
                if (color.ThemeColorType != null && color.Tint == null)
                    if (colorChoice.ColorTransforms.Count == 1)
                    {
                        // A Value of 75 is recorded as a luminance factor of 0.75. Any other
                        // single transform falls through to the resolving path below.
                        var lumMod = colorChoice.ColorTransforms[0] as ColorTransform_LumMod;
                        if (lumMod != null)
                        {
                            color = color.WithTransform(new WorkbookColorTransform(null, ((double)lumMod.Value / 100), null, null));
                            return;
                        }
                    }
                    else
                        if (colorChoice.ColorTransforms.Count == 2)
                        {
                            // First tries the order lumMod, then lumOff.
                            var lumMod = colorChoice.ColorTransforms[0] as ColorTransform_LumMod;
                            var lumOff = colorChoice.ColorTransforms[1] as ColorTransform_LumOff;

                            // The reversed order is tried only when neither slot matched, so a
                            // list such as lumMod followed by satMod skips this and is resolved
                            // below.
                            if (lumMod == null && lumOff == null)
                            {
                                lumMod = colorChoice.ColorTransforms[1] as ColorTransform_LumMod;
                                lumOff = colorChoice.ColorTransforms[0] as ColorTransform_LumOff;
                            }

                            // For example, lumMod 60 with lumOff 40 is recorded as factor 0.6 and
                            // offset 0.4 on the theme color.
                            if (lumMod != null && lumOff != null)
                            {
                                color = color.WithTransform(new WorkbookColorTransform(
                                    null,
                                    ((double)lumMod.Value / 100),
                                    ((double)lumOff.Value / 100),
                                    null));
                                return;
                            }
                        }

                // The color is resolved against this workbook, so a theme color takes the workbook
                // theme's current value.
                var resolvedColor = color.GetResolvedColor(workbook);
                // Transforms run in document order and each one sees the previous result, so
                // reordering them changes the final color.
                foreach (var colorTransform in colorChoice.ColorTransforms)
                    resolvedColor = colorTransform.Accept(ColorTransformsApplicator.Instance, resolvedColor);

                // The result is a plain RGB color; any theme link and tint are dropped.
                color = new WorkbookColorInfo(resolvedColor);
            }
            #endregion //ApplyColorTransforms
            #endregion //Private/Internal methods

            #region Properties
            
            /// <summary>
            /// One shared instance is used by both ToWorkbookColorInfo overloads, because the
            /// visitor keeps no state.
            /// </summary>
            public static readonly WorkbookColorInfoCreator Instance = new WorkbookColorInfoCreator();
            
            #endregion //Properties
        }
        #endregion //Private/Internal class: WorkbookColorInfoCreator
	}
#pragma warning restore 1591
}
