using System;
using System.Drawing;
using Infragistics.Win.UltraWinPivotGrid.Internal;
using Infragistics.Win.UltraWinPivotGrid.UIElements;
using Infragistics.Win.UltraWinPivotGrid.Data;
using Infragistics.Shared;
using Infragistics.Win.UltraWinScrollBar;
using Infragistics.Win.AppStyling;
using Infragistics.Olap;
using Infragistics.Olap.Core.Data;

namespace Infragistics.Win.UltraWinPivotGrid.UIElements
{
    /// <summary>
	/// This the main UIElement in the UltraPivotGrid UIElement hierarchy.  It is
	/// the Control's main element used for layout and drawing. 
	/// </summary>
	public class UltraPivotGridUIElement : ControlUIElementBase
	{
		#region Constructor

		// Pass through the control for some of the base constructors.
		//
		/// <summary>
		/// Constructor.
		/// </summary>
		/// <param name="control"></param>
		public UltraPivotGridUIElement(UltraPivotGrid control) : base(control, control) { }

		#endregion Constructor

        #region PivotGrid

        private UltraPivotGrid PivotGrid
        {
            get { return this.Control as UltraPivotGrid; }
        }
        #endregion

        #region UpdateIndicator

        private BusyIndicatorUIElement updateIndicator;
        private System.Windows.Forms.Timer updateTimer;
		private const int UPDATE_TIMER_INTERVAL = 100;

		private BusyIndicatorUIElement UpdateIndicator
		{
			get
			{
				if (this.updateIndicator == null)
					this.updateIndicator = new BusyIndicatorUIElement(this, null);

				return this.updateIndicator;
			}
		}
		#endregion

		#region InitAppearance

		/// <summary>
		/// Sets properties in the appearance according to the object's state.
		/// </summary>
		/// <param name="appearance"></param>
		/// <param name="flags"></param>
		protected override void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags flags)
		{
			UltraPivotGrid pivotGrid = this.PivotGrid;
			if (pivotGrid == null)
				return;

			pivotGrid.AppearanceManager.ResolveControlAppearance(ref appearance, ref flags, true);
		}

		#endregion InitAppearance

		#region Dirty

		/// <summary>
		/// Verifying first makes the child elements exist before they are dirtied; update then
		/// paints synchronously.
		/// </summary>
		internal void Dirty(bool invalidate = true, bool update = true)
		{
			// Verify the child elements so that they get invalidated as well.
			this.VerifyChildElements();
			this.DirtyChildElements(invalidate);

			if (update)
				this.Control.Update();
		}

		#endregion Dirty

		#region Background

		/// <summary>
		/// Overridden. Returns <see cref="BorderStyle"/>
		/// </summary>
		public override UIElementBorderStyle BorderStyle
		{
			get { return this.PivotGrid.BorderStyle; }
		}

		#endregion Background

		#region AppStyling

		/// <summary>
		/// Obtains the resolved UIRole applied for this UIElement
		/// </summary>
		public override UIRole UIRole
		{
			get
			{
				UltraPivotGrid control = this.PivotGrid;

				if (control == null)
					return null;

				string roleName = StyleUtils.ToRoleName(StyleUtils.Role.PivotGrid);

				if (string.IsNullOrEmpty(roleName) == false &&
					control.ComponentRole != null)
				{
					return control.ComponentRole.GetRole(roleName);
				}

				return null;
			}
		}

		#endregion AppStyling

		#region ClipsElements

		protected override bool ClipChildren
		{
			get { return true; }
		}

		#endregion ClipsElements

		#region PositionChildElements

