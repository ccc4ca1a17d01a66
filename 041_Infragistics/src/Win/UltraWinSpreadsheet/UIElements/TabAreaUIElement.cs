using System;
using Infragistics.Win;
using Infragistics.Win.UIElementAbstractions;
using Infragistics.Controls.Grids.Core;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Drawing2D;
using Infragistics.Documents.Excel;
using Infragistics.Win.PropertyCategories;

namespace Infragistics.Win.UltraWinSpreadsheet.UIElements
{
    #region TabAreaUIElement Class

    /// <summary>
    /// The element that holds the worksheet tabs together with the tab scrolling, tab activation and add worksheet buttons.
    /// </summary>
    public class TabAreaUIElement : UIElement
    {
        #region Private Vars

        // Constants
        private const int ActivateButtonWidth = 27;
        /// <summary>
        /// Three buttons use this width (scroll previous, scroll next, add sheet); the two activate
        /// buttons use ActivateButtonWidth.
        /// </summary>
        private const int OtherButtonWidth = 28;

        // Buttons
        private TabAreaButtonUIElement _scrollPreviousButton;
        private TabAreaButtonUIElement _scrollNextButton;
        private TabAreaButtonUIElement _activatePreviousOutOfViewButton;
        private TabAreaButtonUIElement _activateNextOutOfViewButton;
        private TabAreaButtonUIElement _addSheetButton;

        private TabItemAreaUIElement _tabItemArea;
		/// <summary>
		/// Set at the end of every PositionChildElements pass and stale until the first layout.
		/// </summary>
		private int _actualWidth;
		private double _preferredWidth; 
        #endregion Private Vars

        #region Constructor

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="parent">UIElement</param>
        public TabAreaUIElement(SpreadsheetAreaUIElement parent)
            : base(parent)
        {
        }

        #endregion  //Constructor

        #region Base Class Overrides

        #region DrawBackColor
        /// <summary>
        ///  The TabAreaUIElement does NOT want to paint the background as the SpreadsheetUIElement has done this.
        /// </summary>
        /// <param name="drawParams"></param>
        protected override void DrawBackColor(ref UIElementDrawParams drawParams)
        {
            // don't want to call the SpreadsheetUIElement's DrawBackColor as it will draw the background color.
            // Leave this method EMPTY!
        }
        #endregion DrawBackColor

        #region PositionChildElements
        /// <summary>
        /// This methods is responsible for creating and positioning all child elements.
        /// </summary>
        protected override void PositionChildElements()
        {
            // Clearing the ChildElements collection to make sure we are always starting clean
            this.ChildElements.Clear();

            // workingRect is consumed left to right: each AddButton moves X forward by the button
            // width and shrinks Width by the same amount.
            Rectangle workingRect = this.RectInsideBorders;
            int totalWidth = workingRect.Width;

            #region NA 9.2 - Tabs

            // The Scroll Prev Button
            AddButton(ref workingRect, OtherButtonWidth, ref _scrollPreviousButton, TabAreaButtonType.ScrollPrevious);

            // The Scroll Next Button
            AddButton(ref workingRect, OtherButtonWidth, ref _scrollNextButton, TabAreaButtonType.ScrollNext);

            // The Activate Previous Button
            AddButton(ref workingRect, ActivateButtonWidth, ref _activatePreviousOutOfViewButton, TabAreaButtonType.ActivatePreviousOutOfView);

            // Read once so the width reserved here and the later add-sheet button stay consistent.
            bool allowAddNew = this.AllowAddNew;

            // Space is held back for the activate next button and, when allowed, the add-sheet
            // button, which come after the tabs. With 300 pixels left and adding allowed, tabs get
            // 300 - 27 - 28 = 245.
            int availableTabWidth = workingRect.Width - ActivateButtonWidth;

            if (allowAddNew)
                availableTabWidth -= OtherButtonWidth;

            // The TabItemArea should go here
            TabItemAreaUIElement tabItemArea = this.TabItemArea;
            // Tabs only take as much width as they need, so the trailing buttons follow the last
            // tab rather than the right edge.
            int tabItemAreaWidth = Math.Min(availableTabWidth, tabItemArea.GetRequiredWidth());
            int tabItemAreaHeight = workingRect.Height;

            tabItemArea.Rect = new Rectangle(workingRect.X, workingRect.Y, tabItemAreaWidth, tabItemAreaHeight);
            this.ChildElements.Add(tabItemArea);

            // Use the remaining space for the remaining buttons
            workingRect.Width -= tabItemAreaWidth;
            // Moves the working rect past the tabs so the trailing buttons are placed after them.
            workingRect.X += tabItemAreaWidth;
			
            // The Activate Next Button
            AddButton(ref workingRect, ActivateButtonWidth, ref _activateNextOutOfViewButton, TabAreaButtonType.ActivateNextOutOfView);

            // The Add Worksheet Button
            if (allowAddNew)
                AddButton(ref workingRect, OtherButtonWidth, ref _addSheetButton, TabAreaButtonType.AddSheet);

            #endregion //NA 9.2 - Tabs

			// Calculate the actual width of the tab area. Usually the actual width
			// will be exactly what was allocated.
			_actualWidth = totalWidth - workingRect.Width;
        }
        #endregion PositionChildElements

