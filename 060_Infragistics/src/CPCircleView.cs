/*
 * Rounds its corners by half of the larger side, so a square view renders as a circle.
 */
using System;
using System.Windows;

namespace Infragistics
{
	public class CPCircleView : CPView
	{
		public CPCircleView(string contextId) : base(contextId)
		{
		}
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			var dim = Math.Max(w, h);
			SetCornerRadius(dim / 2);
		}
	}
}
