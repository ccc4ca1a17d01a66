/*
 * Extends the element bridge with tool-panel calls that all act on a given target. They refresh
 * it, pass it a new size, and read or replace its ToolPanelContext.
 */
using System.Runtime.CompilerServices;
using Infragistics.Reveal.Controls.DataSource;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	internal interface INativeUIToolPanelBridge : INativeUIElementBridge
	{
		void Refresh(object target);

		void NotifySizeChanged(object target, System.Windows.Size size);

		ToolPanelContext GetContext(object target);

		void SetContext(object target, ToolPanelContext context);
	}
}
