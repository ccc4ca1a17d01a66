using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinSpreadsheet.UIElements
{
    /// <summary>
    /// UIElement that is used for the in place editor.
    /// </summary>
    /// <remarks>
    /// <p class="body">This UIElement hosts the UIElement of the embeddable editor and the edit manager will position it over the cell containing a value that's being edited.</p>
    /// <p class="note"><b>Note:</b> This UIElement is for internal purposes only. </p>
    /// </remarks>
    public class InPlaceEditorContainerUIElement : EditorContainerUIElement
    {
        /// <summary>
        /// Created on first access and then reused for the lifetime of this element.
        /// </summary>
        private EmbeddableUIElementBase embeddableUIElement;
        private System.Nullable<System.Drawing.RectangleF> clipRegionRect;
        private System.Nullable<System.Drawing.Rectangle> editorRect;

        /// <summary>
        /// Initializes a new instance of the <see cref="InPlaceEditorContainerUIElement"/> class.
        /// </summary>
        public InPlaceEditorContainerUIElement(UIElement parent)
            : base(parent)
        {
        }

        internal EmbeddableUIElementBase EmbeddableUIElement
        {
            get
            {
                if (null == this.embeddableUIElement)
                {
                    UltraSpreadsheet spreadsheet = this.Spreadsheet;

                    this.embeddableUIElement =
                        this.GetEmbeddableElement(spreadsheet.CellEditor,
                        spreadsheet.CellEditorOwner,
                        spreadsheet.cellEditorOwnerContext,
                        null);
                }

                return this.embeddableUIElement;
            }
        }

        internal UltraSpreadsheet Spreadsheet
        {
            get { return SpreadsheetUtilities.GetSpreadsheet(this); }
        }

        /// <summary>
        /// Returns the height the cell editor would need when limited to maxWidth.
        /// </summary>
        internal int GetPreferredInPlaceEditorHeight(int maxWidth)
        {
            UltraSpreadsheet spreadsheet = this.Spreadsheet;
            EmbeddableEditorBase editor = spreadsheet.CellEditor;
            EmbeddableEditorOwnerBase owner = spreadsheet.CellEditorOwner;
            object ownerContext = spreadsheet.cellEditorOwnerContext;

            System.Drawing.Size preferredSize = this.EmbeddableUIElement.Editor.GetSize(this.EmbeddableUIElement.Owner, this.EmbeddableUIElement.OwnerContext,
                                                       false, true, false, maxWidth);

            return preferredSize.Height;
        }

        internal void ClearClipRegionRect()
        {
            // With no clip rect, ClipSelf is false and Region falls back to the base region.
            clipRegionRect = default(System.Nullable<System.Drawing.RectangleF>);           
        }

        internal void SetClipRegionRect(System.Drawing.RectangleF clipRegionRect)
        {
            this.clipRegionRect = clipRegionRect;            
        }

        internal void ClearEditorRect()
        {
            this.editorRect = default(System.Nullable<System.Drawing.Rectangle>);
        }

        internal void SetEditorRect(System.Drawing.Rectangle editorRect)
        {
            this.editorRect = editorRect;
        }

        /// <summary>
        /// Returns true when a clip region rectangle has been set for the container.
        /// </summary>
        protected override bool ClipSelf
        {
            get
            {
                return this.clipRegionRect != null;
            }
        }

        #region DrawBackColor

        /// <summary>
        /// Draws the background color for the element
        /// </summary>
        /// <param name="drawParams">Context used for drawing</param>
        /// <remarks>
        /// <para class="body">This method also handles drawing any image backgrounds or gradients. This method is overriden in order to avoid the back color from being drawin behind the embeddable editor.</para>
        /// </remarks>
        protected override void DrawBackColor(ref UIElementDrawParams drawParams)
        {
            // Don't draw a background color because it will be drawn behind the embeddable editor.
            //
        }

        #endregion //DrawBackColor

        #region DrawImageBackground

        /// <summary>
        /// Draws the image background for the element
        /// </summary>
        /// <param name="drawParams">Context used for drawing</param>
        /// <remarks>
        /// <para class="body">This method also handles drawing any image backgrounds or gradients.</para>
        /// </remarks>
        protected override void DrawImageBackground(ref UIElementDrawParams drawParams)
        {
            // Don't draw an image background because it will be drawn behind the embeddable editor.
            //
        }

        #endregion // DrawImageBackground

        #region IsElementDrawn

        /// <summary>
        /// Read only property indicating whether this element is currently being drawn. Element draw their themes based upon their parent element.
        /// </summary>
        public override bool IsElementDrawn
        {
            get 
            {
                // The element is drawn only while the cell is being edited.
                return this.Spreadsheet.IsInEditMode;
            }
        }

        #endregion //IsElementDrawn

        #region PositionChildElements

        /// <summary>
        /// Positions any child elements.
        /// </summary>
        /// <remarks>
        /// <para class="body">Use this method to position any child elements contained within this parent element. If the parent element manages any child elements which have different sizing behaviors then the child elements should set a field in this method to remember each child's allocated size. They can then use that field from within the child element's override of the CalculatePreferredSize method.</para>
        /// </remarks>
        protected override void PositionChildElements()
        {
            // Discards the old child list so that only the editor element is added below.
            this.childElementsCollection = null;

            // Position over the cell for cell editing
            //
            Rectangle rootRect = this.editorRect != null ? this.editorRect.Value : this.Rect;

            UltraSpreadsheet ultraSpreadsheet = this.Spreadsheet;
            if (null != ultraSpreadsheet && ultraSpreadsheet.IsInEditMode)
            {
                Infragistics.Controls.Grids.Core.SpreadsheetCellEditManager cellEditManager = ultraSpreadsheet.Implementation.CellEditManager;
                Infragistics.Controls.Grids.Core.SpreadsheetCellValueInfo valueInfo = cellEditManager.EditInfo.ValueInfo;
                double zoomLevel = cellEditManager.SheetManager.ZoomLevel;
                // Cell indents are in sheet units and are scaled by the zoom. For example, a left
                // indent of 3 at zoom 1.5 gives 4.5, which rounds to 5 pixels.
                rootRect.X += (int)System.Math.Round(valueInfo.LeftIndent * zoomLevel, System.MidpointRounding.AwayFromZero);
                rootRect.Y += (int)System.Math.Round(valueInfo.TopIndent * zoomLevel, System.MidpointRounding.AwayFromZero);
                rootRect.Width -= (int)System.Math.Round((valueInfo.LeftIndent + valueInfo.RightIndent) * zoomLevel, System.MidpointRounding.AwayFromZero);
                rootRect.Height -= (int)System.Math.Round((valueInfo.TopIndent + valueInfo.BottomIndent) * zoomLevel, System.MidpointRounding.AwayFromZero);
            }

            // Widens the editor by 2 pixels on each side; the height is left unchanged.
            rootRect.X -= 2;
            rootRect.Width += 4;

            this.EmbeddableUIElement.Rect = rootRect;
            this.ChildElements.Add(this.EmbeddableUIElement);
        }

        #endregion //PositionChildElements

        #region Region

        /// <summary>
        /// Returns <see cref="System.Drawing.Region"/> object for the area covered by this element
        /// </summary>
        /// <remarks>
        /// <para class="body">	This property is used to determine whether a point
        /// or area should be considered covered by the element.
        /// Override this property to define non-rectangular regions.
        /// </para>
        /// </remarks>
        public override System.Drawing.Region Region
        {
            get
            {
                if (clipRegionRect != null)
                {
                    // A new Region is returned on every call.
                    return new System.Drawing.Region(clipRegionRect.Value);
                }

                return base.Region;
            }
        }
        #endregion //Region

        #region WantsInputNotification       

        /// <summary>
        /// Indicates whether the element wants to receive input notification
        /// for the specified type of input and the specified point
        /// </summary>
        /// <param name="inputType">Indicates the type of notification</param>
        /// <param name="point">The point where input was done.</param>
        /// <remarks>
        /// <p class="body">A return value of <b>true</b> indicates that UI element does want input notification.</p>
        /// </remarks>
        protected override bool WantsInputNotification(UIElementInputType inputType, Point point)
        {
            // Outside edit mode, input passes through to the elements underneath.
            if (!this.Spreadsheet.IsInEditMode)
            {                
                return false;
            }

            return base.WantsInputNotification(inputType, point);
        }
        #endregion //WantsInputNotification

    }
    #region Base Class Overrides

    /// <summary>
    /// <p class="body">An element that is used to host the <see cref="EmbeddableUIElementBase"/> for various editors (i.e. <b>EditUIElement</b>, <b>ValueListUIElement</b>).</p>
    /// </summary>
    public class EditorContainerUIElement : UIElement
    {
        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="EditorContainerUIElement"/> class with a parent element.
        /// </summary>
        /// <param name="parent">The parent <see cref="UIElement"/> for this element. Specify null if this element will be the root element.</param>
        public EditorContainerUIElement(UIElement parent)
            : base(parent)
        {
        }
        #endregion Constructor

        #region Methods

        #region GetEmbeddableElement

        internal EmbeddableUIElementBase GetEmbeddableElement(EmbeddableEditorBase editor,
            EmbeddableEditorOwnerBase owner, object ownerContext, UIElementsCollection oldElements)
        {
            System.Type type =
                editor.GetEmbeddableElementType();
            // Reuses a matching element from oldElements when one exists, instead of creating a
            // new one.
            EmbeddableUIElementBase activeEditElement =
                UIElement.ExtractExistingElement(oldElements, type, true) as EmbeddableUIElementBase;

            activeEditElement = editor.GetEmbeddableElement(
                this, owner, ownerContext, true, true, false, activeEditElement);
            return activeEditElement;
        }
        #endregion GetEmbeddableElement

        #endregion Methods
    }
    #endregion Base Class Overrides
}
