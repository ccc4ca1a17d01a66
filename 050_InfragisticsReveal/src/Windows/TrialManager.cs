/*
 * Exposes one internal static entry point that receives a WPF DependencyObject for watermarking.
 */
#region Using directives

using System.Windows;
using System.Windows.Controls;
using Infragistics.Reveal.Shared;

#endregion

namespace Infragistics.Reveal.Windows
{
	internal static class TrialManager
	{
		internal static void AddWatermark(DependencyObject element)
		{
		}

	}
}
