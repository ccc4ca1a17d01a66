/*
 * Register queues Load on the context; Load registers the ToolActionLabel renderer type and its
 * description module with the renderer's context.
 */
namespace Infragistics
{
	public class RVToolActionLabelModule
	{
		public static void Register(RVLoadContext context)
		{
			context.QueueLoad("oolActionLabel", Load);
		}

		public static void Load(RVLoadContext context)
		{
			context.RegisterType("ToolActionLabel", typeof(Infragistics.Reveal.Controls.Layouts.ToolActionLabel));
			Infragistics.Reveal.Controls.Description.ToolActionLabelDescriptionModule.Register(context.ComponentRenderer.Context);
		}
	}	
}
