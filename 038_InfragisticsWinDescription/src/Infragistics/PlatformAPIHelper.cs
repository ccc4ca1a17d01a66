/*
 * Converts property values in both directions between the portable graphics types used inside the
 * code and the types exposed on the public Windows API. ExternalizePropertyValue and
 * InternalizePropertyValue choose a converter by comparing the declared property type with each
 * supported portable type in turn. A value of any other type is handed back untouched. The
 * Externalize methods take portable brushes, colors, points, sizes and rects to their public forms
 * through Brush.FromBrush and APIConverters. The Internalize methods cast the incoming object to
 * the public type they expect and convert it back. Camelify and Pascalify change only the case of
 * a name's first character.
 */
using Infragistics.Portable.Graphics;
using Infragistics.Portable.Graphics.Media;
using Infragistics.Portable.Graphics.Shapes;
using Infragistics.Portable.Runtime;
using Infragistics.Portable.UI.Tile;
using Infragistics.Win.DataVisualization;
using System;

#pragma warning disable 1591

namespace Infragistics
{
    [DartImportModule("IgSize", "IgfSize")]
    [DartImportModule("IgPoint", "IgfPoint")]
    [DartImportModule("IgRect", "IgfRect")]
    [DartImportModule("IgfBrush", "IgfBrush")]
    [DartImportModule("componentUtil", "ComponentUtil")]
    class PlatformAPIHelper
    {
        /// <summary>
        /// A null brush stays null, so an unset property stays unset on the public side and never
        /// reaches Brush.FromBrush.
        /// </summary>
        internal static object ExternalizeBrushValue(Infragistics.Portable.Graphics.Media.Brush brush)
        {
            if (brush == null)
            {
                return null;
            }

            Infragistics.Portable.Graphics.Media.Brush brush1 = brush;
            return Infragistics.Win.DataVisualization.Brush.FromBrush(brush1);
        }

        internal static object ExternalizeColorValue(Infragistics.Portable.Graphics.Media.Color color)
        {
            if (color == null)
            {
                return null;
            }

            Infragistics.Portable.Graphics.Media.Color color1 = color;
            return APIConverters.ConvertColor(color1);
        }

        internal static object ExternalizePointValue(Infragistics.Portable.Point point)
        {
            if (point == null)
            {
                return null;
            }

            Infragistics.Portable.Point point1 = point;
            return APIConverters.ConvertPoint(point1);
        }

        internal static object ExternalizeSizeValue(Infragistics.Portable.Size size)
        {
            Infragistics.Portable.Size size1 = size;
            return APIConverters.ConvertSize(size1);
        }

        internal static object ExternalizeRectValue(Infragistics.Portable.Rect rect) {   if (rect == null) {     return null; }   Infragistics.Portable.Rect rect1 = rect; return APIConverters.ConvertRect(rect1); }

        /// <summary>
        /// A DoubleCollection is returned as the same object, and InternalizeDoubleCollectionValue
        /// does the same in reverse, so the public and internal values are one instance.
        /// </summary>
        internal static object ExternalizeDoubleCollectionValue(Infragistics.Portable.Graphics.Media.DoubleCollection value) {   if (value == null) {  return null; }   Infragistics.Portable.Graphics.Media.DoubleCollection doubleCollection = value; return doubleCollection; }

        /// <summary>
        /// value must be null or an Infragistics.Win.DataVisualization.Brush. Any other object
        /// throws InvalidCastException at the cast, and null comes back as null.
        /// </summary>
        internal static object InternalizeBrushValue(object value)
        {
            if (value == null)
            {
                return null;
            }

            object obj = value;
            return Infragistics.Win.DataVisualization.Brush.ToBrush((Infragistics.Win.DataVisualization.Brush)obj);
        }

        /// <summary>
        /// The incoming object must be a boxed System.Drawing.PointF, or unboxing throws
        /// InvalidCastException. The size and rect variants below expect SizeF and RectangleF in
        /// the same way.
        /// </summary>
        internal static object InternalizePointValue(object value)
        {
            if (value == null)
            {
                return null;
            }

            object obj = value;
            return APIConverters.ConvertPoint((System.Drawing.PointF)obj);
        }

        internal static object InternalizeSizeValue(object value)
        {
            if (value == null)
            {
                return null;
            }

            object obj = value;
            return APIConverters.ConvertSize((System.Drawing.SizeF)obj);
        }

