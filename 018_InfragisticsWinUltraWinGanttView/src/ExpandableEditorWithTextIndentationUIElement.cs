using System;
using Infragistics.Win;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win.UltraWinGanttView;
using Infragistics.Win.Touch;

namespace Infragistics.Win.UltraWinGanttView
{
    /// <summary>
    /// Represents a uielement that's used to layout indentation for an <see cref="ExpandableEditorWithText"/> editor.  The 
    /// ExpandableEditorWithTextIndentationUIElement varies its width to represent various indentation levels.
    /// </summary>
    public class ExpandableEditorWithTextIndentationUIElement : AdjustableUIElement
    {
        /// <summary>
        /// Initializes a new instance of the ExpandableEditorWithTextIndentationUIElement class.
        /// </summary>
        /// <param name="parent"></param> <p class="body">The parent UIElement.</p>
        public ExpandableEditorWithTextIndentationUIElement( ExpandableEditorWithTextUIElement parent ) 
            : base( parent, true, false ) { }

        #region SelectableItem

        /// <summary>
        /// Returns a selectable item that can be selected using the keyboard.  
        /// </summary>
        /// <seealso cref="Infragistics.Win.UltraWinGrid.SelectableCellCollection"/>
        /// <seealso cref="Infragistics.Win.ISelectableElementIterator"/>
        /// <seealso cref="ISelectableItem"/>
        /// <seealso cref="SelectableItem"/>
        public override Infragistics.Shared.ISelectableItem SelectableItem
        {
            get { return null; }
        }
        #endregion // SelectableItem

        /// <summary>
        /// Gets the IndentationInfo
        /// </summary>
        private ExpandableEditorWithText.IndentationInfo IndentationInfo
        {
            get
            {
                // The element is found through its ancestors, so if it is not hosted in an
                // ExpandableEditorWithTextUIElement this returns null.
                ExpandableEditorWithTextUIElement parent = this.GetAncestor(typeof(ExpandableEditorWithTextUIElement)) as ExpandableEditorWithTextUIElement;

                if (parent != null)
                {
                    EmbeddableEditorOwnerBase owner = parent.Owner;
                    object ownerContext = parent.OwnerContext;

                    // One cached instance is reused, and the owner is asked to refresh it on every
                    // access.
                    if (null == indentationInfo)
                        indentationInfo = new ExpandableEditorWithText.IndentationInfo(false, false);

                    object extendedInfo = indentationInfo;

                    // The result is ignored. If the owner does not fill the object, the flags keep
                    // their previous values, which start as false and false.
                    owner.GetExtendedInfo(ownerContext, ref extendedInfo);

                    return indentationInfo;
                }

                return null;
            }
        }

         #region Adjustment Stuff

        /// <summary>
        /// Returns a boolean that represents if this element has been drawn.  If an element has
        /// no dimensions (height or width) it's usually not painted.
        /// </summary>
        public override Boolean IsElementDrawn
        {
            // Never drawn; the element exists only to reserve layout space and to act as a drag
            // handle.
            get { return false; }
        }

        /// <summary>
        /// Returns whether the element can be adjusted, i.e. whether the associated item
        /// can be indented or outdented.
        /// </summary>
        public override bool Adjustable
        {
            get
            {
                ExpandableEditorWithText.IndentationInfo info = this.IndentationInfo;
                // The element can be dragged only if at least one direction is allowed.
                return (info != null && (info.CanIndent || info.CanOutdent));
            }
        }

        /// <summary>
        /// Overridden. Returns FALSE.
        /// </summary>
        protected override bool SupportsUpDownAdjustmentsFromBottomBorder
        {
            get { return false; }
        }

        /// <summary>
        /// Overridden. Returns TRUE.
        /// </summary>
        protected override bool SupportsLeftRightAdjustmentsFromRightBorder
        {
            get { return true; }
        }

        /// <summary>
        /// Returns whether a point is within the elements adjustable area.   Always accounts for clipping.
        /// </summary>
        /// <param name="point">A point, in absolute screen coordinates.</param>
        /// <returns>
        /// True if the point falls in the UIElement and its visible child elements if any, false otherwise.
        /// </returns>
        public override bool PointInAdjustableArea(System.Drawing.Point point)
        {
            // Points on the border are excluded, only the area inside the borders counts.
            if (!this.RectInsideBorders.Contains(point))
                return false;

            ExpandableEditorWithTextUIElement parent = this.Parent as ExpandableEditorWithTextUIElement;

            if (null == parent)
                return false;

            // Let the expandable element deal with clicks in the expansion element
            //
            ExpandableEditorWithTextExpansionIndicatorUIElement expansionIndicator =
                parent.GetDescendant(typeof(ExpandableEditorWithTextExpansionIndicatorUIElement)) as ExpandableEditorWithTextExpansionIndicatorUIElement;

            // Passing true uses the indicator's touch-enlarged hit area, so clicks near the
            // indicator toggle it instead of starting a drag.
            if (expansionIndicator != null && expansionIndicator.Contains(point, true))
                return false;

            return true;
        }

