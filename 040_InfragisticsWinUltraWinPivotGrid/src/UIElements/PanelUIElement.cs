/*
 * A panel element that hands child layout and appearance to delegates supplied by its creator, and
 * falls back to system control colors for any back or border color they leave unset. The grid is
 * reached through the SimplePanel control. When laying out, the old children are passed to the
 * layout delegate as a pool it can reuse.
 */
using Infragistics.Win.UltraWinPivotGrid.Internal;
using System.Drawing;

namespace Infragistics.Win.UltraWinPivotGrid.UIElements
{
    internal class PanelUIElement : ControlUIElementBase
    {
		#region Delegates

		/// <summary>
		/// The state parameter defaults to Normal, and InitAppearance below calls it without one.
		/// </summary>
		internal delegate void InitAppearanceDelegate(ref AppearanceData appearance, ref AppearancePropFlags flags, UIStates state = UIStates.Normal);
		internal delegate void PositionElementsDelegate(UIElement element, UltraPivotGrid control, Rectangle bounds, UIElementsCollection recycled);

		#endregion //Delegates

		#region Member Variables

		private PositionElementsDelegate positionElementsDelegate;
		private InitAppearanceDelegate initAppearanceDelegate;

		#endregion //Member Variables

        public PanelUIElement(SimplePanel panel, PanelUIElement.InitAppearanceDelegate initAppearanceDelegate, PanelUIElement.PositionElementsDelegate positionElementsDelegate)
                : base(panel, panel)
        {
            this.positionElementsDelegate = positionElementsDelegate;
			this.initAppearanceDelegate = initAppearanceDelegate;
        }

        protected override void PositionChildElements()
        {
			SimplePanel panel = this.Control as SimplePanel;
			UltraPivotGrid grid = panel != null ? panel.PivotGrid : null;

			// With no panel or grid, layout stops here and the current children stay as they are.
			if (grid == null)
				return;

			// this will ensure that a new collection
			// is created so the object references to
			// the body elements are recreated so the
			// new collections can be used
			//
			UIElementsCollection recycled = this.ChildElements;
			// Clearing the field makes the delegate fill a new collection, while the previous
			// children stay reachable through recycled for reuse.
			this.childElementsCollection = null;

			if (this.positionElementsDelegate != null)
				this.positionElementsDelegate(this, grid, this.RectInsideBorders, recycled);
        }

		/// <summary>
		/// Initialize the appearance
		/// </summary>
		/// <param name="appearance">The appearance to initialize</param>
		/// <param name="flags">The flags that must be resolved</param>
		protected override void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags flags)
		{
			if (this.initAppearanceDelegate != null)
				this.initAppearanceDelegate(ref appearance, ref flags);

			// The default applies only when the caller asked for BackColor and the delegate did
			// not set it. Clearing the flag tells the caller the property is resolved.
			if ((AppearancePropFlags.BackColor & flags) == AppearancePropFlags.BackColor && appearance.HasPropertyBeenSet(AppearancePropFlags.BackColor) == false)
			{
				appearance.BackColor = System.Drawing.SystemColors.Control;
				flags &= ~AppearancePropFlags.BackColor;
			}

			// This follows the same rule as the back color, using the darker system control color
			// for the border.
			if ((AppearancePropFlags.BorderColor & flags) == AppearancePropFlags.BorderColor && appearance.HasPropertyBeenSet(AppearancePropFlags.BorderColor) == false)
			{
				appearance.BorderColor = System.Drawing.SystemColors.ControlDark;
				flags &= ~AppearancePropFlags.BorderColor;
			}
		}

        public override UIElementBorderStyle BorderStyle
        {
            get
            {
                return UIElementBorderStyle.Solid;
            }
        }
     }
}
