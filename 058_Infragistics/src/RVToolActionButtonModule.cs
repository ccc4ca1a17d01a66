/*
 * Queues, then performs, registration of the ToolActionButton layout type and its description
 * module with a load context.
 */
namespace Infragistics
{
	public class RVToolActionButtonModule
    {
        public static void Register(RVLoadContext context)
        {
            context.QueueLoad("oolActionButton", RVToolActionButtonModule.Load);
        }

		public static void Load(RVLoadContext context)
		{
		    context.RegisterType("ToolActionButton", typeof(Infragistics.Reveal.Controls.Layouts.ToolActionButton));
            Infragistics.Reveal.Controls.Description.ToolActionButtonDescriptionModule.Register(context.ComponentRenderer.Context);
		}
    }
}
