using System.ComponentModel;
using System.Text;
using Infragistics.Win.UltraWinPivotGrid.Internal;
using System.Drawing;
using Infragistics.Win.UltraWinPivotGrid.Data;
using Infragistics.Olap.Core;
using Shared = Infragistics.Shared;

namespace Infragistics.Win.UltraWinPivotGrid.UIElements
{
    /// <summary>
    /// Clickable triangle that toggles a header between expanded and collapsed and reports the
    /// change through a delegate.
    /// </summary>
    public class ExpansionIndicatorUIElement : Win.ExpansionIndicatorUIElement, IToolTipItem
    {
		/// <summary>
		/// ExpandedStateChange event handler.
		/// </summary>
		/// <param name="expanded"></param>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public delegate void ExpandedStateChangeDelegate(bool expanded);
		
		private ExpandedStateChangeDelegate notify;
		private bool expanded;

		/// <summary>
		/// Creates an instance of <see cref="ExpansionIndicatorUIElement"/>.
		/// </summary>
		/// <param name="parent">Parent UIElement</param>
		/// <param name="notify">Expand state change delegate</param>
		/// <param name="expanded">Expanded</param>
        public ExpansionIndicatorUIElement( UIElement parent, ExpandedStateChangeDelegate notify, bool expanded )
            : base( parent )
        {
			// The same setup runs when an element is recycled, so recycled indicators pick up the
			// new delegate and state.
			this.Initialize(notify, expanded);
			this.ToolTipItem = this;
        }

		/// <summary>
		/// Called on recycling; the tooltip item is set only by the constructor and stays this
		/// element.
		/// </summary>
		internal void Initialize(ExpandedStateChangeDelegate notify, bool expanded)
		{
			this.notify = notify;
			this.expanded = expanded;
		}


		/// <summary>
		/// Returns null; the element has no selectable item.
		/// </summary>
		public override Infragistics.Shared.ISelectableItem SelectableItem
		{
			get { return null; }
		}

		/// <summary>
		/// Inherited Abstract IsOpen property that needs to be overridden
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		public override bool IsOpen
		{
			get
			{
				return this.expanded;
			}
		}

		/// <summary>
		/// Return the expanded state. Same as IsOpen
		/// </summary>
		public bool Expanded
		{
			get
			{
				return this.IsOpen;
			}
		}

		/// <summary>
		/// Indicates the Ui state
		/// </summary>
		internal Internal.UIStates State
		{
			get
			{
				// Flags are combined, so an element may be updating, expanded and hot-tracked at
				// once.
				Internal.UIStates state = Internal.UIStates.Normal;

				UltraPivotGrid grid = this.Control as UltraPivotGrid;
				if (grid == null)
					return state;

				if (grid.IsUILocked == true)
				{
					state |= Internal.UIStates.Updating;
				}

				if (this.Expanded == true)
				{
					state |= Internal.UIStates.Expanded;
				}
				
				if (this.IsMouseOver == true)
				{
					state |= Internal.UIStates.HotTrackingDirect;
				}

				return state;
			}
		}
        
		/// <summary>
        /// Returns the border style name
        /// </summary>
        public override UIElementBorderStyle BorderStyle
        {
            get
            {
                return UIElementBorderStyle.None;
            }
        }

		/// <summary>
		/// Provides an opportunity to perform logic when this UIElement is clicked.
		/// </summary>
		protected override void OnClick()
		{
			UltraPivotGrid grid = this.Control as UltraPivotGrid;
			if (grid == null || grid.IsUILocked == true) return;
			
			// The local state flips first so the delegate receives the new value.
			this.expanded = !this.expanded;

			if (this.notify != null)
				this.notify(this.IsOpen);
		}

		/// <summary>
		/// Virtual method called when child elements should be positioned.
		/// </summary>
		/// <remarks>
		/// <para class="body">This method is called right before scrolling regions are positioned within child collections.</para>
		/// </remarks>
		protected override void PositionChildElements()
		{
			// do nothing
		}

		/// <summary>
		/// Initializes the appearance for this UI element
		/// </summary>
		/// <param name="appearance">AppearanceData that may be used to resolve appearance properties</param>
		/// <param name="flags">AppearancePropFlags representing the appearance properties required by the caller.</param>
		protected override void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags flags)
        {
            UltraPivotGrid grid = this.Control as UltraPivotGrid;
			if (grid == null)
				return;

			// The column header ancestor is null for row headers; the appearance manager receives
			// it as given.
			grid.AppearanceManager.ResolveExpansionIndicatorAppearance(ref appearance, ref flags, this.GetAncestor(typeof(ColumnHeaderUIElement)) as ColumnHeaderUIElement, this.State, this.UIRole);
			// Image and vertical alignment are removed so the base never draws its own image or
			// aligns the triangle itself.
			flags &= ~AppearancePropFlags.Image;
			flags &= ~AppearancePropFlags.TextVAlign;
		}

