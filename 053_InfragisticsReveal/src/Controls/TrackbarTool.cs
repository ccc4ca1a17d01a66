using System.Windows.Input;
using Infragistics.Reveal.Controls;

namespace Infragistics.Reveal.Controls
{
	/// <summary>
	/// Shows what to do when selecting the Track shape. Can drag the current selection thumb on the track.
	/// </summary>
	public class TrackbarTool : Tool
	{
		XamZoombar zoombar;

		public TrackbarTool(InteractiveControl view) : base(view)
		{	 
			// Start and Stop dereference zoombar, so the view must be a XamZoombar. Any other view
			// leaves this null.
			zoombar = view as XamZoombar;
		}

		/// <summary>
		/// Returns true when the track shape was selected.
		/// </summary>
        public override bool CanStart(MouseButtonEventArgs e)
		{
			// Only a TrackShape hit starts the tool. A null hit or any other element returns
			// false.
			if (View.HitTest(View.LastInput.DocMousePosition) is TrackShape)
				return true;
			return false;
		}

		/// <summary>
		/// Provides Start action. It will move the range selection (keeping its size) to a place between _startThumb and _endThumb.
		/// </summary>
        public override void Start()
		{
			base.Start();

            // The click point is converted to a value on the zoombar's scale, and the selection is
            // moved there.
            double value = zoombar.CalculateValue(LastInput.DocMousePosition);
			zoombar.MoveTo(value, false);
		}

		/// <summary>
		/// Provides MouseLeftButtonUp action. Stops the TrackbarTool.
		/// </summary>
        public override void MouseLeftButtonUp(MouseButtonEventArgs e)
		{
			base.MouseLeftButtonUp(e);
			StopTool();
		}

		/// <summary>
		/// Provides Stop action. Calls the zoombar to stop moving.
		/// </summary>
		public override void Stop()
		{
			zoombar.StopMove();
			base.Stop();
		}

	}

	/// <summary>
	/// The class for TrackShape.
	/// </summary>
	class TrackShape : ShapeElement
	{
		/// <summary>
		/// This wraps an existing element so CanStart can recognise it by type. Its overrides draw
		/// and remove nothing.
		/// </summary>
		public TrackShape(System.Windows.FrameworkElement frameworkElement)
        {
            this.FrameworkElements.Add(frameworkElement);
        }

        protected override void ChangeFrameworkElementSettings(System.Windows.FrameworkElement frameworkElement)
        {
        }

		public override void Render()
		{
		}

		public override void Remove()
		{
		}
	}
}
