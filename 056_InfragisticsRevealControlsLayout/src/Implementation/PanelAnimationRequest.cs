/*
 * Carries a panel, the offset it should reach, and a callback Action.
 */
using System;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	internal class PanelAnimationRequest
	{
		public PanelInfo Panel { get; set; }
		public double DesiredOffset { get; set; }
		public Action Callback { get; set; }
	}
}
