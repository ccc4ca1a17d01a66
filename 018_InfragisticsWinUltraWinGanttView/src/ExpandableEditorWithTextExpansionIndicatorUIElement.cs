using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing;
using Infragistics.Win.Touch;


namespace Infragistics.Win.UltraWinGanttView
{
    /// <summary>
    /// Represents an indicator that can be expanded and collapsed.  The ExpandableEditorWithTextExpansionIndicatorUIElement is closely associated with its containing
    /// <see cref="ExpandableEditorWithTextUIElement"/>
    /// </summary>
	public class ExpandableEditorWithTextExpansionIndicatorUIElement : ExpansionIndicatorUIElement
	{
        #region Constructor

        /// <summary>
        /// Initializes a new instance of the ExpandableEditorWithTextExpansionIndicatorUIElement class.
        /// </summary>
        /// <param name="parent"></param>
        /// <param name="expanded">Bool flag indicating whther or not the indicator is expanded</param>
		public ExpandableEditorWithTextExpansionIndicatorUIElement(ExpandableEditorWithTextUIElement parent, bool expanded)
            : base(parent)
		{
            // The constructor and a reused element both go through Initialize, so both get their
            // state from the owner's Expanded value.
            this.Initialize(expanded);
		}

        /// <summary>
        /// Reinitializes the indicator
        /// </summary>
        /// <param name="expanded">Bool flag indicating whther or not the indicator is expanded</param>
        public void Initialize(bool expanded)
        {
            this.expanded = expanded;
        }       

        #endregion //Constructor

        #region Base Class Overrides

        #region IsOpen

        private bool expanded;

        /// <summary>
        /// Gets a boolean value indicating whether the element is expanded.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Never)]
        [Browsable(false)]
        public override bool IsOpen
        {
            get
            {
                return this.expanded;
            }
        }

        /// <summary>
        /// Gets a boolean value indicating whether the element is expanded.
        /// </summary>
        public bool Expanded
        {
            get { return this.IsOpen; }
        }

        #endregion //IsOpen

        #region Toggle

        /// <summary>
        /// Toggles the expanded state of the indicator unless the change is cancelled.
        /// </summary>
        protected override void Toggle()
        {
            // The target state is worked out first so that handlers see the value that would
            // result.
            bool newExpandedState = !this.expanded;

            ExpandableEditorWithTextUIElement parentElement = this.Parent as ExpandableEditorWithTextUIElement;

            if (parentElement != null)
            {
                ExpandableEditorWithText editor
                    = parentElement.Editor as ExpandableEditorWithText;

                if (editor != null)
                {
                    // If a handler cancels, the indicator keeps its current state.
                    bool allowed = editor.FireExpandedStateChanging(parentElement, newExpandedState);

                    if (!allowed)
                        return;
                }
            }

            // Only this element changes here. The next layout pass calls Initialize with the
            // owner's Expanded value, so the new state lasts only if the owner's info reflects it.
            this.expanded = newExpandedState;
        }

        #endregion // Toggle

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
            // Null keeps the indicator out of keyboard selection.
            get { return null; }
        }
        #endregion // SelectableItem
 
        #region InitAppearance

        /// <summary>
        /// Initialize the appearance structure that is used to position and draw the indicator
        /// of a tree view node.
        /// </summary>
        /// <param name="appearance">The appearance structure.</param> <p class="body">A structure that is initialized as you would initialize the 
        /// first parameter of the ResolveAppearance method in the AppearanceHolder 
        /// class. Note that you can specify the AppearanceData structure by reference.</p>
        /// <param name="requestedProps">A structure that is initialized with the 
        /// property flags as you would initialize the second parameter of the 
        /// ResolveAppearance method in the AppearanceHolder class. Note that you can 
        /// specify the AppearancePropFlags enumeration by reference.</param>
        protected override void InitAppearance( ref AppearanceData appearance,
            ref AppearancePropFlags requestedProps )
        {
            // The border color flags are cleared before the base resolves appearance, so these
            // properties are not resolved for the indicator.
            requestedProps &= ~AppearancePropFlags.BorderColor;
            requestedProps &= ~AppearancePropFlags.BorderColor2;
            requestedProps &= ~AppearancePropFlags.BorderColor3DBase;
        
            base.InitAppearance( ref appearance, ref requestedProps );
        }

        #endregion // InitAppearance
        
        #region PointInElement

        /// <summary>
        /// Used to determine whether a point is contained in the UIElement (central method).
        /// Must be overridden to support sub element position determination.
        /// </summary>
        /// <param name="point">A point, in absolute screen coordinates.</param>
        /// <param name="ignoreClipping">If true, forces the method to return false (most classes
        /// will ignore this parameter)</param>
        /// <returns>
        /// True if the point falls in the UIElement and its visible child elements if any, false otherwise.
        /// </returns>
        public override bool Contains(System.Drawing.Point point, bool ignoreClipping)
        {
            if( this.AreTouchMetricsEnabled && ignoreClipping )
            {
                // When touch metrics are enabled and clipping is ignored, check whether the point
                // falls within a touch-sized rectangle anchored at the element's location.
                // 
                Size touchElementSize = TouchUtilities.GetTouchElementSize( this.Control, TouchElementSizes.None );
                Rectangle rect = this.Rect;
                // The touch rectangle is centered on the element's center.
                Rectangle touchRect = new Rectangle( rect.X + rect.Width / 2 - touchElementSize.Width / 2, rect.Y + rect.Height / 2 - touchElementSize.Height / 2, touchElementSize.Width, touchElementSize.Height );
                return touchRect.Contains( point );
            }

            return base.Contains( point, ignoreClipping );
        }

        #endregion // PointInElement
        #endregion //Base Class Overrides
    }
}
