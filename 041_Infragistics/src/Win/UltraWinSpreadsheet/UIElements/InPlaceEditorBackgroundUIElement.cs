namespace Infragistics.Win.UltraWinSpreadsheet.UIElements
{
    using System.Drawing;
    using Infragistics.Win.UltraWinSpreadsheet;
    using Infragistics.Documents.Excel;

    /// <summary>
    /// A UIElement that is used to paint the background of the cell in edit mode.
    /// </summary>
    public class InPlaceEditorBackgroundUIElement : EditorContainerUIElement
    {

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="InPlaceEditorBackgroundUIElement"/> class.
        /// </summary>
        /// <param name="parent">The parent element for the new instance</param>
        public InPlaceEditorBackgroundUIElement(UIElement parent)
            : base(parent)
        {
        }

        #endregion Constructor

        #region Properties

        #region Spreadsheet

        internal UltraSpreadsheet Spreadsheet
        {
            get
            {
                // The spreadsheet is looked up again each time this property is read, not stored,
                // so DrawBackColor, IsElementDrawn and WantsInputNotification all rely on that
                // lookup succeeding.
                return SpreadsheetUtilities.GetSpreadsheet(this);
            }
        }

        #endregion Spreadsheet

        #endregion Properties

        #region Methods

        #region ClearClipRegionRect

        /// <summary>
        /// Null means no custom clip is in effect. This field is the shared state behind ClipSelf
        /// and Region, so setting or clearing it changes both together.
        /// </summary>
        private RectangleF? clipRegionRect;
        internal void ClearClipRegionRect()
        {
            this.clipRegionRect = null;
        }

        #endregion ClearClipRegionRect

        #region SetClipRegionRect

        internal void SetClipRegionRect(RectangleF clipRegionRect)
        {
            this.clipRegionRect = clipRegionRect;
        }

        #endregion SetClipRegionRect

        #endregion Methods

        #region Overridden Methods and Properties

        #region BorderStyle

        /// <summary>
        /// Gets the <see cref="UIElementBorderStyle"/> for the element.
        /// </summary>
        public override UIElementBorderStyle BorderStyle
        {
            get
            {
                return base.BorderStyle;
            }
        }

        #endregion BorderStyle

        #region ClipSelf

        /// <summary>
        /// Gets a flag specifying whether the UIElement should be clipped around its outer <see cref="Rect"/>.
        /// </summary>
        protected override bool ClipSelf
        {
            get
            {
                // Clipping is turned on only while a rectangle has been set through
                // SetClipRegionRect, so that this flag and the Region getter always agree about
                // whether a custom clip applies.
                return this.clipRegionRect != null;
            }
        }

        #endregion ClipSelf

        #region DrawBackColor

        /// <summary>
        /// Used to draw the background color of the UIElement.
        /// </summary>
        /// <param name="drawParams">An instance of UIElementDrawParams specifying information that can be used while drawing. The <b>Context</b> member specifies whether the element is currently being drawn, or it is being measured in order to determine its size.</param>
        protected override void DrawBackColor(ref UIElementDrawParams drawParams)
        {
            // If the fill can no longer be found, then just paint using a known red color.
            CellFill editCellFill = this.Spreadsheet.SpreadsheetEditModeManager.EditCellFill;
            // The edit mode manager may no longer find a fill for the cell being edited. When that
            // happens the background is painted plain red rather than being left unpainted.
            if (editCellFill != null)
            {
                // The brush is made for this element's own rectangle, so a fill that depends on
                // the bounds lines up with the area painted below. The using block disposes the
                // brush after each paint.
                using (Brush brush = SpreadsheetUtilities.CreateCellFillBrush(editCellFill, this.Rect))
                {
                    drawParams.Graphics.FillRectangle(brush, this.Rect);
                }
            }
            else
            {
                // Brushes.Red is a shared system brush, so it must not be disposed here.
                drawParams.Graphics.FillRectangle(Brushes.Red, this.Rect);
            }		
        }

        #endregion DrawBackColor

        #region DrawImageBackground

        /// <summary>
        /// Used to draw the image background of the UIElement.
        /// </summary>
        /// <param name="drawParams">An instance of UIElementDrawParams specifying information that can be used while drawing. The <b>Context</b> member specifies whether the element is currently being drawn, or it is being measured in order to determine its size.</param>
        protected override void DrawImageBackground(ref UIElementDrawParams drawParams)
        {
        }

        #endregion DrawImageBackground

        #region InitAppearance

        /// <summary>
        /// Used to initialize the AppearanceData object used to draw the element.
        /// </summary>
        /// <param name="appearance">An uninitialized AppearanceData object to use.</param>
        /// <param name="requestedProps">Value specifying which Appearance Properties have already been retrieved</param>
        protected override void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
        {
            // Don't change the background color like cells that are alternative or selected.
        }

        #endregion InitAppearance

        #region IsElementDrawn

        /// <summary>
        /// Gets a value indicating whether the element is being drawn. This property returns <b>true</b> if the element and all of its ancestors are visible.
        /// </summary>
        public override bool IsElementDrawn
        {
            get
            {
                // This does not check whether any ancestor is visible. Whether the element counts
                // as drawn depends only on the spreadsheet being in edit mode.
                return this.Spreadsheet.IsInEditMode;
            }
        }

        #endregion IsElementDrawn

        #region Region

        /// <summary>
        /// Gets the Region object that is used to clip the UIElement. The Region is determined by calling the Region() method, passing in the current clipping region.
        /// </summary>
        public override System.Drawing.Region Region
        {
            get
            {
                // A new Region is built on every read from the stored rectangle; when no rectangle
                // has been set, the base element's clipping is used unchanged.
                if (this.clipRegionRect != null)
                    return new Region(this.clipRegionRect.Value);
                    
                return base.Region;
            }
        }

        #endregion Region

        #region WantsInputNotification

        /// <summary>
        /// Returns/sets a value indicating whether this UIElement wants to receive mouse and keyboard messages sent to the control.
        /// </summary>
        /// <param name="inputType">The <see cref="UIElementInputType"/> enumeration which indicates the type of keyboard or mouse message received.</param>
        /// <param name="point"><b>Point</b> object representing the location of the mouse pointer.</param>
        /// <returns>Indicates whether the element wants a notification.</returns>
        protected override bool WantsInputNotification(UIElementInputType inputType, Point point)
        {
            // Outside edit mode the element declines every mouse and keyboard message, so input
            // passes on to other elements instead of stopping at a background that is not drawn.
            if(!this.Spreadsheet.IsInEditMode)
                return false;

            // During edit mode the base element decides which kinds of input to accept.
            return base.WantsInputNotification(inputType, point);
        }

        #endregion // WantsInputNotification

        #endregion Overridden Methods and Properties
    }
}
