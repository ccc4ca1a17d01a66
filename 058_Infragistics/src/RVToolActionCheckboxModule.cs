/*
 * Register queues Load on the context; Load registers the ToolActionCheckbox renderer type and its
 * description module with the component renderer's context.
 */
namespace Infragistics
{
	public class RVToolActionCheckboxModule
	{
		public static void Register(RVLoadContext context)
		{
			context.QueueLoad("oolActionCheckbox", Load);
		}

		public static void Load(RVLoadContext context)
		{
			context.RegisterType("ToolActionCheckbox", typeof(Infragistics.Reveal.Controls.Layouts.ToolActionCheckbox));
			Infragistics.Reveal.Controls.Description.ToolActionCheckboxDescriptionModule.Register(context.ComponentRenderer.Context);
		}
	}	
}
