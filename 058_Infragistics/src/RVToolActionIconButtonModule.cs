/*
 * Register queues Load on the context; Load registers the ToolActionIconButton renderer type and
 * its description module with the component renderer's context.
 */
namespace Infragistics
{
	public class RVToolActionIconButtonModule
	{
		public static void Register(RVLoadContext context)
		{
			context.QueueLoad("oolActionIconButton", Load);
		}

		public static void Load(RVLoadContext context)
		{
			context.RegisterType("ToolActionIconButton", typeof(Infragistics.Reveal.Controls.Layouts.ToolActionIconButton));
			Infragistics.Reveal.Controls.Description.ToolActionIconButtonDescriptionModule.Register(context.ComponentRenderer.Context);
		}
	}	
}