        /// <summary>
        /// Overridden. Draws the image background for this UIElement
        /// </summary>
        /// <param name="drawParams"></param>
        protected override void DrawImageBackground(ref UIElementDrawParams drawParams)
        {
            // do nothing
        }

		/// <summary>
		/// Overridden. Does nothing.
		/// </summary>
		/// <param name="drawParams"></param>
		protected override void DrawBackColor(ref UIElementDrawParams drawParams)
		{
			// do nothing
		}

		/// <summary>
		/// Everything drawn by this method is clipped to the BorderArea.
		/// </summary>
		/// <param name="drawParams">Parameters for drawing the UIElement</param>
		protected override void DrawForeground(ref UIElementDrawParams drawParams)
		{
			if (this.HasImage == true)
			{
				base.DrawForeground(ref drawParams);
				return;
			}

			System.Drawing.Rectangle area = new System.Drawing.Rectangle(Point.Empty, Metrics.ExpansionIndicatorSize);

			DrawUtility.AdjustHAlign(HAlign.Center, ref area, this.RectInsideBorders);
			DrawUtility.AdjustVAlign(VAlign.Middle, ref area, this.RectInsideBorders);

			// Inset the area based on the expanded state
			int dx = this.Expanded == true ? -1 : -2;
			int dy = this.Expanded == true ? -2 : -1;
			area.Inflate(dx, dy);

			TriangularIndicatorUIElement.DrawForeground(
				drawParams.Graphics, 
				area, 
				this.Expanded == true ? System.Windows.Forms.ArrowDirection.Down : System.Windows.Forms.ArrowDirection.Right,
				drawParams.AppearanceData.BorderColor,
				drawParams.AppearanceData.BackColor);
		}
        

		/// <summary>
		/// Returns the element's UI role object.
		/// </summary>
		public override Infragistics.Win.AppStyling.UIRole UIRole
		{
			get
			{
				UltraPivotGrid grid = this.Control as UltraPivotGrid;
				if (grid == null)
					return null;

				string roleName = StyleUtils.ToRoleName(StyleUtils.Role.ExpansionIndicator);
				if (string.IsNullOrEmpty(roleName) == false &&
					grid.ComponentRole != null)
					return grid.ComponentRole.GetRole(roleName);

				return null;
			}
		}

		#region IToolTipItem
		ToolTipInfo IToolTipItem.GetToolTipInfo(Point mousePosition, UIElement element, UIElement previousToolTipElement, ToolTipInfo info)
		{
			UltraPivotGrid grid = this.Control as UltraPivotGrid;

			if (grid != null &&
				grid.ShowToolTips == true &&
				grid.IsUILocked == false &&
				grid.IsFilterSelectorOpen == false)
			{
				info.DisplayStyle = ToolTipDisplayStyle.BalloonTip;

				string tooltipKey = null;

				Data.OlapDataView dataView = grid.DataView;

				RowHeaderUIElement rowHeaderElement = this.GetAncestor(typeof(RowHeaderUIElement)) as RowHeaderUIElement;

				// In compact row layout an expanded header's tooltip names the member being
				// collapsed; other cases use a generic expand or collapse text.
				if (rowHeaderElement != null && dataView.Compact && this.Expanded == true)
				{
					TableViewHeaderCell headerCell = rowHeaderElement.Header;

					if (headerCell != null)
					{

						info.ToolTipText = Shared.SR.GetString("Tooltip_Collapse_Caption", headerCell.Caption);
					}
				}
				else
				{
					tooltipKey = this.Expanded == true ? "Tooltip_Collapse" : "Tooltip_Expand";

					info.ToolTipText = Shared.SR.GetString(tooltipKey);
				}
			}

			return info;
		}

		internal Image Image
		{
			get
			{
				AppearanceData appearance = new AppearanceData();
				AppearancePropFlags flags = AppearancePropFlags.Image;
				// Only the image flag is requested, and InitAppearance then clears it from the
				// flags.
				this.InitAppearance(ref appearance, ref flags);
				return appearance.Image as Image;
			}
		}

		internal bool HasImage
		{
			// Each call resolves the appearance again; the result is not cached.
			get { return this.Image != null; }
		}

		#endregion //IToolTipItem

	}	
}
