/*
 * Draws one worksheet tab and hosts an embedded editor element for its text. Setting TabInfo hooks
 * that object's PropertyChanged: a name change marks the text for measuring and dirties the
 * layout, a color change repaints, and a visibility change repositions the tabs. Drawing depends
 * on state: tabs that are not active start their border TopEdgeSpacing lower, selected tabs get a
 * highlight bar at the bottom, and a custom tab color is painted as a gradient or a solid fill.
 * Mouse events are passed to the parent area's layout manager so a drag can span several tabs.
 */
using Infragistics.Win.UIElementAbstractions;
using Infragistics.Documents.Excel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using Infragistics.Controls.Core;
using Infragistics.Controls.Grids.Core;
using System.ComponentModel;

namespace Infragistics.Win.UltraWinSpreadsheet.UIElements
{
    #region TabItemUIElement Class

    /// <summary>
    /// Created only by the layout manager's CreateVisual, which sets TabInfo right after
    /// construction.
    /// </summary>
    public class TabItemUIElement : EditorContainerUIElement
    {
        #region Private Variables
        
        // Tabs
        private SpreadsheetTabInfo _tabInfo;

        // Mouse Tracking
        private bool _isMouseOver;

        // Measurements
        internal double PreferredWidth;

        // Editor
        private EmbeddableUIElementBase editorElement;

        // Measurement Tracking
        internal int TextMeasureVersion = TabItemUIElement.DirtyTextMeasureVersion;
        /// <summary>
        /// -1 marks a tab that must be measured. The manager's version is at least 0 once its font
        /// is cached, so -1 never matches it.
        /// </summary>
        private const int DirtyTextMeasureVersion = -1;

        /// <summary>
        /// These spacings add to the font height in GetPreferredHeight. A 13-pixel font gives 13 +
        /// 4 + 3 + 2 = 22.
        /// </summary>
        private const int TopEdgeSpacing = 4;
        private const int BottomEdgeSpacing = 3;
        private const int ActiveTabHighlightHeight = 2;

        // Spacing
        private const int HorizontalTextPadding = 10;
        /// <summary>
        /// Inset from each edge of Rect for the custom tab color area.
        /// </summary>
        private const int UnselectedCustomColorPadding = 3;

        #endregion  //Private Variables

        #region Constructor

        public TabItemUIElement(TabItemAreaUIElement parent)
            : base(parent)
        {

        }

        #endregion Constructor

        #region Properties

        #region EditorElement
        internal EmbeddableUIElementBase EditorElement
        {
            get
            {
                // Created lazily once, with TabInfo as the editor's value. It stays null while no
                // UltraSpreadsheet ancestor is found.
                if (this.editorElement == null)
                {
                    UltraSpreadsheet spreadsheet = SpreadsheetUtilities.GetSpreadsheet(this);

                    if (spreadsheet != null)
                        this.editorElement = this.GetEmbeddableElement(spreadsheet.TabItemEditor, spreadsheet.TabItemEditorOwner, this.TabInfo, null);
                }

                return this.editorElement;
            }
        } 
        #endregion EditorElement

        #region IsActive

        public bool IsActive
        {
            // False when no TabInfo is set; IsSelected below follows the same rule.
            get { return this._tabInfo != null && this._tabInfo.IsActive; }
        }
        #endregion //IsActive

        #region IsMouseOver
        internal bool IsMouseOver
        {
            get { return this._isMouseOver; }
        }
        #endregion IsMouseOver

        #region IsSelected

        public bool IsSelected
        {
            get { return this._tabInfo != null && this._tabInfo.IsSelected; }
        }
        #endregion //IsSelected

        #region TabInfo

        internal Infragistics.Controls.Grids.Core.SpreadsheetTabInfo TabInfo
        {
            get { return this._tabInfo; }
            set
            {
                // Returning on the same value avoids unhooking and re-hooking the same handler.
                if (value == this._tabInfo)
                    return;

                // Unhook the property changed
                if (this._tabInfo != null)
                    this._tabInfo.PropertyChanged -= this.OnTabInfoPropertyChanged;

                this._tabInfo = value;

                // Hook the property changed
                if (this._tabInfo != null)
                    this._tabInfo.PropertyChanged += this.OnTabInfoPropertyChanged;

                // Only this tab is marked for measuring, without dirtying the parents.
                // PrimaryContext then follows the worksheet, or becomes null when TabInfo is null.
                this.DirtyTextMeasure(false);
                this.PrimaryContext = value != null ? value.Worksheet : null;
            }
        }

