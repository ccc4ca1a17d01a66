/*
 * Register queues Load on the context; Load registers the ToolActionRadio renderer type and its
 * description module with the renderer's context.
 */
namespace Infragistics
{
	public class RVToolActionRadioModule
	{
		public static void Register(RVLoadContext context)
		{
			context.QueueLoad("oolActionRadio", Load);
		}

		public static void Load(RVLoadContext context)
		{
			context.RegisterType("ToolActionRadio", typeof(Infragistics.Reveal.Controls.Layouts.ToolActionRadio));
			Infragistics.Reveal.Controls.Description.ToolActionRadioDescriptionModule.Register(context.ComponentRenderer.Context);
		}
	}	
}
