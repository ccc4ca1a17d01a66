/*
 * Register queues Load on the context; Load registers the ToolActionGroupHeader renderer type and
 * its description module with the component renderer's context.
 */
namespace Infragistics
{
	public class RVToolActionGroupHeaderModule
	{
		public static void Register(RVLoadContext context)
		{
			context.QueueLoad("oolActionGroupHeader", Load);
		}

		public static void Load(RVLoadContext context)
		{
			context.RegisterType("ToolActionGroupHeader", typeof(Infragistics.Reveal.Controls.Layouts.ToolActionGroupHeader));
			Infragistics.Reveal.Controls.Description.ToolActionGroupHeaderDescriptionModule.Register(context.ComponentRenderer.Context);
		}
	}	
}
