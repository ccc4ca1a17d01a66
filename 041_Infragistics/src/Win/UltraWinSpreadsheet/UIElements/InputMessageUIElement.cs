using System;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win.Layout;

namespace Infragistics.Win.UltraWinSpreadsheet.UIElements
{
	/// <remarks>
	/// <p class="body">This UIElement provides the UI for a cell's input message when the cell is current and has an input message.</p>
	/// <p class="note"><b>Note:</b> This UIElement is for internal purposes only. </p>
	/// </remarks>
	public class InputMessageUIElement : UIElement
	{
        /// <summary>
        /// Holds the cell's input message, with a bold title drawn above the message text.
        /// </summary>
        private string title;
        private string message;
        /// <summary>
        /// The Margins argument order is defined by the Margins type. CalculateMaxTextWidth and
        /// GetIdealSize subtract and add the left and right values, and the top and bottom values.
        /// </summary>
        private readonly Margins margins = new Margins(4, 6, 5, 6, false);
        /// <summary>
        /// Outer width limit in pixels. Text is wrapped to this width less the margins and the
        /// border.
        /// </summary>
        private const int MaxWidth = 164;
        private System.Nullable<Size> cachedIdealSize;

		/// <summary>
		/// Initializes a new instance of the <see cref="InputMessageUIElement"/> class.
		/// </summary>
		public InputMessageUIElement(UIElement parent)
            : base(parent)
		{
		}

        #region Message
        internal string Message
        {
            get { return this.message; }
        }
        #endregion Message

        #region Spreadsheet

        internal UltraSpreadsheet Spreadsheet
        {
            get { return SpreadsheetUtilities.GetSpreadsheet(this); }
        }
        #endregion Spreadsheet

        #region SpreadsheetAreaUIElement
        internal SpreadsheetAreaUIElement SpreadsheetAreaUIElement
        {
            get { return this.GetAncestor(typeof(SpreadsheetAreaUIElement)) as SpreadsheetAreaUIElement; }
        }
        #endregion SpreadsheetAreaUIElement

        #region Title
        internal string Title
        {
            get { return this.title; }
        }
        #endregion Title
        #region StringMethods

        private SizeF CalculateTitleSize()
        {
            bool shouldDispose = false;
            // Disposed only when a new font was created. The cached graphics are always released.
            Font titleFont = null;
            Graphics g = null;

            try
            {
                g = DrawUtility.GetCachedGraphics(this.Spreadsheet);
                titleFont = this.GetTitleFont(out shouldDispose);
                return this.CalculateTitleSize(g, titleFont);
            }
            finally
            {
                if (shouldDispose && titleFont != null)
                    titleFont.Dispose();

                if (g != null)
                    DrawUtility.ReleaseCachedGraphics(g);
            }
        }

        private SizeF CalculateTitleSize(Graphics g, Font titleFont)
        {
            int maxWidth = this.CalculateMaxTextWidth();
            return this.Spreadsheet.MeasureString(g, this.title, titleFont, maxWidth);
        }

        private int CalculateMaxTextWidth()
        {
            int width = MaxWidth;
            width -= (this.margins.Left + this.margins.Right);
            UIElementBorderWidths borders = DrawUtility.CalculateBorderWidths(this.BorderStyle, this.BorderSides);
            width -= (borders.Left + borders.Right);
            return width;
        }

        private SizeF CalculateMessageSize()
        {
            bool shouldDispose = false;
            Font messageFont = null;
            Graphics g = null;

            try
            {
                g = DrawUtility.GetCachedGraphics(this.Spreadsheet);
                messageFont = this.GetMessageFont(out shouldDispose);
                return this.CalculateMessageSize(g, messageFont);
            }
            finally
            {
                if (shouldDispose && messageFont != null)
                    messageFont.Dispose();

                if (g != null)
                    DrawUtility.ReleaseCachedGraphics(g);
            }
        }

