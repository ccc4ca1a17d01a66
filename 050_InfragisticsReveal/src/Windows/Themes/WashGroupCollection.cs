using System.Collections.ObjectModel;
using Infragistics.Reveal.Windows.Themes;
using System.Windows;

namespace Infragistics.Reveal.Windows.Themes
{
	/// <summary>
	/// Collection for <see cref="WashGroup"/> elements.
	/// </summary>
	public class WashGroupCollection : ObservableCollection<WashGroup>
	{
	}
}