        #endregion //TabInfo

        #region Worksheet

        public Worksheet Worksheet
        {
            get
            {
                return this._tabInfo != null
                    ? this._tabInfo.Worksheet
                    : null;
            }
        }
        #endregion //Worksheet

        #endregion //Properties

        #region Methods

        #region DirtyTextMeasure

        internal void DirtyTextMeasure(bool dirtyParent)
        {
            // Resetting to the sentinel makes the next VerifyItemDesiredSizes measure this tab
            // again.
            this.TextMeasureVersion = DirtyTextMeasureVersion;

            // With dirtyParent set, both the tab item area and its parent tab area are dirtied,
            // because a new text width can change the required width and the button positions.
            if (dirtyParent && this.parentElement != null)
            {
                this.parentElement.DirtyChildElements();

                UIElement area = this.parentElement.Parent;

                if (area != null)
                    area.DirtyChildElements();
            }
        }
        #endregion DirtyTextMeasure

        #region GetPreferredHeight
        internal static double GetPreferredHeight(double fontHeight)
        {
            return fontHeight + TopEdgeSpacing + BottomEdgeSpacing + ActiveTabHighlightHeight;
        }
        #endregion GetPreferredHeight

        #region GetResourceIds
        internal static void GetResourceIds(bool isActive, bool isSelected, bool isMouseOver, out SpreadsheetResourceId backgroundId, out SpreadsheetResourceId foregroundId)
        {
            // Checked in priority order: active, then selected, then hot-tracked, then normal. A
            // tab that is both active and under the mouse gets the active ids.
            if (isActive)
            {
                backgroundId = SpreadsheetResourceId.TabItemActiveBackground;
                foregroundId = SpreadsheetResourceId.TabItemActiveForeground;
            }
            else if (isSelected)
            {
                backgroundId = SpreadsheetResourceId.TabItemSelectedBackground;
                foregroundId = SpreadsheetResourceId.TabItemSelectedForeground;
            }
            else if (isMouseOver)
            {
                backgroundId = SpreadsheetResourceId.TabItemHotTrackBackground;
                foregroundId = SpreadsheetResourceId.TabItemHotTrackForeground;
            }
            else
            {
                backgroundId = SpreadsheetResourceId.TabItemBackground;
                foregroundId = SpreadsheetResourceId.TabItemForeground;
            }
        }
        #endregion GetResourceIds

        #region OnTabInfoPropertyChanged
        private void OnTabInfoPropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            // A null or empty property name is treated as a change to anything, so the tab is
            // measured again and the layout is dirtied.
            if (string.IsNullOrEmpty(e.PropertyName))
            {
                // Something unknown has changed.
                this.DirtyTextMeasure(true);
                return;
            }

            switch (e.PropertyName)
            {
                case "Name":
                    this.DirtyTextMeasure(true);
                    break;

                // A color change needs only a repaint; the size does not change.
                case "Color":
                    this.Invalidate();
                    break;

                case "Visibility":
                    // A visibility change repositions the tabs, because IsElementDrawn skips
                    // hidden ones. Property names not listed here are ignored.
                    this.parentElement.DirtyChildElements();
                    break;
            }
        }
        #endregion OnTabInfoPropertyChanged

        #region UpdatePreferredWidth

        internal void UpdatePreferredWidth(double textWidth)
        {
            // Padding is added on both sides, so a text width of 50 gives 70.
            this.PreferredWidth = textWidth + (TabItemUIElement.HorizontalTextPadding * 2);
        }
        #endregion UpdatePreferredWidth
        #endregion Methods

        #region Base Class Overrides

        #region BorderStyle

        public override Infragistics.Win.UIElementBorderStyle BorderStyle
        {
            get
            {
                // Always Solid. The setter passes the value to the base, but this getter does not
                // read it back.
                return UIElementBorderStyle.Solid;
            }
            set
            {
                base.BorderStyle = value;
            }
        } 
        #endregion BorderStyle

