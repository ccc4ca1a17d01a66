/*
 * Plugs the ListPanel control into a load context. Register queues Load under the module's name.
 * Load then maps 'ListPanel' to XamListPanel, registers the list panel description module with the
 * renderer's context, and adds creators for four ListPanel events.
 */
namespace Infragistics
{
using System;
	
public class RVListPanelModule
{

		public static void Register(Infragistics.RVLoadContext context)
		{
			// Load runs later, when the context processes its queue, not during Register.
			context.QueueLoad("RVListPanelModule", Load);
		}

		public static void Load(Infragistics.RVLoadContext context)
		{
			context.RegisterType("ListPanel", typeof(Infragistics.Reveal.Controls.Layouts.XamListPanel));

			Infragistics.Reveal.Controls.Description.ListPanelDescriptionModule.Register(context.ComponentRenderer.Context);

			// Each event creator wraps a generic callback in the event's typed handler; the
			// handler drops the sender and passes only the event arguments to the callback.
			context.RegisterEventCreator("ListPanel", "ContentRefreshed", (Action<Object> act) => {
				return (Infragistics.Reveal.Controls.Layouts.ListPanelContentRefreshedEventHandler)((object sender, Infragistics.Reveal.Controls.Layouts.ListPanelContentRefreshedEventArgs args) =>
				{
					act(args);
				});
			});
			context.RegisterEventCreator("ListPanel", "RowUpdating", (Action<Object> act) => {
				return (Infragistics.Reveal.Controls.Layouts.ListPanelTemplateItemUpdatingEventHandler)((object sender, Infragistics.Reveal.Controls.Layouts.ListPanelTemplateItemUpdatingEventArgs args) =>
				{
					act(args);
				});
			});
			context.RegisterEventCreator("ListPanel", "ItemWidthRequested", (Action<Object> act) => {
				return (Infragistics.Reveal.Controls.Layouts.ListPanelTemplateWidthRequestedEventHandler)((object sender, Infragistics.Reveal.Controls.Layouts.ListPanelTemplateWidthRequestedEventArgs args) =>
				{
					act(args);
				});
			});
			context.RegisterEventCreator("ListPanel", "ItemHeightRequested", (Action<Object> act) => {
				return (Infragistics.Reveal.Controls.Layouts.ListPanelTemplateHeightRequestedEventHandler)((object sender, Infragistics.Reveal.Controls.Layouts.ListPanelTemplateHeightRequestedEventArgs args) =>
				{
					act(args);
				});
			});


		}

}
}
