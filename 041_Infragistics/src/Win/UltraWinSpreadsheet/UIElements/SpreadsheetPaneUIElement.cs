/*
 * Turns mouse-pan gestures over a pane into scrolling of the spreadsheet's active pane. A
 * horizontal pan scrolls the active pane's column scroll region, and a vertical pan scrolls its
 * row scroll region. Both regions must exist for panning to be supported or handled. Small deltas
 * scroll by tapered pixel amounts in pixel-level mode, while deltas at or beyond twice the DPI
 * take both regions out of that mode and scroll by one small step. isPixelLevelScrolling keeps
 * both regions switching modes together, and the start and end of pan capture force the mode on
 * and off.
 */
using System;
using Infragistics.Win.PropertyChanged;
using Infragistics.Controls.Grids.Core;
using Infragistics.Win.DynamicUIElements;
using Infragistics.Win;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinSpreadsheet.UIElements
{
    internal class SpreadsheetPaneUIElement : SpreadsheetLayerContainerUIElement<Infragistics.Controls.Grids.Core.SpreadsheetPane>
	{
		#region Constructor

		internal SpreadsheetPaneUIElement(SpreadsheetAreaUIElement parent, Infragistics.Controls.Grids.Core.SpreadsheetPane pane)
			: base( parent, pane )
		{
			// PrimaryContext holds the pane's external object, which Pane reads back with an
			// as-cast.
			this.PrimaryContext = ((Infragistics.Portable.Runtime.IWidgetInternalObject)pane).ExternalObject;
		}

		#endregion  // Constructor

		#region CreateInteractionManager

		internal override Infragistics.Controls.Grids.Core.SpreadsheetInteractionManager<Infragistics.Controls.Grids.Core.SpreadsheetPane> CreateInteractionManager()
		{
			// This runs from the base constructor, before this class's constructor body sets
			// PrimaryContext, so it relies only on View.
			return new SpreadsheetPaneInteractionManager(this.View, this);
		}

		#endregion  // CreateInteractionManager

		#region MousePanning

		/// <summary>
		/// Assigned to both the horizontal and vertical pan timer intervals at the start of every
		/// pan.
		/// </summary>
		const int PAN_TIMER_INTERVAL = 50;

		/// <summary>
		/// True while both active scroll regions are in pixel-level scrolling; only
		/// EnterExitPixelLevelScrollingMode changes it.
		/// </summary>
		bool isPixelLevelScrolling = false;

		#region OnMousePanHorizontal

		protected override void OnMousePanHorizontal(int delta)
		{
			this.OnMousePan(Orientation.Horizontal, delta);
		}

		#endregion  // OnMousePanHorizontal

		#region OnMousePanVertical

		protected override void OnMousePanVertical(int delta)
		{
			this.OnMousePan(Orientation.Vertical, delta);
		}

		#endregion  // OnMousePanVertical

		#region SupportsHorizontalMousePanning

		protected override bool SupportsHorizontalMousePanning
		{
			get { return this.HasActiveScrollRegion; }
		}

		#endregion  // SupportsHorizontalMousePanning

		#region SupportsVerticalMousePanning

		protected override bool SupportsVerticalMousePanning
		{
			get { return this.HasActiveScrollRegion; }
		}

		#endregion  // SupportsVerticalMousePanning

		#region GetPixelDelta
		
		private int GetPixelDelta(int delta, int max, out bool isAtMax)
		{
			// A delta at or over max returns max, and isAtMax tells the caller to leave pixel
			// mode; a smaller delta is tapered through GetTaper with bounds 1 and max.
			isAtMax = delta >= max;
			if (isAtMax)
				return max;

			return Infragistics.Win.Touch.GestureInfo.GetTaper(delta, 1, max, true);
		}

		#endregion  // GetPixelDelta

		#region OnMousePan

		/// <summary>
		/// Handles a mouse pan delta value
		/// </summary>
		/// <param name="orientation">The default orientation of the delta</param>
		/// <param name="delta">The delta value</param>
		/// <returns>True if the delta was processed</returns>
		protected bool OnMousePan(Orientation orientation, int delta)
		{
			mousePanningParams.horzInterval = mousePanningParams.vertInterval = PAN_TIMER_INTERVAL;


			// determine which region is in charge of the pan orientation
			SpreadsheetColumnScrollRegion csr = null;
			SpreadsheetRowScrollRegion rsr = null;

			// Both regions are required because a mode switch touches both; without them the pan
			// is reported as not handled.
			if (!SpreadsheetPaneUIElement.GetActiveScrollRegions(this, out csr, out rsr))
				return false;

			SpreadsheetScrollRegion region = orientation == Orientation.Horizontal ? (SpreadsheetScrollRegion)csr : (SpreadsheetScrollRegion)rsr;

			// A zero delta counts as the positive direction.
			int direction = delta >= 0 ? 1 : -1;
			int deltaPixel = 1;

			// The threshold is twice the DPI along the pan axis; for example, at 96 DPI max is
			// 192, so a delta of 200 returns 192 with isAtMax true, while a delta of 50 is
			// tapered.
			int max = orientation == Orientation.Horizontal ?
				(int)(csr.Implementation.DpiX * 2) :
				(int)(rsr.Implementation.DpiY * 2);

			bool isAtMax = false;

			deltaPixel = (int)GetPixelDelta(Math.Abs(delta), max, out isAtMax);

			// The mode changes only when needed: an at-max delta leaves pixel mode, and a smaller
			// delta enters it.
			if (isPixelLevelScrolling && isAtMax)
				this.EnterExitPixelLevelScrollingMode(false, csr, rsr);
			else if (!isPixelLevelScrolling && !isAtMax)
				this.EnterExitPixelLevelScrollingMode(true, csr, rsr);

			if (isPixelLevelScrolling)
			{
				// The pixel amount is converted to the region's item units first, and the sign is
				// applied afterward.
				double offset = region.Implementation.ConvertPixelsToItemUnits((double)deltaPixel);
				offset *= direction;
				region.Implementation.ScrollInfo.Scroll(offset);
			}
			else
			{ 
				
				// Outside pixel mode, a pan moves exactly one small step in the delta's direction,
				// whatever the delta's size.
				Infragistics.Controls.Primitives.ScrollInfoAmount scrollAmount = direction < 0 ? Infragistics.Controls.Primitives.ScrollInfoAmount.SmallDecrement : Infragistics.Controls.Primitives.ScrollInfoAmount.SmallIncrement;

				region.Implementation.ScrollInfo.Scroll(scrollAmount);
			}

			return true;
		}

		#endregion  // OnMousePan

		#region HasActiveScrollRegion

		private bool HasActiveScrollRegion
		{
			get
			{
				SpreadsheetColumnScrollRegion csr = null;
				SpreadsheetRowScrollRegion rsr = null;

				bool result = SpreadsheetPaneUIElement.GetActiveScrollRegions(this, out csr, out rsr);

				return result;
			}

		}

		#endregion  // HasActiveScrollRegion

		#region GetActiveScrollRegions

		private static bool GetActiveScrollRegions(SpreadsheetPaneUIElement element, out SpreadsheetColumnScrollRegion csr, out SpreadsheetRowScrollRegion rsr)
		{
			UltraSpreadsheet ss = element.Control as UltraSpreadsheet;
			
			SpreadsheetPane pane = ss == null ? null : ss.ActivePane;

			csr = pane == null ? null : pane.ColumnScrollRegion;
			rsr = pane == null ? null : pane.RowScrollRegion;

			// The regions come from the control's active pane, not from this element's Pane; a
			// host that is not an UltraSpreadsheet, or a missing active pane, yields nulls and
			// false.
			return csr != null && rsr != null;
		}

		#endregion  // GetActiveScrollRegions

		#region DelegateMousePanningToParent

		/// <summary>
		/// Pans are handled here and are not passed up to the parent element.
		/// </summary>
		protected override bool DelegateMousePanningToParent { get { return false; } }

		#endregion  // DelegateMousePanningToParent

		#region EnterExitPixelLevelScrollingMode

		private void EnterExitPixelLevelScrollingMode(bool enter, SpreadsheetColumnScrollRegion csr, SpreadsheetRowScrollRegion rsr)
		{
			// Repeated requests for the current mode do nothing, which keeps the enter and exit
			// calls on the two regions balanced.
			if (enter == this.isPixelLevelScrolling)
				return;

			this.isPixelLevelScrolling = enter;

			if (this.isPixelLevelScrolling)
			{
				csr.Implementation.ScrollInfo.EnterPixelLevelScrolling();
				rsr.Implementation.ScrollInfo.EnterPixelLevelScrolling();
			}
			else
			{
				csr.Implementation.ScrollInfo.ExitPixelLevelScrolling();
				rsr.Implementation.ScrollInfo.ExitPixelLevelScrolling();
			}
		}

		#endregion  // EnterExitPixelLevelScrollingMode

		#region OnMousePanCapture

		/// <summary>
		/// Pixel mode is entered as soon as pan capture starts, before any delta arrives.
		/// </summary>
		protected override void OnMousePanCapture()
		{
			SpreadsheetColumnScrollRegion csr = null;
			SpreadsheetRowScrollRegion rsr = null;

			if (SpreadsheetPaneUIElement.GetActiveScrollRegions(this, out csr, out rsr))
				this.EnterExitPixelLevelScrollingMode(true, csr, rsr);
		}

		#endregion  // OnMousePanCapture

		#region OnMousePanCaptureTerminated

		/// <summary>
		/// Pixel mode is left when capture ends, so the regions do not stay in pixel-level
		/// scrolling after the gesture.
		/// </summary>
		protected override void OnMousePanCaptureTerminated()
		{
			SpreadsheetColumnScrollRegion csr = null;
			SpreadsheetRowScrollRegion rsr = null;

			if (SpreadsheetPaneUIElement.GetActiveScrollRegions(this, out csr, out rsr))
				this.EnterExitPixelLevelScrollingMode(false, csr, rsr);
		}

		#endregion  // OnMousePanCaptureTerminated

		#endregion   // MousePanning

		internal SpreadsheetPane Pane
		{
			get { return this.PrimaryContext as SpreadsheetPane; }
		}
	}
}
