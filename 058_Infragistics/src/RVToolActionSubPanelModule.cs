/*
 * Registers the sub-panel tool action with the loader: Register queues Load, and Load maps the
 * "ToolActionSubPanel" type name to its class and registers its description module.
 */
using Infragistics.Reveal.Controls.Description;
using Infragistics.Reveal.Controls.Layouts;
using Infragistics.Reveal.Controls.Runtime;

namespace Infragistics
{
	public class RVToolActionSubPanelModule
	{
		public static void Register(RVLoadContext context)
		{
			context.QueueLoad("oolActionSubPanel", Load);
			
		}

		public static void Load(RVLoadContext context)
		{
			context.RegisterType("ToolActionSubPanel", typeof(ToolActionSubPanel));
			ToolActionSubPanelDescriptionModule.Register(context.ComponentRenderer.Context);
		}
	}
}