        private SizeF CalculateMessageSize(Graphics g, Font messageFont)
        {
            int maxWidth = this.CalculateMaxTextWidth();
            return DrawUtility.MeasureString(g, this.message, messageFont, maxWidth);
        }

        private Rectangle CalculateUsableRect()
        {
            Rectangle usableRect = this.RectInsideBorders;
            // Account for margins
            usableRect.X += this.margins.Left;
            usableRect.Width -= (this.margins.Left + this.margins.Right);
            usableRect.Y += this.margins.Top;
            usableRect.Height -= (this.margins.Top + this.margins.Bottom);
            return usableRect;
        }
        #endregion StringMethods

        #region OnMouseDown

        /// <summary>
        /// Called when the left mouse button has been depressed.
        /// </summary>
        /// <param name="e">An EventArgs describing the location of the mouse cursor.</param>
        /// <param name="adjustableArea">True if it has already been determined that the mouse position is within an adjustable border region</param>
        /// <param name="captureMouseForElement">This parameter is passed in as null but can be set to the element which wants to capture the mouse. If the element does not want to capture the mouse then it should leave this parameter's value as null.</param>
        protected internal override bool OnMouseDown(MouseEventArgs e, bool adjustableArea, ref UIElement captureMouseForElement)
        {
            if (this.Enabled && e.Button == MouseButtons.Left)
            {
                SpreadsheetAreaUIElement areaElement = this.SpreadsheetAreaUIElement;

                if (areaElement != null)
                {
                    // A double click goes to the layout manager; any other click starts a drag.
                    if (e.Clicks == 2)
                    {
                        areaElement.LayoutManager.OnDoubleClickInputMessage();
                    }
                    else
                    {
                        // The anchor is the click point relative to this element's top-left
                        // corner, so the box keeps its offset under the cursor while dragging.
                        PointF anchor = new PointF(e.X - this.Rect.Left, e.Y - this.Rect.Top);
                        areaElement.LayoutManager.StartInputMessageDrag(anchor, areaElement.GetRelativePoint(e));
                    }
                }
            }

            return base.OnMouseDown(e, adjustableArea, ref captureMouseForElement);
        }
        #endregion OnMouseDown

        #region Base Class Overrides
        #region BorderStyle

        /// <summary>
        /// Gets/sets the border style property value. Exposed so deriving classes can override it.
        /// </summary>
        public override UIElementBorderStyle BorderStyle
        {
            // Always reports Solid, so the border widths used in the size calculations stay fixed.
            // The setter still passes the value to the base class.
            get { return UIElementBorderStyle.Solid; }
            set { base.BorderStyle = value; }
        }
        #endregion BorderStyle

        #region DrawForeground

        /// <summary>
        /// Called to draw the element's foreground
        /// </summary>
        /// <param name="drawParams">Context used for drawing</param>
        protected override void DrawForeground(ref UIElementDrawParams drawParams)
        {
            Control control = this.Spreadsheet;

            // Track the fonts used
            var fonts = new System.Collections.Generic.List<Font>();
            try
            {
                bool shouldDispose;
                Font font = this.GetMessageFont(ref drawParams.AppearanceData, out shouldDispose);
                if (shouldDispose)
                    fonts.Add(font);

                // Draw the title                
                Font titleFont = this.GetTitleFont(font, out shouldDispose);
                if (shouldDispose)
                    fonts.Add(titleFont);

                Rectangle usableRect = this.CalculateUsableRect();
                SizeF titleTextSize = this.CalculateTitleSize(drawParams.Graphics, titleFont);
                Rectangle titleRect = new Rectangle(usableRect.Location, Size.Ceiling(titleTextSize));
                // Update the usable rect now that the title has been positioned
                usableRect.Y += titleRect.Height;
                usableRect.Height -= titleRect.Height;
                drawParams.DrawString(titleRect, this.title, false, false);

                // Draw the message
                SizeF messageTextSize = this.CalculateMessageSize(drawParams.Graphics, font);
                Rectangle messageRect = new Rectangle(usableRect.Location, Size.Ceiling(messageTextSize));
                drawParams.DrawString(messageRect, this.message, true, true);
            }
            finally
            {
                foreach (var font in fonts)
                    font.Dispose();
            }
        }

