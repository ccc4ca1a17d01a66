/*
 * Register queues Load on the context; Load registers the ToolActionIconMenu renderer type and its
 * description module with the component renderer's context.
 */
namespace Infragistics
{
	public class RVToolActionIconMenuModule
	{
		public static void Register(RVLoadContext context)
		{
			context.QueueLoad("oolActionIconMenu", Load);
		}

		public static void Load(RVLoadContext context)
		{
			context.RegisterType("ToolActionIconMenu", typeof(Infragistics.Reveal.Controls.Layouts.ToolActionIconMenu));
			Infragistics.Reveal.Controls.Description.ToolActionIconMenuDescriptionModule.Register(context.ComponentRenderer.Context);
		}
	}	
}