		/// <summary>
		/// Positions the ChildElements.
		/// </summary>
		protected override void PositionChildElements()
		{
			UIElementsCollection recycled = this.ChildElements;

			this.childElementsCollection = null;

			Rectangle rect = this.RectInsideBorders;

			UltraPivotGrid control = this.PivotGrid;
			if (control == null)
				return;

			// Filters, then the view's sort, must be current before any sizes are read from the
			// data view.
			Metrics metrics = control.Metrics;

			OlapDataSource grid = control.OlapData;

			// Make sure Filters are up to date.
			control.ScrollManager.Verify();

			OlapDataView dataView = control.DataView;

			// Defer sorting until the view is verified so it doesn't get replaced after being sorted.
			if (!dataView.IsEmpty)
				dataView.VerifySort();

			int vWidth = ScaledSystemInformation.GetVerticalScrollBarWidth(control);
			int hHeight = ScaledSystemInformation.GetHorizontalScrollBarHeight(control);

			// These are recalculated because of the scaling factor.
			Size headerAreaSize = dataView.ColumnHeaderAreaSize;
			Size rowHeaderAreaSize = dataView.RowHeaderAreaSize;
			Size cellAreaSize = dataView.CellAreaSize;

			// We need to constrain the width of the header/cell areas to what is inside.  
			int maxWidth = rect.Width - rowHeaderAreaSize.Width - vWidth;
			// Header and cell widths are clamped to what is left after the row headers and
			// vertical scrollbar; a negative remainder makes them negative too.
			headerAreaSize.Width = Math.Min(headerAreaSize.Width, maxWidth);
			cellAreaSize.Width = Math.Min(cellAreaSize.Width, maxWidth);

			Rectangle innerRect = rect;
			innerRect.Width -= vWidth + 1;
			innerRect.Height -= hHeight + 1;

			Infragistics.Win.UltraWinPivotGrid.Internal.Metrics.Layout layout = 
				metrics.CalcLayout(rect.Size, headerAreaSize, rowHeaderAreaSize, control.Metrics.DropAreaMinHeight, 
					control.RowAreaWidth, dataView.HasRows, dataView.HasColumns);

			// Create the elements and add them
			// Filter drop area
			FilterDropAreaUIElement filterDropArea = new FilterDropAreaUIElement(this, control.FilterDropArea);
			filterDropArea.Rect = layout.FilterDropAreaBounds;

			// Measure drop area
			MeasureDropAreaUIElement measureDropArea = new MeasureDropAreaUIElement(this, control.MeasureDropArea);
			measureDropArea.Rect = layout.MeasureDropAreaBounds;

			// Row drop area
			RowDropAreaUIElement rowDropArea = new RowDropAreaUIElement(this, control.RowDropArea);
			rowDropArea.Rect = layout.RowDropAreaBounds;

			// Column drop area
			ColumnDropAreaUIElement columnDropArea = new ColumnDropAreaUIElement(this, control.ColumnDropArea);
			columnDropArea.Rect = layout.ColumnDropAreaBounds;

			// Add them to the ChildElements
			ChildElements.Add(filterDropArea);
			ChildElements.Add(measureDropArea);
			ChildElements.Add(rowDropArea);
			ChildElements.Add(columnDropArea);

			// The remaining height after the three stacked drop areas caps the cell and row header
			// heights.
			int remainingHeight = rect.Height - (layout.FilterDropAreaBounds.Height + layout.MeasureDropAreaBounds.Height + layout.RowDropAreaBounds.Height);
			cellAreaSize.Height = Math.Min(cellAreaSize.Height, remainingHeight);
			rowHeaderAreaSize.Height = Math.Min(rowHeaderAreaSize.Height, remainingHeight);

			Result result = control.Result;
			if (result != null && result.Axes != null)
			{
				int colAxis = -1;
				int rowAxis = -1;

                // A missing axis leaves its index at -1, and that header is then skipped.
                grid.AxisNameFromType(AxisType.Column, out colAxis);
                grid.AxisNameFromType(AxisType.Row, out rowAxis);

                Axis rAxis = rowAxis >= 0 ? result.Axes[rowAxis] : null;
				Axis cAxis = colAxis >= 0 ? result.Axes[colAxis] : null;

				if (rAxis != null)
				{
					RowHeaderAreaUIElement rHeader = UIElementBase.Recycle(
						recycled, typeof(RowHeaderAreaUIElement)) as RowHeaderAreaUIElement;
					if (rHeader == null)
						rHeader = new RowHeaderAreaUIElement(this, rAxis);
					else
						rHeader.Initialize(rAxis);

					// Location comes from the layout but size from the clamped sizes, so headers
					// and cells keep the widths computed above.
					Rectangle rhRect = rect;
					rhRect.X = layout.RowHeaderAreaBounds.X;
					rhRect.Y = layout.RowHeaderAreaBounds.Y;

					// We need the scaled rowHeaderSize.
					rhRect.Size = rowHeaderAreaSize;
					rHeader.Rect = rhRect;

					ChildElements.Add(rHeader);
				}

				if (cAxis != null)
				{
					ColumnHeaderAreaUIElement cHeader = UIElementBase.Recycle(
						recycled, typeof(ColumnHeaderAreaUIElement)) as ColumnHeaderAreaUIElement;
					if (cHeader == null)
						cHeader = new ColumnHeaderAreaUIElement(this, cAxis);
					else
						cHeader.Initialize(cAxis);

					Rectangle chRect = rect;
					chRect.X = layout.ColumnHeaderAreaBounds.X;
					chRect.Y = layout.ColumnHeaderAreaBounds.Y;

					// We need the scaled headerSize.
					chRect.Size = headerAreaSize;
					cHeader.Rect = chRect;

					ChildElements.Add(cHeader);
				}

				CellAreaUIElement cellArea = UIElementBase.Recycle(
						recycled, typeof(CellAreaUIElement)) as CellAreaUIElement;
				if (cellArea == null)
					cellArea = new CellAreaUIElement(this);

				Rectangle caRect = rect;
				caRect.X = layout.CellAreaBounds.X;
				caRect.Y = layout.CellAreaBounds.Y;

				Size rowGridSize = dataView.RowGridSize;
				Size colGridSize = dataView.ColumnGridSize;

				caRect.Size = cellAreaSize;
				cellArea.Rect = caRect;

				ChildElements.Add(cellArea);
			}

			// The orientation is passed as context so each scrollbar recycles the element with its
			// own orientation.
			ScrollBarUIElement hScrollBar = UIElementBase.Recycle(recycled, typeof(ScrollBarUIElement), System.Windows.Forms.Orientation.Horizontal) as ScrollBarUIElement;
			ScrollBarUIElement vScrollBar = UIElementBase.Recycle(recycled, typeof(ScrollBarUIElement), System.Windows.Forms.Orientation.Vertical) as ScrollBarUIElement;

			if (hScrollBar == null)
				hScrollBar = new ScrollBarUIElement(this, control.ScrollManager.HScroll);
			if (vScrollBar == null)
				vScrollBar = new ScrollBarUIElement(this, control.ScrollManager.VScroll);

			// The height of hscroll is the width of the vertical and the width
			// is the width of this element minus the vscroll's width.
			Rectangle hscrollRect = rect;
			// The horizontal bar runs along the bottom, shortened by the vertical bar's width so
			// the corner is not shared.
			hscrollRect.Height = hHeight;
			hscrollRect.Y = rect.Bottom - hHeight;
			hscrollRect.Width -= vWidth;

			Rectangle vscrollRect = rect;
			vscrollRect.Width = vWidth;
			vscrollRect.X = rect.Right - vWidth;
			vscrollRect.Height -= hHeight;

			hScrollBar.Rect = hscrollRect;
			vScrollBar.Rect = vscrollRect;

			hScrollBar.Enabled = control.ScrollManager.HScroll.Enabled;
			vScrollBar.Enabled = control.ScrollManager.VScroll.Enabled;

			ChildElements.Add(hScrollBar);
			ChildElements.Add(vScrollBar);

			if (control.ShowBusyIndicator)
			{
				if (control.IsDataSourceInitializing || control.DataView.IsDataSourceChangePending)
				{
					Rectangle progRect = this.RectInsideBorders;
					Size size = BusyIndicatorUIElement.IdealSize;
					// The indicator is centred, e.g. a 400x300 area with a 40x40 indicator puts it
					// at offset (180,130).
					Rectangle updtIndRect = new Rectangle(progRect.X + progRect.Width / 2 - size.Width / 2,
														  progRect.Y + progRect.Height / 2 - size.Height / 2,
														  size.Width, size.Height);
					BusyIndicatorUIElement updtInd = this.UpdateIndicator;
					updtInd.Rect = updtIndRect;

					ChildElements.Add(updtInd);

					// Add the timer to this grid.
					if (this.updateTimer == null)
					{
						updtInd.Advance(true);

						this.updateTimer = new System.Windows.Forms.Timer();
						this.updateTimer.Interval = UPDATE_TIMER_INTERVAL;
						this.updateTimer.Tick += new EventHandler(OnUpdateTimerTick);
						this.updateTimer.Start();
					}
				}
				else if (this.updateTimer != null)
				{
					// Kill the timer.
					this.updateTimer.Dispose();
					this.updateTimer = null;
				}
			}
		}

