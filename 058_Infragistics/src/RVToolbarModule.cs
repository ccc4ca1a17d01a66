/*
 * Hooks the toolbar into the loader: Register queues Load and registers the tool panel module, and
 * Load maps the "Toolbar" type, registers its description module, and wires its OnCommand event.
 */
using Infragistics.Reveal.Controls.Layouts;

namespace Infragistics
{
	public class RVToolbarModule
	{
		public static void Register(RVLoadContext context)
		{
			context.QueueLoad("RVToolbarModule", Load);
			RVToolPanelModule.Register(context);
		}

		public static void Load(RVLoadContext context)
		{
			context.RegisterType("Toolbar", typeof(Infragistics.Reveal.Controls.Layouts.XamToolbar));
			Infragistics.Reveal.Controls.Description.ToolbarDescriptionModule.Register(context.ComponentRenderer.Context);

			context.RegisterEventCreator("Toolbar", "OnCommand", act => new ToolCommandEventHandler((sender, args) => { act(args); }));
		}
	}
}
