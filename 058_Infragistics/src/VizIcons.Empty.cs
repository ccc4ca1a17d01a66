/*
 * Declares VizIcons as a PathIconsBase subclass with no members of its own.
 */
namespace Infragistics
{
    public class VizIcons : PathIconsBase //* model
    {
        public VizIcons()
        {
        }
    }
}