		// This is needed so the busy indicator will refresh while
		// the pivotgrid is in the updating state
		//
		private void OnUpdateTimerTick(object sender, System.EventArgs e)
		{
			// Each tick repaints and steps the indicator, as nothing else repaints it while the
			// grid is busy.
			UpdateIndicator.Invalidate(true);
			UpdateIndicator.Advance(false);
		}
		#endregion PositionChildElements

		#region Dispose

		protected override void OnDispose()
		{
			base.OnDispose();

			// The timer is disposed here as well, since a grid disposed while still busy never
			// reaches the branch that stops it.
			if (this.updateTimer != null)
			{
				this.updateTimer.Dispose();
				this.updateTimer = null;
			}

			if (this.updateIndicator != null)
			{
				this.updateIndicator.Dispose();
				this.updateIndicator = null;
			}
		}

		#endregion Dispose

		#region CellAreaElement

        internal CellAreaUIElement CellAreaElement
        {
            get { return this.GetDescendant(typeof(CellAreaUIElement)) as CellAreaUIElement; }
        }

		#endregion //CellAreaElement

		#region KeyActionMappings

		protected override KeyActionMappingsBase KeyActionMappings
		{
			get
			{
				UltraPivotGrid control = this.PivotGrid;
				if (control == null)
					return null;

				return control.KeyActionMappings;
			}
		}