        internal static object InternalizeRectValue(object value) {   if (value == null) {    return null; }   object obj = value; return APIConverters.ConvertRect((System.Drawing.RectangleF)obj); }

        internal static object InternalizeDoubleCollectionValue(object value) {   if (value == null) {    return null; }   object obj = value; return obj; }

        /// <summary>
        /// t is the declared property type, not the runtime type of value, and each test needs an
        /// exact match. A type derived from one of the listed types therefore falls through to the
        /// last branch and is returned unconverted.
        /// </summary>
        internal static object ExternalizePropertyValue(Type t, object value)
        {
            if (t == typeof(Infragistics.Portable.Graphics.Media.Brush))
            {
                return PlatformAPIHelper.ExternalizeBrushValue((Infragistics.Portable.Graphics.Media.Brush)value);
            }
            else if (t == typeof(Infragistics.Portable.Graphics.Media.Color))
            {
                return PlatformAPIHelper.ExternalizeColorValue((Infragistics.Portable.Graphics.Media.Color)value);
            }
            else if (t == typeof(Infragistics.Portable.Point))
            {
                return PlatformAPIHelper.ExternalizePointValue((Infragistics.Portable.Point)value);
            }
            else if (t == typeof(Infragistics.Portable.Size))
            {
                return PlatformAPIHelper.ExternalizeSizeValue((Infragistics.Portable.Size)value);
            }
            else if (t == typeof(Infragistics.Portable.Rect))	{ return PlatformAPIHelper.ExternalizeRectValue((Infragistics.Portable.Rect)value); }	else if	(t == typeof(Infragistics.Portable.Graphics.Media.DoubleCollection))	{ return PlatformAPIHelper.ExternalizeDoubleCollectionValue((Infragistics.Portable.Graphics.Media.DoubleCollection)value); }
            else
            {	
                return value;
            }
        }

        internal static object InternalizePropertyValue(Type t, object value)
        {
            if (t == typeof(Infragistics.Portable.Graphics.Media.Brush))
            {
                return PlatformAPIHelper.InternalizeBrushValue(value);
            }
            else if (t == typeof(Infragistics.Portable.Graphics.Media.Color))
            {
                // For a Color property the public value is treated as a brush: it is internalized
                // through InternalizeBrushValue and the resulting brush's Fill is returned. A null
                // value or a null brush yields null.
                Infragistics.Portable.Graphics.Media.Brush brush = (Infragistics.Portable.Graphics.Media.Brush)PlatformAPIHelper.InternalizeBrushValue(value);
                if (brush == null)
                {
                    return null;
                }

                Infragistics.Portable.Graphics.Media.Brush brush1 = brush;
                return brush1.Fill;
            }
            else if (t == typeof(Infragistics.Portable.Point))
            {
                return PlatformAPIHelper.InternalizePointValue(value);
            }
            else if (t == typeof(Infragistics.Portable.Size))
            {
                return PlatformAPIHelper.InternalizeSizeValue(value);
            }
            else if (t == typeof(Infragistics.Portable.Rect))	{ return PlatformAPIHelper.InternalizeRectValue(value); }	else if	(t == typeof(Infragistics.Portable.Graphics.Media.DoubleCollection))	{ return PlatformAPIHelper.InternalizeDoubleCollectionValue(value); }
            else
            {	
                return value;
            }
        }

        /// <summary>
        /// Lowercases only the first character, using the current culture, so "FontSize" becomes
        /// "fontSize" and "X" becomes "x". An empty string skips the single-character branch, and
        /// Substring(0, 1) then throws ArgumentOutOfRangeException, so callers must pass null or a
        /// non-empty name.
        /// </summary>
        internal static string Camelify(string value)
        {
            if (value == null)
            {
                return null;
            }

            if (value.Length == 1)
            {
                return value.ToLower();
            }
            else
            {
                return value.Substring(0, 1).ToLower() + value.Substring(1);
            }
        }

        /// <summary>
        /// Uppercase counterpart of Camelify: "fontSize" becomes "FontSize", null returns null, and
        /// an empty string throws in the same way.
        /// </summary>
        internal static string Pascalify(string value)
        {
            if (value == null)
            {
                return null;
            }

            if (value.Length == 1)
            {
                return value.ToUpper();
            }
            else
            {
                return value.Substring(0, 1).ToUpper() + value.Substring(1);
            }
        }
    }
}
