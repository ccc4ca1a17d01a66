/*
 * Finds the first Panel on a path that starts at the application's main window and always descends
 * through the first visual child.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace Infragistics.Reveal
{
	internal static class Utility
	{
		internal static Panel ResolveRootPanel()
		{
			UIElement element = Application.Current.MainWindow;
			while (element != null && !(element is Panel))
			{
				// Siblings after index 0 are never searched, and a childless element ends the
				// walk, so the method returns null.
				element = VisualTreeHelper.GetChildrenCount(element) > 0
					? VisualTreeHelper.GetChild(element, 0) as UIElement
					: null;
			}

			return element as Panel;
		}		
	}
}
