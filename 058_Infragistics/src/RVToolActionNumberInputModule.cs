/*
 * Register queues Load on the context; Load registers the ToolActionNumberInput renderer type and
 * its description module with the component renderer's context.
 */
namespace Infragistics
{
	public class RVToolActionNumberInputModule
	{
		public static void Register(RVLoadContext context)
		{
			context.QueueLoad("oolActionNumberInput", Load);
		}

		public static void Load(RVLoadContext context)
		{
			context.RegisterType("ToolActionNumberInput", typeof(Infragistics.Reveal.Controls.Layouts.ToolActionNumberInput));
			Infragistics.Reveal.Controls.Description.ToolActionNumberInputDescriptionModule.Register(context.ComponentRenderer.Context);
		}
	}	
}
