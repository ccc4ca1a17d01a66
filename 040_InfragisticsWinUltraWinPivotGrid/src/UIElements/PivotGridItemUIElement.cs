using System.Drawing;

namespace Infragistics.Win.UltraWinPivotGrid.UIElements
{
	/// <summary>
	/// Base for elements placed at a cell position in the grid, with borders derived from that
	/// position.
	/// </summary>
	public abstract class PivotGridItemUIElement : UIElementBase
	{
		#region Member Variables

		private Point gridPos = Point.Empty;

        /// <summary>
        /// Position flags
        /// </summary>
		private PositionFlags flags;

		#endregion //Member Variables

        /// <summary>
        /// Indicates whether the item that this UIElement represents exists
        /// </summary>
        protected abstract bool ItemExists { get; }

        #region Constructor

        /// <summary>
        /// Creates a new instance of <see cref="PivotGridItemUIElement"/>
        /// </summary>
        /// <param name="parent">Parent UIElement</param>
        /// <param name="flags">Position flags</param>
        /// <param name="gridPos">Position in the grid</param>
        /// <param name="context">Context for the element</param>
        public PivotGridItemUIElement( UIElement parent, PositionFlags flags, Point gridPos, object context)
            : base( parent )
        {
			this.Initialize(flags, gridPos, context );
        }


		internal virtual void Initialize(PositionFlags flags, Point gridPos, object context )
		{
			this.PrimaryContext = context;
			this.gridPos = gridPos;
			this.flags = flags;
		}

		#endregion //Constructor

        #region Position Properties

		internal bool FirstColumn
		{
			get { return IsFlagSet(this.flags, PositionFlags.FirstColumn); }
		}

		internal bool LastColumn
		{
			get { return IsFlagSet(this.flags, PositionFlags.LastColumn); }
		}

		internal bool FirstRow
		{
			get { return IsFlagSet(this.flags, PositionFlags.FirstRow); }
		}

		internal bool LastRow
		{
			get { return IsFlagSet(this.flags, PositionFlags.LastRow); }
		}

		#endregion //Position Properties

		#region GridPosition
		internal Point GridPosition
		{
			get { return this.gridPos; }
		}
		#endregion //GridPosition

		#region UIElementBase Overrides

		private static bool IsFlagSet(PositionFlags flags, PositionFlags value)
		{
			// True only when every bit in value is set.
			return (flags & value) == value;
		}

		#endregion //UIElementBase Overrides

		#region General
		/// <summary>
		/// Returns the border style name
		/// </summary>
		public override UIElementBorderStyle BorderStyle
		{
			get
			{
				return UIElementBorderStyle.Solid;
			}
		}

		#region HasLeftBorder
		/// <summary>
		/// Indicates whether this element has border on the left
		/// </summary>
		protected virtual bool HasLeftBorder
		{ 
			get { return true; }
		}
		#endregion //HasLeftBorder

		#region HasTopBorder
		/// <summary>
		/// Indicates whether this element has border on the top
		/// </summary>
		protected virtual bool HasTopBorder
		{ 
			get { return true; }
		}
		#endregion //HasTopBorder

		#region HasRightBorder
		/// <summary>
		/// Indicates whether this element has border on the right
		/// </summary>
		protected virtual bool HasRightBorder
		{ 
			// Only the last column draws a right border and the last row a bottom border, so
			// adjacent cells share one line.
			get { return this.LastColumn; }
		}
		#endregion //HasRightBorder

		#region HasBottomBorder
		/// <summary>
		/// Indicates whether this element has border on the bottom
		/// </summary>
		protected virtual bool HasBottomBorder
		{ 
			get { return this.LastRow; }
		}
		#endregion //HasBottomBorder

		#region BorderSides
		/// <summary>
		/// Returns the effective border sides of this element taken into account the HasXXXBorder
		/// properties in the sub classes.
		/// </summary>
		public override System.Windows.Forms.Border3DSide BorderSides
		{
			get 
			{ 
				// Starts with no sides and adds each side a subclass reports.
				System.Windows.Forms.Border3DSide sides = (System.Windows.Forms.Border3DSide)0;

				if (this.HasLeftBorder)
					sides |= System.Windows.Forms.Border3DSide.Left;

				if (this.HasTopBorder)
					sides |= System.Windows.Forms.Border3DSide.Top;

				if (this.HasRightBorder)
					sides |= System.Windows.Forms.Border3DSide.Right;

				if (this.HasBottomBorder)
					sides |= System.Windows.Forms.Border3DSide.Bottom;

				return sides;
			}
		} 
		#endregion //BorderSides

		#endregion //General
	}
}