		#region AddButton

		/// <summary>
		/// Buttons are created once and reused on later layouts; the rect is moved down 1 pixel and
		/// shortened by 1 pixel.
		/// </summary>
		private void AddButton( ref Rectangle workingRect, int buttonWidth, ref TabAreaButtonUIElement buttonElement, TabAreaButtonType buttonType )
		{
			if ( null == buttonElement )
				buttonElement = new TabAreaButtonUIElement( this, buttonType );

			Rectangle newElementRect = new Rectangle( workingRect.X, workingRect.Y + 1, buttonWidth, workingRect.Height - 1 );
			buttonElement.Rect = newElementRect;
			this.ChildElements.Add( buttonElement );

			workingRect.X += buttonWidth;
			workingRect.Width -= buttonWidth;
		}

		#endregion //AddButton

		#region AllowAddNew

		internal bool AllowAddNew
        {
            get
            {
                UltraSpreadsheet spreadsheet = SpreadsheetUtilities.GetSpreadsheet(this);
                // No spreadsheet ancestor means adding sheets is treated as off.
                return (null != spreadsheet && spreadsheet.Implementation.AllowAddWorksheet);
            }
        } 
        #endregion AllowAddNew
        #endregion Base Class Overrides

        #region NA 9.2 - Tabs

        #region ActualWidth

        internal int ActualWidth
        {
            get { return this._actualWidth; }
        }
        #endregion ActualWidth

        #region CalculatePreferredWidth

        /// <summary>
        /// availableWidth is ignored; the preferred width is the full width of all buttons plus all
        /// tabs.
        /// </summary>
        internal void CalculatePreferredWidth(double availableWidth)
        {
            // Three other-width buttons with add sheet, otherwise two, plus both activate buttons.
            // With add sheet that is 28*3 + 27*2 = 138, before the tab width is added.
            int numberOfButtons = this.AllowAddNew ? 3 : 2;
            int buttonPreferredWidths = (TabAreaUIElement.OtherButtonWidth * numberOfButtons) + (ActivateButtonWidth * 2);

            this._preferredWidth = (double)buttonPreferredWidths + this.TabItemArea.GetRequiredWidth();
        }
        #endregion //CalculatePreferredWidth

        #region PreferredWidth

        internal double PreferredWidth
        {
            get { return this._preferredWidth; }
        }
        #endregion PreferredWidth

        #region TabItemArea

        internal TabItemAreaUIElement TabItemArea
        {
            get
            {
                // Created lazily on first access and then kept, so the tab visuals persist across
                // layouts.
                if (this._tabItemArea == null)
                {
                    this._tabItemArea = new TabItemAreaUIElement(this);
                    // Assumes a spreadsheet ancestor exists on first access; otherwise this
                    // throws.
                    this._tabItemArea.LayoutManager.TabManager = SpreadsheetUtilities.GetSpreadsheet(this).Implementation.TabManager;
                }

                return this._tabItemArea;
            }
        }
        #endregion TabItemArea
        #endregion //NA 9.2 - Tabs
    }
    #endregion TabAreaUIElement Class
}