		protected override bool PerformKeyAction(Enum actionCode, bool shift, bool control)
		{
			UltraPivotGrid pivotGrid = this.PivotGrid;
			if (pivotGrid == null)
				return false;

			return pivotGrid.PerformKeyAction((UltraPivotGridAction)actionCode, shift, control);
		}

		protected override long CurrentState
		{
			// The grid's state is widened to the long the key mapping logic compares against.
			get { return (int)this.PivotGrid.CurrentState; }
		}

		#endregion KeyActionMappings

        #region Mouse Interaction

		/// <summary>
		/// ShiftScrollsHorizontally will call this to determine if the UIElement is
		/// handling horizontal pans for mouse wheel events.
		/// </summary>
		protected override bool SupportsHorizontalMousePanning
		{
			get
			{
                UltraPivotGrid pivotGrid = this.PivotGrid;
                if (pivotGrid != null)
                {
                    ScrollManager scrollManager = pivotGrid == null ? null : pivotGrid.ScrollManager;
                    return scrollManager != null && scrollManager.HScroll.Enabled;
                }

                return false;
			}
		}

		// Only the sign of the passed in value is used.
		protected override void OnMousePanHorizontal(int delta)
		{
			if (0 != delta)
			{
				UltraPivotGrid pivotGrid = this.PivotGrid;
		        ScrollManager sm = pivotGrid == null ? null : pivotGrid.ScrollManager;

				if (sm != null)
				{
					// Only the sign matters; each wheel notch scrolls one SmallChange whatever the
					// delta's size.
					int sign = delta < 0 ? -1 : 1;

					int X = sm.ScrollPosition.X + sm.HScroll.SmallChange * sign;
					sm.Scroll(new Point(X, sm.ScrollPosition.Y), true);
				}
			}
		}

		/// <summary>
		/// ShiftScrollsVertically will call this to determine if the UIElement is
		/// handling vertical pans for mouse wheel events.
		/// </summary>
		protected override bool SupportsVerticalMousePanning
		{
			get
			{
                UltraPivotGrid pivotGrid = this.PivotGrid;
                if (pivotGrid != null)
                {
                    ScrollManager scrollManager = pivotGrid == null ? null : pivotGrid.ScrollManager;
                    return scrollManager != null && scrollManager.VScroll.Enabled;
                }

                return false;
			}
		}
		protected override void OnMousePanVertical(int delta)
		{
			if (0 != delta)
			{
				UltraPivotGrid pivotGrid = this.PivotGrid;
				ScrollManager sm = pivotGrid == null ? null : pivotGrid.ScrollManager;

				if (sm != null)
				{
					int sign = delta < 0 ? -1 : 1;

					int y = sm.ScrollPosition.Y + sm.VScroll.SmallChange * sign;
					sm.Scroll(new Point(sm.ScrollPosition.X, y), true);
				}
			}
		}

		/// <summary>
		/// Handler for preliminary mouse down processing.
		/// </summary>
		/// <param name="msgInfo"></param>
		/// <returns>True to cancel the message.</returns>
		protected override bool OnPreMouseDown(ref MouseMessageInfo msgInfo)
		{
			// Set the focus to ensure similar behavior in UltraGrid. 
			if (PivotGrid.Enabled && PivotGrid.ContainsFocus == false)
				// Focus the control without scrolling it into view where possible.
				try
				{
                    // Exceptions from focusing are swallowed and the mouse message is never
                    // cancelled.
                    if (DisposableObject.HasSamePublicKey(this.PivotGrid.GetType()))
                        Utilities.FocusControlWithoutScrollingIntoView(this.PivotGrid);
                    else
                        this.PivotGrid.Focus();
				}
				catch { }

			return false;
		}

		#endregion // Mouse Interaction
	}
}
