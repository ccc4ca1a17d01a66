using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Controls;
using System.Windows.Input;
using Infragistics.Reveal.Windows.Commands;



namespace Infragistics.Reveal.Windows.Controls
{
	#region XamCarouselPanelCommands

	/// <summary>
	/// Provides the navigation commands supported by the <see cref="XamCarouselPanel"/>.
	/// </summary>
	public class XamCarouselPanelCommands : Infragistics.Reveal.Windows.Commands.Commands<XamCarouselPanel>
	{

		#region EventHandlers


		/// <summary>
		/// The four commands pass 1, 2, 4 and 8 as the last constructor argument, so each command
		/// has its own single bit.
		/// </summary>
		public static readonly RoutedCommand NavigateToNextItem = new Infragistics.Reveal.Windows.Commands.IGRoutedCommand("NavigateToNextItem", typeof(XamCarouselPanelCommands), 0L, 1L);


		public static readonly RoutedCommand NavigateToPreviousItem = new Infragistics.Reveal.Windows.Commands.IGRoutedCommand("NavigateToPreviousItem", typeof(XamCarouselPanelCommands), 0L, 2L);


		public static readonly RoutedCommand NavigateToNextPage = new Infragistics.Reveal.Windows.Commands.IGRoutedCommand("NavigateToNextPage", typeof(XamCarouselPanelCommands), 0L, 4L);


		public static readonly RoutedCommand NavigateToPreviousPage = new Infragistics.Reveal.Windows.Commands.IGRoutedCommand("NavigateToPreviousPage", typeof(XamCarouselPanelCommands), 0L, 8L);

		#endregion EventHandlers

		#region Methods

		/// <summary>
		/// Builds a list of <see cref="CommandWrapper"/> objects
		/// The command wrapper is needed because you cannot specify a key gesture on a command directly get around by specifying a key gesture on a command wrapper to be used by the specific control.
		/// </summary>
		private static Infragistics.Reveal.Windows.Commands.CommandWrapper[] GetCommandWrappers()
		{



			// The wrappers are listed as next item, next page, previous item, previous page, which
			// is not the order the commands are declared in.
			return new Infragistics.Reveal.Windows.Commands.CommandWrapper[]
			{
				new Infragistics.Reveal.Windows.Commands.CommandWrapper(NavigateToNextItem as IGRoutedCommand, null),
				new Infragistics.Reveal.Windows.Commands.CommandWrapper(NavigateToNextPage as IGRoutedCommand, null),
				new Infragistics.Reveal.Windows.Commands.CommandWrapper(NavigateToPreviousItem as IGRoutedCommand, null),
				new Infragistics.Reveal.Windows.Commands.CommandWrapper(NavigateToPreviousPage as IGRoutedCommand, null)
			};
		}

		/// <summary>
		/// Initializes the static commands of <see cref="XamCarouselPanelCommands"/>
		/// </summary>
		static XamCarouselPanelCommands()
		{
			// Static field initializers run before this body, so the four commands already exist
			// when GetCommandWrappers reads them. The runtime runs this only once per application
			// domain.
			Initialize(GetCommandWrappers());
		}


		/// <summary>
		/// Call this on load to inititialize the static Commands. This may need to be called more than once for commands to work properly when there are assembly issues.
		/// </summary>
		public static void LoadCommands()
		{
			// NOTE: This static method intentionally does nothing becuase of the static constructor that is defined.
			// When you call this is will trigger the static constructor and then Commands will be enabled
		}

		#endregion Methods
	}

	#endregion XamCarouselPanelCommands
}
