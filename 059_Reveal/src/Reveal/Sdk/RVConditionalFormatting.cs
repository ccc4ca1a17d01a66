/*
 * Plain holder of four settable colors; any color not assigned keeps default(Color).
 */
using System.Windows.Media;

namespace Reveal.Sdk
{
    public class RVConditionalFormatting
    {
        public RVConditionalFormatting()
        {
        }

        public Color HIColor { set; get; }
        public Color MIDColor { set; get; }
        public Color LOWColor { set; get; }
        public Color NONEColor { set; get; }
    }
}
