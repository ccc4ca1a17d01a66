/*
 * Owns the pivot grid's horizontal and vertical scroll bars and keeps their ranges in step with
 * the cell area. Verify does work only while the dirty flag is set, which it is at creation and
 * after Dirty. It measures the client area left after the row header, column header, drop areas
 * and scroll bars, and enables each bar only when the cells overflow it. It also decides whether
 * the horizontal bar scrolls the cells or the row header area. Scroll, the mouse wheel handler and
 * the bars' ValueChanged events all end by dirtying the control element. The isVerifying and
 * suspended flags mute ValueChanged while Verify or Scroll set the values themselves.
 */
using System;
using System.Linq;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win.UltraWinScrollBar;
using Infragistics.Shared;
using Infragistics.Win.UltraWinPivotGrid.Data;

namespace Infragistics.Win.UltraWinPivotGrid.Internal
{
    internal class ScrollManager
    {
        private UltraPivotGrid control;

        #region Constructor

        internal ScrollManager(UltraPivotGrid control)
        {
            this.control = control;
        }

		#endregion //Constructor

		#region Infrastructure

		/// <summary>
		/// Set by Verify: RowHeaders when the row header area is wider than the control can show,
		/// otherwise Columns.
		/// </summary>
		internal HScrollMode HorizontalScrollMode
		{
			get
			{
				return this.hScrollMode;
			}
		}

		#endregion // Infrastructure

		#region Scrollbars

		private ScrollBarInfo hScroll;
        private ScrollBarInfo vScroll;

        /// <summary>
        /// Created on first access and hooked to OnScrollValueChanged at that point, so the handler
        /// is attached once per bar until Dispose drops the bar.
        /// </summary>
        internal ScrollBarInfo HScroll
        {
            get
            {
                if (this.hScroll == null)
                {
                    this.hScroll = new ScrollBarInfo(control, Orientation.Horizontal, null);
                    this.hScroll.ValueChanged += this.OnScrollValueChanged;
                }

                return this.hScroll;
            }
        }

        internal ScrollBarInfo VScroll
        {
            get
            {
                if (this.vScroll == null)
                {
                    this.vScroll = new ScrollBarInfo(control, Orientation.Vertical, null);
                    this.vScroll.ValueChanged += this.OnScrollValueChanged;
                }

                return this.vScroll;
            }
        }
        #endregion //Scrollbars

        #region Mouse Wheel

        /// <summary>
        /// Each wheel event moves one small change, and only the sign of Delta counts, so a delta
        /// of 240 moves as far as 120. A negative Delta scrolls forward and a positive one scrolls
        /// back. The vertical bar is used when enabled, else the horizontal one, else nothing
        /// moves.
        /// </summary>
        internal void OnMouseWheel(HandledMouseEventArgs args)
        {
            int delta = args.Delta < 0 ? 1 : -1;

            Point scrollLocation = this.ScrollPosition;
            if (this.VScroll.Enabled)
            {
                scrollLocation.Y += this.VScroll.SmallChange * delta;
            }
            else if (this.HScroll.Enabled)
            {
                scrollLocation.X += this.HScroll.SmallChange * delta;
            }

            // Scroll based on the scroll position instead of the delta.
            // 
            this.Scroll(scrollLocation, true);
        }

		#endregion //Mouse Wheel

		#region Event Handlers

		bool isVerifying;
        bool suspended;

        /// <summary>
        /// Ignores changes made by Verify or Scroll themselves. Any other change dirties the
        /// control element.
        /// </summary>
        private void OnScrollValueChanged(object sender, EventArgs e)
        {
            if (this.isVerifying || this.suspended)
                return;

            Orientation orientation = (sender == this.vScroll)
                                      ? Orientation.Vertical
                                      : Orientation.Horizontal;
            control.ControlElement.Dirty(true, false); // false - don't include area scroll regions
        }

		#endregion //Event Handlers

		#region APIs

		public Point ScrollPosition
        {
            get
            {
                return new Point(this.HScroll.Value, this.VScroll.Value);
            }
        }

        /// <summary>
        /// Clamps each coordinate to the range 0 to the bar's MaximumDragValue; with a maximum of
        /// 300, a request of 450 becomes 300 and -20 becomes 0. Both values are set with
        /// notifications suspended, so only the one dirty call below follows, and unlike the event
        /// handler it includes the area scroll regions.
        /// </summary>
        public void Scroll(Point newPos, bool dirtyView = true)
        {
			int xx = Math.Min(newPos.X, this.HScroll.MaximumDragValue);
            xx = Math.Max(xx, 0);

            int yy = Math.Min(newPos.Y, this.VScroll.MaximumDragValue);
            yy = Math.Max(yy, 0);

            // Suspend value changed notifications while the values are set.
            // 
            try
            {
                this.suspended = true;

                this.HScroll.Value = xx;
                this.VScroll.Value = yy;
            }
            finally
            {
                this.suspended = false;
            }

            if ( dirtyView )
                control.ControlElement.Dirty(true, true);
        }

        /// <summary>
        /// Moves one bar by delta with the same clamping, for example value 100, delta 50 and
        /// maximum 120 give 120. Notifications are not suspended here, so a resulting ValueChanged
        /// is handled as well.
        /// </summary>
        public void Scroll(Orientation orientation, int delta, bool dirtyView = true)
        {
            int val = 0;
            switch (orientation)
            {
                case Orientation.Horizontal:
                    val = this.HScroll.Value + delta;
                    val = Math.Min(val, this.HScroll.MaximumDragValue);
                    val = Math.Max(val, 0);

                    this.HScroll.Value = val;

                    break;
                case Orientation.Vertical:
                    val = this.VScroll.Value + delta;
                    val = Math.Min(val, this.VScroll.MaximumDragValue);
                    val = Math.Max(val, 0);

                    this.VScroll.Value = val;

                    break;
            }

            if ( dirtyView )
                control.ControlElement.Dirty(true, false); // false - don't include area scroll regions
        }

