/*
 * Copies the visual settings of a WPF Control or TextBlock into a new LabelAppearanceData object,
 * turning enum and font values into strings and handing brushes to AppearanceHelper. Both
 * exporters fill the common fields the same way. The Control version fixes text alignment to Left
 * and wrapping to NoWrap, because Control has no such properties, and it also fills
 * LabelBrushExtended.
 */
namespace Infragistics.Reveal.Controls
{
    using System.Windows;
    using System.Windows.Controls;

    static class VisualDataExporter
    {
        internal static Infragistics.Reveal.LabelAppearanceData ExportLabelAppearance(Control control)
        {
            // Enum values are stored by name through ToString, for example "Stretch" for
            // HorizontalAlignment.Stretch. Each side of the Margin thickness becomes its own
            // Margin field. Font and FontFamily both receive FontFamily.Source.
            Infragistics.Reveal.LabelAppearanceData appearance = new Infragistics.Reveal.LabelAppearanceData()
            {
                Opacity = control.Opacity,
                HorizontalAlignment = control.HorizontalAlignment.ToString(),
                VerticalAlignment = control.VerticalAlignment.ToString(),
                TextAlignment = TextAlignment.Left.ToString(),
                TextWrapping = TextWrapping.NoWrap.ToString(),
                Font = control.FontFamily.Source,
                FontFamily = control.FontFamily.Source,
                FontSize = control.FontSize,
                FontStyle = control.FontStyle.ToString(),
                FontWeight = ExportFontWeight(control.FontWeight),
                FontStretch = control.FontStretch.ToString(),
                MarginLeft = control.Margin.Left,
                MarginRight = control.Margin.Right,
                MarginTop = control.Margin.Top,
                MarginBottom = control.Margin.Bottom,
                LabelBrush = Infragistics.Reveal.AppearanceHelper.FromBrush(control.Foreground),
                LabelBrushExtended = Infragistics.Reveal.AppearanceHelper.FromBrushExtended(control.Foreground),
            };

            return appearance;
        }

        /// <summary>
        /// This returns the weight's name, for example "Bold" for FontWeights.Bold, and both
        /// exporters use it so weights are formatted in one place.
        /// </summary>
        private static string ExportFontWeight(FontWeight fontWeight)
        {
            return fontWeight.ToString();
        }

        /// <summary>
        /// This uses the same mapping as the Control overload, but alignment and wrapping come from
        /// the TextBlock itself, and LabelBrushExtended is not set.
        /// </summary>
        internal static Infragistics.Reveal.LabelAppearanceData ExportLabelApperance(TextBlock control)
        {
            Infragistics.Reveal.LabelAppearanceData appearance = new Infragistics.Reveal.LabelAppearanceData()
            {
                Opacity = control.Opacity,
                HorizontalAlignment = control.HorizontalAlignment.ToString(),
                VerticalAlignment = control.VerticalAlignment.ToString(),
                TextAlignment = control.TextAlignment.ToString(),
                TextWrapping = control.TextWrapping.ToString(),
                Font = control.FontFamily.Source,
                FontFamily = control.FontFamily.Source,
                FontSize = control.FontSize,
                FontStyle = control.FontStyle.ToString(),
                FontWeight = ExportFontWeight(control.FontWeight),
                FontStretch = control.FontStretch.ToString(),
                MarginLeft = control.Margin.Left,
                MarginRight = control.Margin.Right,
                MarginTop = control.Margin.Top,
                MarginBottom = control.Margin.Bottom,
                LabelBrush = Infragistics.Reveal.AppearanceHelper.FromBrush(control.Foreground),
            };

            return appearance;
        }
    }
}
