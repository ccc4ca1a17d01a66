using System.Windows.Input;
using Infragistics.Reveal.Controls;

namespace Infragistics.Reveal.Controls.Inputs
{ 
		/// <summary>
		/// Called to notify when an keyboard key changes.
		/// </summary>
		/// <param name="sender">The event source.</param>
		/// <param name="args">The event arguments.</param>
	[Xam.Widget]
	[Uwp.Widget]
		[Wpf.Widget]
		public delegate void KeyEventHandler(object sender, KeyEventArgs args);
}
