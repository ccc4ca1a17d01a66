using System.Runtime.CompilerServices;
namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	/// <summary>
	/// Represents the method that will handle the <see cref="ListPanel.TemplateWidthRequested">TemplateWidthRequested</see> event of a <see cref="ListPanel">ListPanel</see>.
	/// </summary>
	[Widget]
	internal delegate void ListPanelTemplateWidthRequestedEventHandler(object sender, ListPanelTemplateWidthRequestedEventArgs args);
}
