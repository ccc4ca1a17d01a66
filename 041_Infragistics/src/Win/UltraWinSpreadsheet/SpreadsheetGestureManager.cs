using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Infragistics.Win.Touch;
using Infragistics.Win.UltraWinSpreadsheet.UIElements;
using Infragistics.Controls.Core;

namespace Infragistics.Win.UltraWinSpreadsheet
{
    /// <summary>
    /// Class which monitors gestures against a spreadsheet pane and performs scrolling based
    /// on pixel level calculations. This is necessary because item level calculations are so
    /// coarse that they don't allow a really fluid touch based scrolling.
    /// </summary>
    /// <remarks>
    /// This class is focused specifically on the Spreadsheet and relies on several methods and pieces of
    /// knowledge of the internal of the Pane element/ScrollRegion to make it happen happen,
    /// and as a result is really not a good candidate to be an IGestureMonitor.
    /// </remarks>
    internal class SpreadsheetGestureManager
    {

        #region Nested Enumerations

        /// <summary>
        /// Free scrolls both axes; Horizontal and Vertical zero the other axis for the rest of the
        /// gesture; Inactive is the state between gestures.
        /// </summary>
        enum PanMode
        {
            Inactive,
            Horizontal,
            Vertical,
            Free
        }

        #endregion //Nested Enumerations

        #region Constants

        // Constants used to determine when/how we move into one of two panning direction modes.
        const double DIRECTIONAL_THRESHOLD = 0.25;

        /// <summary>
        /// Time in milliseconds before a press and hold gesture counts.
        /// </summary>
        internal const int PRESS_HOLD_DELAY_MILLIS = 500;

        /// <summary>
        /// Number of pan points gathered before the direction is chosen.
        /// </summary>
        const int BUFFER_SIZE = 32;

        #endregion //Constants

        #region Instance Data

        Gesture currentGesture;

        // We use a list of recent mouse movements to determine whether we should move into
        // X or Y only panning.
        List<Point> buffer;

        PanMode mode;
        /// <summary>
        /// Set once the buffer has been read. When multi-directional panning is off, this fixes the
        /// mode until the gesture ends.
        /// </summary>
        bool panModeDetermined;

        Point? lastLocation;

        #endregion //Instance Data

        #region Constructor

        /// <summary>
        /// Constructs an instance of a gesture manager.
        /// </summary>
        /// <param name="paneElement">Element to monitor the gestures for.</param>
        /// <param name="allowMultiDirectionalPanning">Indicates if scrolling in both X and Y directions is allowed - or if we move into one direction until the gesture is finished.</param>
        /// <param name="onEndHandler"></param>
        public SpreadsheetGestureManager(SpreadsheetPaneUIElement paneElement, 
            VoidDelegate onEndHandler, bool allowMultiDirectionalPanning = false)
        {
            if (paneElement == null)
                throw new ArgumentNullException("paneElement");

            this.PaneElement = paneElement;
            this.OnEndHandler = onEndHandler;
            this.AllowMultiDirectionalPanning = allowMultiDirectionalPanning;
        }

        #endregion //Constructor

        #region Properties

        /// <summary>
        /// Indicates whether at the beginning of a gesture the direction that you
        /// are scrolling in is indicative of the overall direction of the full gesture (limiting
        /// scrolling to that axis until the ge4sture has completed and restarted) or if scrolling
        /// can occur in both axes simultaneously.
        /// </summary>
        public bool AllowMultiDirectionalPanning { get; set; }

        VoidDelegate OnEndHandler { get; set; }

        SpreadsheetPaneUIElement PaneElement { get; set; }

        #endregion //Properties

        #region Accessors

        UltraSpreadsheet Control { get { return this.PaneElement.Control as UltraSpreadsheet; } }

        #endregion //Accessors

        #region Methods

