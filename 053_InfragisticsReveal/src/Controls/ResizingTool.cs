using System.Collections.Generic;
using System.Windows;
using System.Windows.Input;
using Infragistics.Reveal.Controls;

namespace Infragistics.Reveal.Controls
{
	/// <summary>
	/// Resizes an element from one of the Handles.
	/// </summary>
	public class ResizingTool : Tool, ICancelableTool
	{
        private Point _prevPoint;
        private ThumbNode _thumbNode;
        private List<ThumbNode> _thumbNodes;
	    private bool _canceled;

	    public ResizingTool(InteractiveControl view)
			: base(view)
		{
			_thumbNodes = new List<ThumbNode>();
		}

	    #region ICancelableTool Members

	    /// <summary>
	    /// The explicit implementation reads and writes the same flag that Start clears and Escape
	    /// sets.
	    /// </summary>
	    bool ICancelableTool.IsCanceled
	    {
	        get
	        {
                return IsCanceled;
	        }
	        set
	        {
                IsCanceled = value;
	        }
	    }

	    #endregion

        private Point PrevPoint
        {
            get { return _prevPoint; }
            set { _prevPoint = value; }
        }

		private ThumbNode ThumbNode
		{
            get { return _thumbNode; }
            set { _thumbNode = value; }
		}


        private List<ThumbNode> ThumbNodes
        {
            get { return _thumbNodes; }
            set { _thumbNodes = value; }
        }

        private bool IsCanceled
        {
            get { return _canceled; }
            set { _canceled = value; }
        }

        /// <summary>
        /// When dragging the Resize Handle, the Resizing Tool is selected.
        /// Application checks if can resize the element Figures and sets _thumbNode to the one to be modified.
        /// </summary>
        public override bool CanStart(MouseButtonEventArgs e)
		{
            // The resize starts only when the hit element is a ThumbNode and the point also lies
            // on its resize thumb. A null hit or any other element type returns false and stores
            // nothing.
            Point point = LastInput.DocMousePosition;

            InteractiveElement element = View.HitTest(point);
            if (element != null)
            {
                ThumbNode thumbNode = element as ThumbNode;
                if (thumbNode != null && thumbNode.HitResizeThumb(point) != null)
                {
                    ThumbNode = thumbNode;
                    // This is the anchor for the first move delta. Without it, the first move
                    // would measure from a stale point.
                    PrevPoint = point;
                    return true;
                }
            }
            return false;
        }

        /// <summary>
		/// Provides MouseMove action.
        /// Overloaded Resize
        /// Passes in MouseButtonEventArgs obj
		/// </summary>
        public void MouseMove(MouseButtonEventArgs e)
        {
            Point point = LastInput.DocMousePosition;
            // PrevPoint moves to the current point before DoResize, so DoResize receives only the
            // step since the last move. For example, going from (10,20) to (13,18) passes (3,-2).
            double movedX = point.X - PrevPoint.X;
            double movedY = point.Y - PrevPoint.Y;
            Point len = new Point(movedX, movedY);
            PrevPoint = point;
            ThumbNode.DoResize(len);
        }

        /// <summary>
        /// Provides MouseMove action.
        /// Default Resize
		/// </summary>
		public override void MouseMove()
		{
            Point point = LastInput.DocMousePosition;
            double movedX = point.X - PrevPoint.X;
            double movedY = point.Y - PrevPoint.Y;
            Point len = new Point(movedX, movedY);
            PrevPoint = point;
            ThumbNode.DoResize(len);
		}

		/// <summary>
		/// Provides KeyDown action. Can cancel the Resizing calling StopTool.
		/// </summary>
		public override void KeyDown()
		{
			base.KeyDown();
			if (LastInput.Key == Key.Escape)
			{
				// The flag is set before StopTool so that Stop hands true to Finish. Mouse-up
				// never sets it, so a button release passes false.
				IsCanceled = true;
				StopTool();
			}
		}

		public override void MouseLeftButtonUp(MouseButtonEventArgs e)
		{
			StopTool();
		}
        /// <summary>
        /// Provides Start action. Starts the Resizing on the selected thumb.
        /// </summary>
        public override void Start()
        {
            base.Start();
            ThumbNode.Start();
            // The flag is reset on every start so that an Escape from an earlier resize does not
            // carry over.
            IsCanceled = false;
        }

		/// <summary>
		/// Provides Stop action. Stops the Resizing commiting the changes unless it was canceled.
		/// </summary>
		public override void Stop()
		{
			ThumbNode.Finish(IsCanceled);
			base.Stop();
		}
	}
}
