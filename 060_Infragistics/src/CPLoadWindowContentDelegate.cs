/*
 * Lets the host decide whether a window may open and build its navigation content from a window
 * state.
 */
namespace Infragistics
{
    public abstract class CPLoadWindowContentDelegate
    {
        public abstract bool CanOpenWindow(CPWindowState state);

        public abstract CPNavigationViewController LoadWindowContent(CPWindowState state);
    }
}