        /// <summary>
        /// Call this method to start monitoring for gestures.
        /// </summary>
        /// <param name="gesture"></param>
        /// <param name="clientPos"></param>
        public void Start(Gesture gesture, Point clientPos)
        {
            // The buffer is reused between gestures so it is not allocated again each time.
            if (this.buffer == null)
                this.buffer = new List<Point>(BUFFER_SIZE);

            else
                this.buffer.Clear();

            // The first thing we do is assume that moving here is straightforward. This supports
            // panning that's not one direction at a time.
            this.mode = PanMode.Free;
            this.panModeDetermined = false;

            this.lastLocation = clientPos;
            this.currentGesture = gesture;

            var pane = this.PaneElement.Pane;

            // We'll use pixel level scrolling to take over for the duration of the gesture.
            // When we call End we stop using pixel level scrolling and go back to using items
            // per level odometer-based scrolling.
            var columnScrollRegion = pane.ColumnScrollRegion;
            var rowScrollRegion = pane.RowScrollRegion;

            // Pixel-level scrolling stays on in both regions until End, so every Start must be
            // paired with an End.
            columnScrollRegion.Implementation.ScrollInfo.EnterPixelLevelScrolling();
            rowScrollRegion.Implementation.ScrollInfo.EnterPixelLevelScrolling();
        }

        /// <summary>
        /// Call this method to handle a gesture event.
        /// </summary>
        /// <returns>True if the gesture event was handled.</returns>
        public bool HandleGesture(GestureEventArgs args)
        {
            // Events for a gesture other than the one started, or already handled, are left for
            // other handlers.
            if (args.Gesture != this.currentGesture)
                return false;

            if (args.Handled)
                return false;

            switch (this.currentGesture)
            {
                case Gesture.Pan:
                    return this.ProcessPanGesture(args as PanGestureEventArgs);
                case Gesture.PressAndHold:
                    return this.ProcessPressAndHoldGesture(args as PressAndHoldGestureEventArgs);
                default:
                    return false;
            }
        }

        bool ProcessPressAndHoldGesture(PressAndHoldGestureEventArgs args)
        {
            // Stops the raw press from turning into a left mouse down and hides the system
            // feedback, so only the right click below is sent.
            args.SendMouseDown = false;
            args.ShowIndicator = false;

            // Each PressAndHold gesture gets a start event, and then some number
            // of events denoting what time has elapsed since the start. When we get 
            // the start indicate that we want to initiate a right click.
            if(args.TimeElapsed == 0)
            {
                var controlElement = this.PaneElement.ControlElement;
                if (controlElement != null)
                {
                    try
                    {
                        // The right button is reported for the length of the simulated press;
                        // finally clears it even if ProcessMouseDown throws.
                        MouseProxy.MouseButtons = MouseButtons.Right;

                        var msgArgs =
                            new MouseEventArgs(MouseButtons.Right, 1, args.Location.X, args.Location.Y, 0);

                        var captureElement = controlElement.ElementWithMouseCapture;

                        // This will mean that we really will end up showing the
                        // right click menu.
                        controlElement.ProcessMouseDown(controlElement.Control, msgArgs);

                        args.Handled = true;
                    }
                    finally
                    {
                        MouseProxy.MouseButtons = null;
                    }
                }
            }

            return args.Handled;
        }