        private Font GetMessageFont(out bool shouldDispose)
        {
            AppearanceData appearance = new AppearanceData();
            AppearancePropFlags flags = AppearancePropFlags.FontData | AppearancePropFlags.ForeColor;

            UltraSpreadsheet spreadsheet = this.Spreadsheet;
            spreadsheet.SpreadsheetLook.ResolveInputMessageAppearance(ref appearance, ref flags);
            return this.GetMessageFont(ref appearance, out shouldDispose);
        }

        private Font GetMessageFont(ref AppearanceData appearanceData, out bool shouldDispose)
        {
            Font defaultFont = this.Spreadsheet.Font;
            Font font = appearanceData.CreateFont(defaultFont);
            // With no font data in the appearance, the control's font is shared and must not be
            // disposed.
            if (font == null)
            {
                font = defaultFont;
                shouldDispose = false;
            }
            else
            {
                shouldDispose = true;
            }
            return font;
        }
        private Font GetTitleFont(out bool shouldDispose)
        {
            bool messageFontShouldDispose;
            Font messageFont = this.GetMessageFont(out messageFontShouldDispose);
            try
            {
                return GetTitleFont(messageFont, out shouldDispose);
            }
            finally
            {
                // The title font is built from the message font, so the message font is disposed
                // only after the title font exists.
                if (messageFontShouldDispose)
                    messageFont.Dispose();
            }
        }

        private Font GetTitleFont(Font messageFont, out bool shouldDispose)
        {
            shouldDispose = true;
            // Always creates a new font, so the caller must dispose it.
            return new Font(messageFont, FontStyle.Bold);
        }

        #endregion DrawForeground

        #region InitAppearance

        /// <summary>
        /// Called to allow an element to cascade appearance properties
        /// </summary>
        /// <param name="appearance">Incoming appearance. Modify this object directly to cascade property values.</param>
        /// <param name="requestedProps"> Appearance properties that are not already resolved. Only these need to be cascaded.</param>
        protected override void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
        {            
            UltraSpreadsheet spreadsheet = this.Spreadsheet;
            spreadsheet.SpreadsheetLook.ResolveInputMessageAppearance(ref appearance, ref requestedProps);
        }
        #endregion InitAppearance

        #endregion Base Class Overrides

        #region Methods

        internal void InitializeMessage(string title, string message)
        {
            this.title = title;
            this.message = message;
            // A new text invalidates the cached size.
            DirtyIdealSize();
        }

        internal void DirtyIdealSize()
        {
            this.cachedIdealSize = null;
        }

        /// <summary>
        /// The size is cached until DirtyIdealSize is called. Width is the wider of title and
        /// message, and height is their sum. Each is rounded up and then the margins and border are
        /// added.
        /// </summary>
        internal Size GetIdealSize()
        {
            if (cachedIdealSize != null)
                return cachedIdealSize.Value;

            SizeF titleSize = this.CalculateTitleSize();
            SizeF messageSize = this.CalculateMessageSize();
            // For example, a title of 80.2 and a message of 120.5 give a width of 121.
            int width = (int)Math.Ceiling(Math.Max(titleSize.Width, messageSize.Width));
            int height = (int)Math.Ceiling(titleSize.Height + messageSize.Height);
            Size size = new Size(width, height);

            // Account for margins
            size.Width += this.margins.Left + this.margins.Right;
            size.Height += this.margins.Top + this.margins.Bottom;

            UIElementBorderWidths borders = DrawUtility.CalculateBorderWidths(this.BorderStyle, this.BorderSides);
            size.Width += borders.Left + borders.Right;
            size.Height += borders.Top + borders.Bottom;

            this.cachedIdealSize = size;
            return size;
        }
        #endregion Methods
	}
}
