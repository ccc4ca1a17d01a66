/*
 * Register queues Load on the context; Load registers the ToolActionSeparator renderer type and
 * its description module with the component renderer's context.
 */
namespace Infragistics
{
	public class RVToolActionSeparatorModule
	{
		public static void Register(RVLoadContext context)
		{
			context.QueueLoad("oolActionSeparator", Load);
		}

		public static void Load(RVLoadContext context)
		{
			context.RegisterType("ToolActionSeparator", typeof(Infragistics.Reveal.Controls.Layouts.ToolActionSeparator));
			Infragistics.Reveal.Controls.Description.ToolActionSeparatorDescriptionModule.Register(context.ComponentRenderer.Context);
		}
	}	
}