        /// <summary>
        /// Overridden; Returns true if the point is within the adjustable region of this element.
        /// </summary>
        /// <param name="point"></param>
        /// <returns></returns>
        public override bool SupportsLeftRightAdjustmentsFromPoint(Point point)
        {
            return this.PointInAdjustableArea(point);
        }

        /// <summary>
        /// Overridden; Called when an element has been adjusted.
        /// </summary>
        /// <param name="delta"></param>
        public override void OnElementAdjusted(Point delta)
        {
            // Any drag distance becomes a change of exactly one level in the direction of the
            // drag.
            int effectiveDelta = delta.X < 0 ? -1 : delta.X > 0 ? 1 : 0;

            if (0 != effectiveDelta)
            {
                ExpandableEditorWithTextUIElement parent = this.Parent as ExpandableEditorWithTextUIElement;

                if (null != parent)
                    parent.OnLevelChanged(effectiveDelta);
            }
        }

        /// <summary>
        /// Overridden; Returns the range parameters for an adjustment operation.
        /// </summary>
        /// <param name="point"></param>
        /// <param name="range"></param>
        public override void GetAdjustmentRange(Point point, out UIElementAdjustmentRangeParams range)
        {
            // Initialize out parameter
            //
            range = new UIElementAdjustmentRangeParams();

            UltraGanttView gantt = this.Control as UltraGanttView;

            if (null == gantt)
                return;

            ExpandableEditorWithText.IndentationInfo info = this.IndentationInfo;

            // When no IndentationInfo is available, both directions are treated as allowed here,
            // unlike Adjustable, which then reports false.
            bool canIndent  = info == null || info.CanIndent;
            bool canOutdent = info == null || info.CanOutdent;

            if (!canIndent && !canOutdent)
                return;

            // Allow movement of one expansion indicator width in either direction.
            //
            int expansionIndicatorAreaWidth 
                = ExpandableEditorWithTextUIElement.GetExpansionIndicatorAreaWidth( this.Control, this.AreTouchMetricsEnabled );

            GanttViewMetrics metrics = gantt.Metrics;

            // Determine how wide this element can be shrunk.
            //
            range.maxDeltaLeft = !canOutdent ? 0 : expansionIndicatorAreaWidth * -1;

            // Determine how wide this element can be expanded.
            //
            range.maxDeltaRight = !canIndent ? 0 : expansionIndicatorAreaWidth;

            // Disallow row position changes.
            //
            range.maxDeltaUp    = 0;
            range.maxDeltaDown  = 0;

            // The left-right adjustment bar starts at the bottom of the column header
            // and ends at the bottom of the task area.
            //
            int top = metrics.ColumnHeaderAreaHeight;

            // The one-pixel bar follows the element's right edge down the full height of the task
            // area.
            Rectangle barRect = new Rectangle(this.Rect.Right, top, 1, metrics.TaskAreaHeight);

            // Set DataArea scope adjustment parameters.
            //
            range.leftRightAdjustmentBar = barRect;
            range.upDownAdjustmentBar = Rectangle.Empty;


            // Listen for Escape key in order to abort adjustment operation.
            //
            gantt.KeyDown -= new System.Windows.Forms.KeyEventHandler(control_KeyDown);
            gantt.KeyDown += new System.Windows.Forms.KeyEventHandler(control_KeyDown);
        }

        private void control_KeyDown(object sender, KeyEventArgs e)
        {
            // Abort adjustment operation if the user presses the escape key.
            //
            if ( e.KeyCode == Keys.Escape )
            {
                // Mouse capture is released before the abort notification, so the drag ends first.
                ControlUIElementBase elem = this.ControlElement;
                if ( null != elem )
                    elem.TerminateCapture( );

                this.OnElementAdjustmentAborted();
            }
            
        }

        /// <summary>
        /// Disposes this UIElement by unhooking various event handlers.
        /// </summary>
        public override void Dispose()
        {
            UltraGanttView gantt = this.Control as UltraGanttView;

            if (null != gantt)
            {
                // Unhooks the handler from the control, since it was attached to the control by
                // GetAdjustmentRange.
                gantt.KeyDown -= new System.Windows.Forms.KeyEventHandler(this.control_KeyDown);
            }

            base.Dispose();
        }


        #endregion // Adjustment Stuff

		#region Element Specific

		private ExpandableEditorWithText.IndentationInfo indentationInfo;

		#endregion // Element Specific

    }
}
