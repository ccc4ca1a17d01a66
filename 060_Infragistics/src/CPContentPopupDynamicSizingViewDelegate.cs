/*
 * Lets a popup report its container size, ask whether it may go full screen, and read a forced
 * position.
 */
namespace Infragistics
{
    public interface CPContentPopupDynamicSizingViewDelegate
    {
        void ContentPopupContainerSizeChanged( double w, double h );
        bool CanContentPopupBeFullScreen();
		CPPopupPosition ForcedPopupPosition { get; }
	}
}
