using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Drawing2D;
using Infragistics.Win.UIElementAbstractions;
using Infragistics.Win.PropertyCategories;
using Infragistics.Controls.Grids.Core;
using Infragistics.Controls.Core;

namespace Infragistics.Win.UltraWinSpreadsheet.UIElements
{
    #region SelectAllButtonUIElement

    /// <summary>A UIElement that represents the "Select All" button with the corner of the row and column headers areas in an <see cref="UltraSpreadsheet"/></summary>
    public class SelectAllButtonUIElement : UIElement
    {
        #region Constants

        /// <summary>
        /// Insets for the corner triangle. With a 20 pixel tall inside rect the triangle is 20 - 4
        /// - 3 = 13 pixels tall and wide.
        /// </summary>
        private const int topMargin = 4;

        private const int bottomMargin = 3;

        private const int rightMargin = 3;

        #endregion Constants

        #region Private Members

        private bool isHotTracked;

        #endregion Private Members

        #region Constructor

        /// <summary>Initializes a new <see cref="SelectAllButtonUIElement"/></summary>
        /// <param name="parent">The parent <see cref="UIElement"/> of this element.</param>
        public SelectAllButtonUIElement(UIElement parent) : base(parent) { }
        #endregion Constructor

        #region Properties

        #region Spreadsheet

        internal UltraSpreadsheet Spreadsheet { get { return SpreadsheetUtilities.GetSpreadsheet(this); } }
        #endregion Spreadsheet

        #region BorderStyle

        /// <summary>
        /// Gets/sets the <see cref="UIElement.BorderStyle"/> (the default is <see cref="UIElementBorderStyle.None"/>)
        /// </summary>
        public override Infragistics.Win.UIElementBorderStyle BorderStyle
        {
            get
            {
                return UIElementBorderStyle.None;
            }
            set
            {
                base.BorderStyle = value;
            }
        }
        #endregion BorderStyle

        #region SpreadsheetAreaUIElement

        internal SpreadsheetAreaUIElement SpreadsheetAreaUIElement { get { return this.GetAncestor(typeof(SpreadsheetAreaUIElement)) as SpreadsheetAreaUIElement; } }
        #endregion SpreadsheetAreaUIElement

        #endregion Properties

        #region Methods

        #region DrawForeground
        /// <summary>Overridden. Draws the content of the element</summary>
        /// <param name="drawParams">An <see cref="Infragistics.Win.UIElementDrawParams"/> used to subsequent drawing operations</param>
        protected override void DrawForeground(ref UIElementDrawParams drawParams)
        {
            // Make sure we don't draw overlapping the border
            Rectangle insideRect = this.RectInsideBorders;

            // Get 1 brush we'll use for all drawing
            Brush brush = drawParams.CreateSolidBrush(drawParams.AppearanceData.ForeColor);

            // The right angle of the triangle sits at the bottom right; the hypotenuse runs from
            // bottom left to top right.
            int pointX = insideRect.Right - rightMargin; // We'll start in the far right - we can use the same base Y coordinate for both points
            int pointY1 = insideRect.Top + topMargin;
            int pointY3 = insideRect.Bottom - bottomMargin; // We'll go down from pointX,Y1 to pointX,Y2 to pointX-w, Y2

            // The width equals this height, so the triangle is isosceles. If the rect is shorter
            // than the margins the height goes negative and the path flips.
            int height = (pointY3 - pointY1);
            
            using (GraphicsPath triangle = new GraphicsPath())
            {
                // Three lines from the right edge, along the bottom and back up close the shape
                // for FillPath.
                triangle.AddLine(pointX, pointY1, pointX, pointY3);
                triangle.AddLine(pointX, pointY3, pointX - height, pointY3);
                triangle.AddLine(pointX - height, pointY3, pointX, pointY1);

                // Draw the border
                System.Drawing.Drawing2D.SmoothingMode originalMode = drawParams.Graphics.SmoothingMode;
                // The smoothing mode is restored in finally so later drawing on the shared
                // Graphics is not left antialiased.
                try
                {
                    drawParams.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias;

                    // Draw the shape using the path
                    drawParams.Graphics.FillPath(brush, triangle);
                }
                finally
                {
                    drawParams.Graphics.SmoothingMode = originalMode;

                    // The path is also disposed by its using block; disposing twice is harmless
                    // for GraphicsPath.
                    if (triangle != null)
                        triangle.Dispose();
                    // The brush comes from CreateSolidBrush and is owned here, so it is disposed
                    // after the fill.
                    if (brush != null)
                        brush.Dispose();
                }
            }
        }
        #endregion DrawForeground

        #region InitAppearance

        /// <summary>
        /// Initializes the appearance for a button UI element.
        /// </summary>
        /// <param name="appearance">Appearance data.</param>
        /// <param name="requestedProps">Appearance properties requested.</param>
        protected override void InitAppearance(
            ref AppearanceData appearance,
            ref AppearancePropFlags requestedProps)
        {
            UltraSpreadsheet spreadsheet = this.Spreadsheet;

            SpreadsheetPaneManager sheetManager = spreadsheet.Implementation.SheetManager;
            // Without a sheet manager the button is drawn as not fully selected.
            bool completelySelected = sheetManager != null ? sheetManager.HasSingleSelectionWithAllRowsAndColumns : false;
            // The look depends on hot tracking and on whether the whole sheet is the single
            // selection.
            spreadsheet.SpreadsheetLook.ResolveSelectAllButtonAppearance(ref appearance, ref requestedProps, this.isHotTracked, completelySelected);
        }
        #endregion InitAppearance

        #region OnMouseEnter

        /// <summary>
        /// Called when the mouse enters this element's rect.
        /// </summary>
        protected internal override void OnMouseEnter()
        {
            // The flag is set before Invalidate so the repaint picks up the hot tracked look;
            // OnMouseLeave mirrors this.
            this.isHotTracked = true;

            base.OnMouseEnter();

            this.Invalidate();
        }
        #endregion OnMouseEnter

        #region OnMouseLeave

        /// <summary>
        /// Called when the mouse leaves this element's rect.
        /// </summary>
        protected internal override void OnMouseLeave()
        {
            this.isHotTracked = false;

            base.OnMouseLeave();

            this.Invalidate();
        }
        #endregion OnMouseLeave

        #region OnMouseDown
        /// <summary>
        /// Invoked when the left mouse button is pressed anywhere within the element's rect.
        /// </summary>
        /// <param name="e">MouseEventArgs instance providing event data. X and Y values are in client coordinates</param>
        /// <param name="adjustableArea">True if the mouse was over the adjustableArea portion of the element when the mouse went down.</param>
        /// <param name="captureMouseForElement">Provides a means to capture the mouse for the element (see <see cref="UIElement.CaptureMouseForElement"/></param>
        /// <returns>True if further processing should be aborted</returns>
        protected internal override bool OnMouseDown(MouseEventArgs e, bool adjustableArea, ref UIElement captureMouseForElement)
        {
            // Relies on a SpreadsheetAreaUIElement ancestor; without one this call throws.
            SpreadsheetAreaUIElement spreadsheetAreaElement = this.SpreadsheetAreaUIElement;
            MouseProxy mouseProxy = new MouseProxy(this, e);
            // Selection is done before base processing and the base result is still returned, so
            // the click is not swallowed here.
            spreadsheetAreaElement.Spreadsheet.Implementation.OnMouseDownSelectAllButton(mouseProxy, null);

            return base.OnMouseDown(e, adjustableArea, ref captureMouseForElement);
        }
        #endregion OnMouseDown
        #endregion Methods
	}
	#endregion SelectAllButtonUIElement
}
