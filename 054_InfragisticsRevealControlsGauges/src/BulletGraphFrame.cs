/*
 * Defines a linear graph frame whose constructor installs a bullet-graph scale frame, so each new
 * frame starts with a non-null scale frame.
 */
using System.Windows;
using System.ComponentModel;

namespace Infragistics.Reveal.Controls.Gauges
{
	[EditorBrowsable(EditorBrowsableState.Never)]
	public class BulletGraphFrame : LinearGraphFrame
	{
		public BulletGraphFrame()
		{
			this.ScaleFrame = new BulletGraphScaleFrame();
		}

		public override LinearGraphScaleFrame ScaleFrame { get; set; }
	}
}
