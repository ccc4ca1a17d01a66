/*
 * Event data for a scroller's scrolling event, holding the horizontal and vertical scroll amounts
 * as settable doubles.
 */
using System;
using System.Windows;

namespace Infragistics.Reveal.Controls.Navigation.Implementation
{
	[System.Runtime.CompilerServices.DontObfuscate]
	internal class ScrollerScrollingEventArgs : EventArgs
	{
		public double DeltaX { get; set; }
		public double DeltaY { get; set; }
	}
}
