/*
 * Handler types for a tool panels container becoming ready or changing size. Both pass only the
 * sender, with no event data.
 */
namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	internal delegate void ToolPanelsContainerReadyEventHandler(object sender);

	internal delegate void ToolPanelsContainerSizeChangedHandler(object sender);
}