        #region BorderSides
        /// <summary>
        /// Gets/sets the border sides (only the left and right sides are drawn)
        /// </summary>
        public override Border3DSide BorderSides
        {
            get
            {
                // Always left and right, whatever the setter stored.
                return Border3DSide.Left | Border3DSide.Right;
            }
            set
            {
                base.BorderSides = value;
            }
        } 
        #endregion //BorderSides

        #region DrawBackColor
        protected override void DrawBackColor(ref UIElementDrawParams drawParams)
        {
            Rectangle backColorRect = this.RectInsideBorders;

            // Tabs that are not active, or that have no TabInfo, lose their top pixel of
            // background.
            if (null == this._tabInfo ||
                false == this._tabInfo.IsActive)
            {
                backColorRect.Y++;
                backColorRect.Height--;
            }

            drawParams.DrawBackColor(backColorRect);

            #region Custom Tab Colors
            if (null != this._tabInfo &&
                false == Infragistics.Documents.Excel.Utilities.ColorIsEmpty(this._tabInfo.Color))
            {
                // Find the adjusted rect within which our colors should appear
                Rectangle colorRect = Rectangle.Inflate(this.Rect, -UnselectedCustomColorPadding, -UnselectedCustomColorPadding);

                if (this._tabInfo.IsSelected)
                {
                    // Adjust for the highlight at the bottom of the tab
                    colorRect.Height -= ActiveTabHighlightHeight;

                    // Adjust the position by a pixel so the color of the underlying border isn't so prominent
                    colorRect.Inflate(0, -1);

                    Color colorStart = Color.Transparent;
                    // The gradient goes from transparent at the top to the tab color at alpha 123
                    // at the bottom. The brush rectangle is one pixel taller on each side than the
                    // filled area.
                    Color colorEnd = Color.FromArgb(123, this._tabInfo.Color);

                    using (LinearGradientBrush brush = new LinearGradientBrush(Rectangle.Inflate(colorRect, 0, 1), colorStart, colorEnd, LinearGradientMode.Vertical))
                    {
                        drawParams.Graphics.FillRectangle(brush, colorRect);
                    }
                }
                else
                {
                    Brush brush = drawParams.draw.GetBackBrush(this._tabInfo.Color);
                    drawParams.Graphics.FillRectangle(brush, colorRect);
                }
            }
            #endregion // Custom Tab Colors
        }
        #endregion DrawBackColor

        #region DrawBorders
        protected override void DrawBorders(ref UIElementDrawParams drawParams)
        {
            Rectangle borderRect = this.Rect;

            if (null == this._tabInfo ||
                false == this._tabInfo.IsActive)
            {
                // Tabs that are not active start their border TopEdgeSpacing lower, so the active
                // tab's border begins at the top of the rect.
                borderRect.Y += TopEdgeSpacing;
                borderRect.Height -= TopEdgeSpacing;
            }

            // Room for the bottom spacing and the highlight bar is always left. With a height of
            // 30, a tab that is not active gets a border at y + 4 with height 21.
            borderRect.Height -= BottomEdgeSpacing + ActiveTabHighlightHeight;

            // Draw borders around the tab
            drawParams.DrawBorders(this.BorderStyle, this.BorderSides, borderRect);

            // Draw "highlight" line for Selected tabs
            #region Selected Tabs
            if (null != this._tabInfo && this._tabInfo.IsSelected)
            {
                // The highlight bar sits right below the border rectangle and is
                // ActiveTabHighlightHeight tall. Its color comes from the spreadsheet look.
                borderRect.Y = borderRect.Bottom;
                borderRect.Height = ActiveTabHighlightHeight;

                UltraSpreadsheet spreadsheet = SpreadsheetUtilities.GetSpreadsheet(this);

                Color selectedTabHighlightColor = spreadsheet.SpreadsheetLook.GetResolvedColor(SpreadsheetResourceId.SelectedTabHighlight, false);

                Brush brush = drawParams.draw.GetBackBrush(selectedTabHighlightColor);
                drawParams.Graphics.FillRectangle(brush, borderRect);
            }
            #endregion // Selected Tabs
        }
        #endregion DrawBorders

