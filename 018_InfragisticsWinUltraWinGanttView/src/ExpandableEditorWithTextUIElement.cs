using System.Collections;
using System.Drawing;
using Infragistics.Win;
using Infragistics.Win.Touch;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinGanttView
{
    /// <summary>
    /// Represents the UIElement portion of an <see cref="ExpandableEditorWithText"/> editor.  Adds the ability 
    /// to conditionally display an <see cref="Infragistics.Win.ExpansionIndicatorUIElement"/>
    /// </summary>
    public class ExpandableEditorWithTextUIElement : EditorWithTextUIElement
    {
        #region Constants

        /// <summary>
        /// The preferred size of the expansion indicator.
        /// </summary>
        public const int PreferredExpansionIndicatorSize = 9;

        /// <summary>
        /// The padding on each side of the expansion indicator.
        /// </summary>
        public const int ExpansionIndicatorPadding = 3;

        /// <summary>
        /// 15 equals 9 + 2 * 3. Layout calls GetExpansionIndicatorAreaWidth instead, which can be
        /// wider when touch metrics apply.
        /// </summary>
        internal const int ExpansionIndicatorAreaWidth = 15;

        #endregion // Constants

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the ExpandableEditorWithTextUIElement class.
        /// </summary>
        /// <param name="parentElement"></param> <p class="body">The parent of the new element.</p>
        /// <param name="owner"></param> <p class="body">Specifies the owner implementing the <see cref="EmbeddableEditorOwnerBase"/></p>
        /// <param name="editor"></param> <p class="body">The editor that owns this element.</p>
        /// <param name="ownerContext"></param> <p class="body">Identification of the editor's context within the owner.</p>
        /// <param name="includeEditElements"></param> <p class="body">Bool flag indicating whether or not to include additional elements used for editing.</p>
        /// <param name="reserveSpaceForEditElements"></param> <p class="body">Bool flag indicating whether or not to reserve space for the additional editing elements or to only use the additional space when these elements are drawn.</p>
        /// <param name="drawOuterBorders"></param> <p class="body">Bool flag indicating whether or not to display the editor's borders.</p>
        /// <param name="isToolTip"></param> <p class="body">Bool flag indicating whether or not this element will be used as a tooltip.  This may affect the appearance.</p>
        public ExpandableEditorWithTextUIElement(
            UIElement parentElement,
            EmbeddableEditorOwnerBase owner,
            EmbeddableEditorBase editor,
            object ownerContext,
            bool includeEditElements,
            bool reserveSpaceForEditElements,
            bool drawOuterBorders,
            bool isToolTip)
            : base(parentElement, owner, editor, ownerContext, includeEditElements, reserveSpaceForEditElements, drawOuterBorders, isToolTip) { }
    
        #endregion // Constructor

        #region ExpansionInfo

        // The ExpansionInfo is cached in the element itself.
        //
        private ExpandableEditorWithText.ExpansionInfo expansionInfo;

        /// <summary>
        /// This is created lazily and kept across layout passes; the owner can fill it or replace
        /// it through GetExtendedInfo.
        /// </summary>
        private ExpandableEditorWithText.ExpansionInfo ExpansionInfo
        {
            get
            {
                if ( null == this.expansionInfo )
                {
                    this.expansionInfo = new ExpandableEditorWithText.ExpansionInfo();
                }

                return this.expansionInfo;
            }
        }

        #endregion //ExpansionInfo

        #region Base Class Overrides

        internal static int GetPreferredExpansionIndicatorSize( System.Windows.Forms.Control control, bool touchMetricsEnabled )
        {
            // Touch mode can enlarge the 9-pixel preferred size for this control.
            return TouchUtilities.AdjustForTouchMode(control, touchMetricsEnabled, PreferredExpansionIndicatorSize, true);
        }

        internal static int GetExpansionIndicatorAreaWidth( System.Windows.Forms.Control control, bool touchMetricsEnabled )
        {
            // Indicator size plus padding on both sides, e.g. 9 + 3 * 2 = 15 without touch
            // scaling.
            return GetPreferredExpansionIndicatorSize( control, touchMetricsEnabled )
                + (ExpandableEditorWithTextUIElement.ExpansionIndicatorPadding * 2);
        }

        /// <summary>
        /// Returns an array of UIElements that constitute the child elements of this Editor's element.
        /// </summary>
        /// <param name="clientRect"></param> <p class="body">The ClientRectangle.  This parameter will be modified to represent the remaining rectangle after the border and extra editor elements are reserved.</p>
        /// <param name="uIElementsCollection"></param> <p class="body">An ArrayList of child elements for the element creating them, this enables reusing existing elements.</p>
        /// <returns>The child elements.</returns>
        protected override ICollection CreateEditorElements(
            ref Rectangle clientRect,
            UIElementsCollection uIElementsCollection)
        {

            // No indentation or expansion indicator if the element is in edit mode.
            //
            if (this.IsInEditMode)
                return null;

            EmbeddableEditorOwnerBase owner = this.Owner;
            object ownerContext = this.OwnerContext;
            int expansionIndicatorAreaWidth 
                = ExpandableEditorWithTextUIElement.GetExpansionIndicatorAreaWidth( this.Control, this.AreTouchMetricsEnabled );
            // The indicator box uses the unscaled 9 pixels, while the area it is centered in may
            // be touch-scaled.
            int expansionIndicatorSize 
                = ExpandableEditorWithTextUIElement.PreferredExpansionIndicatorSize;
            
            int indentationLevel = 0;
            bool showExpansionIndicator = false;
            bool expanded = true;

            ExpandableEditorWithText.ExpansionInfo expansionInfo = ExpansionInfo;
            object extendedInfo = expansionInfo;
            // When the owner gives no info, the defaults are level 0, no indicator and expanded.
            if (owner.GetExtendedInfo(ownerContext, ref extendedInfo))
            {
                expansionInfo = extendedInfo as ExpandableEditorWithText.ExpansionInfo;
     
                indentationLevel = expansionInfo.Level;
                showExpansionIndicator = expansionInfo.ShowExpansionIndicator;
                expanded = expansionInfo.Expanded;
            }

            // This must match the formula in ExpandableEditorWithText.GetSize, or the measured
            // width and the drawn layout will not agree.
            int indentationAmount = (indentationLevel + 1) * expansionIndicatorAreaWidth;

            List<UIElement> childElements = showExpansionIndicator ? new List<UIElement>(2) : new List<UIElement>(1);

            // Create element to simulate indentation.  Sized to be the width for the current indentation level.
            //
            ExpandableEditorWithTextIndentationUIElement indentationElement = UIElement.ExtractExistingElement(uIElementsCollection,
                    typeof(ExpandableEditorWithTextIndentationUIElement), true) as ExpandableEditorWithTextIndentationUIElement;

            if (null == indentationElement)
                indentationElement = new ExpandableEditorWithTextIndentationUIElement(this);


            Rectangle indentationRect = clientRect;
            // The indentation element covers every slot, including the one holding the indicator,
            // so the indicator sits on top of its last slot.
            indentationRect.Width = indentationAmount;
            indentationElement.Rect = indentationRect;
            childElements.Add(indentationElement);

            // If this line should contain an expansion indicator, create it
            //
            if (showExpansionIndicator)
            {
                ExpandableEditorWithTextExpansionIndicatorUIElement expansionIndicatorElement = UIElement.ExtractExistingElement(uIElementsCollection,
                    typeof(ExpansionIndicatorUIElement), true) as ExpandableEditorWithTextExpansionIndicatorUIElement;

                if (null == expansionIndicatorElement)
                    expansionIndicatorElement = new ExpandableEditorWithTextExpansionIndicatorUIElement(this, expanded);
                else
                    expansionIndicatorElement.Initialize(expanded);

                // Indent the expansion indicator area as well.
                // 
                Rectangle localRect = clientRect;
                // The indicator goes in the slot after the indentation levels, e.g. level 2 with
                // 15-pixel slots puts it at X + 30.
                localRect.X += ( indentationLevel * expansionIndicatorAreaWidth );
                localRect.Width = expansionIndicatorAreaWidth;

                Rectangle expansionIndicatorRect = new Rectangle( 0, 0, expansionIndicatorSize, expansionIndicatorSize );
                // A 9-pixel box centered in a 15-pixel slot leaves 3 pixels on each side, which
                // matches ExpansionIndicatorPadding.
                DrawUtility.AdjustHAlign( HAlign.Center, ref expansionIndicatorRect, localRect );
                DrawUtility.AdjustVAlign( VAlign.Middle, ref expansionIndicatorRect, localRect );

                expansionIndicatorElement.Rect = expansionIndicatorRect;
                childElements.Add(expansionIndicatorElement);
            }

            // Reduce the size of the caller's clientRect to account for the area used by the indentation
            // and the expansion indicator
            //
            clientRect.X += indentationAmount;
            // The base class lays out the text in whatever is left of clientRect, so the text
            // starts after the indentation.
            clientRect.Width -= indentationAmount;

            return childElements;
        }

        #endregion // Base Class Overrides

        #region IndentationAdjustment

        internal void OnLevelChanged(int levelDelta)
        {
            ExpandableEditorWithText editor = this.Editor as ExpandableEditorWithText;
            // The delta is always -1 or +1, because the indentation element reduces any drag to
            // one level.
            editor.FireIndentationLevelChanging(this, levelDelta);
        }

        #endregion //IndentationAdjustment
    }// end class ExpandableEditorWithTextUIElement
}// end namesapce
