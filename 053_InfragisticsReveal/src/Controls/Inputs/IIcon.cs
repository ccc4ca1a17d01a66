/*
 * Icon contract with a fill brush and an SVG path string; SVGPath carries ClientName "svgPath".
 */
using System.Windows.Media;
using Infragistics.Reveal.Controls;

namespace Infragistics.Reveal.Controls.Inputs
{
    internal interface IIcon
    {
        Brush Fill { get; set; }
        [ClientName("svgPath")]
        string SVGPath { get; set; }
    }
}