        #region InitAppearance
        protected override void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
        {
            UltraSpreadsheet spreadsheet = SpreadsheetUtilities.GetSpreadsheet(this);

            // Tab appearance is resolved only when both the spreadsheet and TabInfo exist. The
            // base is still called afterwards for any remaining flags.
            if (null != spreadsheet && null != this._tabInfo)
            {
                spreadsheet.ResolveTabItemAppearance(ref appearance, ref requestedProps, this._tabInfo.IsActive, this._tabInfo.IsSelected, this._isMouseOver);
            }

            base.InitAppearance(ref appearance, ref requestedProps);
        }
        #endregion InitAppearance

        #region IsElementDrawn
        public override bool IsElementDrawn
        {
            get
            {
                // Only draw visible tabs
                return this._tabInfo == null || this._tabInfo.Visibility == WorksheetVisibility.Visible;
            }
        }
        #endregion IsElementDrawn

        #region Mouse
        #region OnMouseEnter
        protected internal override void OnMouseEnter()
        {
            // The flag is set before Invalidate so the repaint resolves the hot-track appearance.
            this._isMouseOver = true;
            this.Invalidate();
            base.OnMouseEnter();
        }
        #endregion OnMouseEnter

        #region OnMouseLeave
        protected internal override void OnMouseLeave()
        {
            this._isMouseOver = false;
            this.Invalidate();
            base.OnMouseLeave();
        }
        #endregion OnMouseLeave

        #region OnCaptureAborted
        /// <summary>
        /// Notification that mouse capture has been lost for this element
        /// </summary>
        protected internal override void OnCaptureAborted()
        {
            // The cast holds because the constructor only accepts a TabItemAreaUIElement as
            // parent.
            TabItemAreaUIElement parent = (TabItemAreaUIElement)this.parentElement;
            parent.LayoutManager.OnLostMouseCaptureForTab();

            base.OnCaptureAborted();
        }
        #endregion OnCaptureAborted

        #region OnMouseDown
        protected internal override bool OnMouseDown(System.Windows.Forms.MouseEventArgs e, bool adjustableArea, ref UIElement captureMouseForElement)
        {
            TabItemAreaUIElement parent = (TabItemAreaUIElement)this.parentElement;

            // Just allow the parent to handle. This way other tabs can participate in the drag.
            if (parent.LayoutManager.OnMouseDownTab(new MouseProxy(this, e), this))
                return true;

            return base.OnMouseDown(e, adjustableArea, ref captureMouseForElement);
        }
        #endregion OnMouseDown

        #region OnMouseMove

        protected internal override void OnMouseMove(System.Windows.Forms.MouseEventArgs e)
        {
            TabItemAreaUIElement parent = (TabItemAreaUIElement)this.parentElement;
            // Every move is reported to the layout manager with this tab, then base handling
            // always runs.
            parent.LayoutManager.OnMouseMoveTab(new MouseProxy(this, e), this);

            base.OnMouseMove(e);
        }

        #endregion OnMouseMove

        #region OnMouseLeftButtonUp

        protected internal override bool OnMouseUp(System.Windows.Forms.MouseEventArgs e)
        {
            TabItemAreaUIElement parent = (TabItemAreaUIElement)this.parentElement;
            // A release handled by the layout manager stops further processing.
            if (parent.LayoutManager.OnMouseUpTab(new MouseProxy(this, e), this))
                return true;

            return base.OnMouseUp(e);
        }
        #endregion OnMouseLeftButtonUp

        #endregion Mouse

        #region PositionChildElements
        protected override void PositionChildElements()
        {
            // Clearing the ChildElements collection to make sure we are always starting clean
            this.ChildElements.Clear();

            Rectangle area = this.RectInsideBorders;
            Rectangle editorRect = area;

            // Compensate for the transparent borders and the highlight line
            editorRect.Y += TopEdgeSpacing;
            // The editor avoids the top spacing and the bottom spacing plus the highlight bar. An
            // inside height of 30 gives an editor at y + 4 with height 21.
            editorRect.Height -= TopEdgeSpacing + BottomEdgeSpacing + ActiveTabHighlightHeight;

            EmbeddableUIElementBase editorElement = this.EditorElement;

            editorElement.Rect = editorRect;

            this.ChildElements.Add(editorElement);
        }
        #endregion PositionChildElements
        #endregion Base Class Overrides
    }
    #endregion TabItemUIElement Class
}