        private PanMode FlushBuffer(SpreadsheetPane pane)
        {
            if (!this.AllowMultiDirectionalPanning && this.panModeDetermined)
                // After the first time, we continue operating in the mode that we determined we should be in.
                return this.mode;

            var count = this.buffer.Count;
         
            // We base our guess as to what direction we'd like to scroll in agin here,
            // but only when we've filled as much of the buffer as possible.
            if ( count <= BUFFER_SIZE)
                return this.mode;

            this.panModeDetermined = true;

            double dpiX = pane.ColumnScrollRegion.Implementation.DpiX;
            double dpiY = pane.ColumnScrollRegion.Implementation.DpiX;

            // At 96 dpi the threshold is (int)(96 * 0.25) = 24 pixels on each axis.
            int horzThreshold = (int)(dpiX * DIRECTIONAL_THRESHOLD);
            int vertThreshold = (int)(dpiY * DIRECTIONAL_THRESHOLD);

            // Find the total horizontal and vertical delta since the start of the recent movements.

            int minX = int.MaxValue;
            int maxX = int.MinValue;

            int minY = int.MaxValue;
            int maxY = int.MinValue;

            for (int i = 0; i < count; i++)
            {
                var p = this.buffer[i];

                minX = Math.Min(minX, p.X);
                maxX = Math.Max(maxX, p.X);

                minY = Math.Min(minY, p.Y);
                maxY = Math.Max(maxY, p.Y);
            }

            var deltaX = maxX - minX;
            var deltaY = maxY - minY;

            this.buffer.Clear();

            // Movement under 24 px on X with more than 24 px on Y, both at 96 dpi, locks to
            // vertical. Equal to the threshold on either axis stays Free.
            if (deltaX < horzThreshold && deltaY > vertThreshold)
                return PanMode.Vertical;

            if (deltaY < vertThreshold && deltaX > horzThreshold)
                return PanMode.Horizontal;

            return PanMode.Free;
        }

        bool ProcessPanGesture(PanGestureEventArgs args)
        {
            if (args == null)
                return false;

            var pane = this.PaneElement.Pane;

            var count = this.buffer.Count;
            
            // The first event after a restart with no last location scrolls nothing.
            var delX = this.lastLocation.HasValue ? args.Location.X - this.lastLocation.Value.X : 0;
            var delY = this.lastLocation.HasValue ? args.Location.Y - this.lastLocation.Value.Y : 0;

            this.lastLocation = args.Location;

            // Points are added until there are 33; the next event then runs FlushBuffer, which
            // empties the buffer and so begins a new sample.
            if (count <= BUFFER_SIZE)
                this.buffer.Add(args.Location);
            else
                this.mode = this.FlushBuffer(pane);

            switch (this.mode)
            {
                case PanMode.Horizontal:
                    delY = 0;
                    break;
                case PanMode.Vertical:
                    delX = 0;
                    break;
            }

            var scrolled = 0.0;
            int delta;

            if (delX != 0)
            {
                delta = delX < 0 ? -1 : 1;
                // The sign is flipped so content follows the finger. Dragging right by 10 px
                // scrolls columns back by 10 px converted to item units.
                delta *= -1;
                scrolled = pane.ColumnScrollRegion.Implementation.ConvertPixelsToItemUnits(Math.Abs(delX));
                pane.ColumnScrollRegion.Implementation.ScrollInfo.Scroll(scrolled * delta);
            }

            if (delY != 0)
            {
                delta = delY < 0 ? -1 : 1;
                delta *= -1;
                scrolled = pane.RowScrollRegion.Implementation.ConvertPixelsToItemUnits(Math.Abs(delY));
                pane.RowScrollRegion.Implementation.ScrollInfo.Scroll(scrolled * delta);
            }

            // If I set this to false then the rest of the Horizontal movement gets
            // lost and I see no scrolling.
            args.Handled = true;

            return args.Handled;
        }

        /// <summary>
        /// Call this method to end monitoring for gestures and do cleanup.
        /// </summary>
        public void End()
        {
            this.currentGesture = Gesture.None;
            this.lastLocation = null;

            if (this.buffer != null)
                this.buffer.Clear();

            this.mode = PanMode.Inactive;

            // The pane is read again here, so PaneElement must still have a pane when End is
            // called.
            var pane = this.PaneElement.Pane;

            var columnScrollRegion = pane.ColumnScrollRegion;
            var rowScrollRegion = pane.RowScrollRegion;

            columnScrollRegion.Implementation.ScrollInfo.ExitPixelLevelScrolling();
            rowScrollRegion.Implementation.ScrollInfo.ExitPixelLevelScrolling();

            if (this.OnEndHandler != null)
                this.OnEndHandler();
        }

        #endregion //Methods
    }
}
