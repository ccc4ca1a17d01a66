/*
 * Pairs a NativeUIToolPanel with its ToolAction and an offset. It forwards size queries, refreshes
 * and size changes straight to that panel.
 */
namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	internal class PanelInfo
	{
		public double Offset { get; set; }
		public NativeUIToolPanel Panel { get; set; }
		public ToolAction AssociatedAction { get; set; }

		public PanelInfo(ToolAction associatedAction, NativeUIToolPanel panel, double offset)
		{
			this.AssociatedAction = associatedAction;
			this.Panel = panel;
			this.Offset = offset;
		}
		

		public System.Windows.Size GetDesiredSize()
		{
			// Positive infinity in both dimensions asks the panel for its natural size, with no
			// limit imposed.
			return this.Panel.GetDesiredSize(new System.Windows.Size(double.PositiveInfinity, double.PositiveInfinity));
		}

		public void Refresh()
		{
			this.Panel.Refresh();
		}

		public void NotifySizeChanged(System.Windows.Size size)
		{
			this.Panel.NotifySizeChanged(size);
		}

	}
}