		#endregion //APIs

		#region Verify

		/// <summary>
		/// Starts true, so the first Verify always calculates the scroll bars.
		/// </summary>
		bool dirty = true;

        public void Dirty()
        {
            this.dirty = true;
        }

        internal enum HScrollMode
        {
            Columns,
            RowHeaders
        }

        private HScrollMode hScrollMode;

        #region Verify

        /// <summary>
        /// Returns at once unless dirty, and clears the flag before doing the work. Reads DataView
        /// without a null check, so a data view must exist.
        /// </summary>
        public void Verify()
        {
            if (!this.dirty)
                return;

            this.dirty = false;

            try
            {
                isVerifying = true;

                // cache properties
                //
                UIElement controlElem = control.UIElement;
                OlapDataView dataView = control.DataView;

                Size cellAreaSize = dataView.CellAreaSize;

                UltraPivotGrid pivotGrid = control;
                Metrics metrics = control.Metrics;
                Size controlSize = metrics.GetControlSize(false, true);

                // The Height should also contain space for the column
                // header and top of control and bottom of control padding

                Size clientSize = controlSize;
                Size colHeader = dataView.ColumnHeaderAreaSize;
                Size rowHeader = dataView.RowHeaderAreaSize;

                Control ctrl = controlElem.Control;
                // Example: a control 800 wide with a 200-wide row header and a 17-wide scroll bar
                // leaves 583 for the cells.
                clientSize.Width -= rowHeader.Width + ScaledSystemInformation.GetVerticalScrollBarWidth(ctrl);
                clientSize.Height -= colHeader.Height + ScaledSystemInformation.GetHorizontalScrollBarHeight(ctrl);

                // Subtract the drop areas height.
                //
                Metrics.Layout metricsLayout = metrics.CalcLayout(control.Size, colHeader, rowHeader,
                    control.Metrics.DropAreaMinHeight, control.RowAreaWidth, 
                    dataView.HasRows, dataView.HasColumns);

                clientSize.Height -= metricsLayout.FilterDropAreaBounds.Height;
                clientSize.Height -= metricsLayout.ColumnDropAreaBounds.Height;

                // determine delta
                //
                int deltaX = cellAreaSize.Width - clientSize.Width;
                // A positive delta means the cells overflow the space. A bar is enabled only then,
                // and only while that space is not negative.
                int deltaY = cellAreaSize.Height - clientSize.Height;

                VScroll.Enabled = (clientSize.Height >= 0) && deltaY > 0;
                HScroll.Enabled = (clientSize.Width >= 0) && deltaX > 0;

                // initialize scrollbars
                //
                int xValue = HScroll.Value;
                int yValue = VScroll.Value;

                // The old values are saved, set to 0 while the range is rebuilt, and then restored
                // clamped to the new MaximumDragValue.
                HScroll.Value = 0;
                VScroll.Value = 0;

                HScroll.Minimum = 0;
                VScroll.Minimum = 0;

                // A disabled bar gets a maximum of 0.
                HScroll.Maximum = !HScroll.Enabled ? 0 : cellAreaSize.Width;
                VScroll.Maximum = !VScroll.Enabled ? 0 : cellAreaSize.Height;

                HScroll.SmallChange = metrics != null ? metrics.DefaultHeaderSize.Width : Metrics.DefaultHeaderSizeNormal.Width;

                // A page is the visible width, falling back to the small change when there is no
                // positive space.
                HScroll.LargeChange = clientSize.Width > 0 ? clientSize.Width : HScroll.SmallChange;

                VScroll.SmallChange = metrics != null ? metrics.DefaultHeaderSize.Height : Metrics.DefaultHeaderSizeNormal.Height;

                VScroll.LargeChange = clientSize.Height > 0 ? clientSize.Height : VScroll.SmallChange;

                // verify that our rect is fit within the scroll region (and adjust our rect)
                //
                HScroll.Value = Math.Min(xValue, HScroll.MaximumDragValue);
                VScroll.Value = Math.Min(yValue, VScroll.MaximumDragValue);

				// When the row header area is too large to fit in the visible area of the control, show
				// horizontal scroll bar for the row header area.
				// 
				if ( clientSize.Width < 0 )
				{
					this.hScrollMode = HScrollMode.RowHeaders;
					HScroll.Value = 0;
					HScroll.Minimum = 0;
					HScroll.Maximum = 0;
					HScroll.Maximum = Math.Max( rowHeader.Width, 0 );
					HScroll.LargeChange = Math.Max( controlSize.Width, 0 );
					HScroll.SmallChange = metrics.DefaultHeaderSize.Width;
					HScroll.Value = Math.Min( xValue, HScroll.MaximumDragValue );

					// Make sure it's enabled
					HScroll.Enabled = true;
				}
				else
				{
					this.hScrollMode = HScrollMode.Columns;
				}
			}
            finally
            {
                isVerifying = false;
            }
        }
        #endregion //Verify
    


		#endregion //Verify

		#region Dispose

		/// <summary>
		/// Disposes both bars, skipping any that were never created, and clears the control
		/// reference.
		/// </summary>
		internal void Dispose()
        {
            if (this.hScroll != null)
            {
                this.hScroll.Dispose();
                this.hScroll = null;
            }

            if (this.vScroll != null)
            {
                this.vScroll.Dispose();
                this.vScroll = null;
            }

            this.control = null;
        }

        #endregion //Dispose
    }
}
