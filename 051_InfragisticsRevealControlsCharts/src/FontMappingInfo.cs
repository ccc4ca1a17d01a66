/*
 * Holds a font height plus the tallest label string and that label's height.
 */
namespace Infragistics.Reveal.Controls.Charts
{
    [System.Runtime.CompilerServices.TSDontTranslate]
    internal class FontMappingInfo
    {
        internal double FontHeight { get; set; }

        internal double TallestLabelHeight { get; set; }

        internal string TallestLabel { get; set; }
    }
}
