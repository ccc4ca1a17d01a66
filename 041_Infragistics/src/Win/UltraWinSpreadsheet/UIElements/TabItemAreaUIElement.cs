/*
 * Holds the worksheet tab items and hands their layout, hit-testing and dragging to a nested
 * layout manager. The element passes mouse down, move, up and lost-capture events to that manager.
 * In PositionChildElements it asks the manager to measure and arrange, then rebuilds its children
 * from the tab manager's z-ordered tabs. The nested manager does the WinForms work: it creates and
 * removes TabItemUIElement visuals, sets their rectangles, takes and releases mouse capture, and
 * shows a drop indicator during a drag. It also caches the resolved font, so tab text is measured
 * again only after a version counter changes; each tab keeps a copy of that counter in
 * TextMeasureVersion.
 */
using System;
using System.Collections.Generic;
using Infragistics.Win.UIElementAbstractions;
using System.Windows.Forms;
using Infragistics.Documents.Excel;
using System.Drawing;
using System.Drawing.Drawing2D;
using Infragistics.Controls.Grids.Core;
using Infragistics.Shared;
using Infragistics.Controls.Core;

namespace Infragistics.Win.UltraWinSpreadsheet.UIElements
{
    #region TabItemAreaUIElement Class

    /// <summary>
    /// Sits inside TabAreaUIElement, which sizes it from GetRequiredWidth and places the
    /// activate-next and add-sheet buttons after it.
    /// </summary>
    public class TabItemAreaUIElement : UIElement 
    {
        #region Private Vars

        /// <summary>
        /// Created once in the constructor and never replaced. TabAreaUIElement.TabItemArea assigns
        /// its TabManager right after construction, and PositionChildElements reads
        /// ZIndexOrderedTabs from that manager.
        /// </summary>
        private readonly WinFormsSpreadsheetTabItemLayoutManager _layoutManager;

        #endregion //Private Vars

        #region Constructor

        public TabItemAreaUIElement(TabAreaUIElement parent)
            : base(parent)
        {
            this._layoutManager = new WinFormsSpreadsheetTabItemLayoutManager(this);
        }

        #endregion Constructor

        #region Properties

        #region LayoutManager
        /// <summary>
        /// Typed as the generic base class so TabAreaUIElement and TabItemUIElement can set
        /// TabManager and pass mouse events without knowing the private subclass.
        /// </summary>
        internal SpreadsheetTabItemLayoutManager<TabItemUIElement> LayoutManager
        {
            get { return this._layoutManager; }
        }
        #endregion LayoutManager

        #endregion Properties

        #region Methods

        #region DirtyFontMetrics

        /// <summary>
        /// Clearing the cached font makes the next font check create new font data and raise the
        /// measure version, so every tab's text is measured again.
        /// </summary>
        internal void DirtyFontMetrics()
        {
            this._layoutManager.DirtyFontCache();
        }
        #endregion DirtyFontMetrics

        #region GetPreferredHeight

        /// <summary>
        /// The result is the resolved font height plus the fixed spacings of TabItemUIElement.
        /// </summary>
        internal double GetPreferredHeight()
        {
            return this._layoutManager.GetPreferredHeight();
        }
        #endregion GetPreferredHeight

        #region GetRequiredWidth

        /// <summary>
        /// Rounds up, so a measured width of 120.3 gives 121 and the integer width is never smaller
        /// than the measured one.
        /// </summary>
        internal int GetRequiredWidth()
        {
            return (int)Math.Ceiling(this._layoutManager.Measure().Width);
        }
        #endregion GetRequiredWidth
        #endregion Methods

        #region Base Class Overrides

        #region ClipSelf

        protected override bool ClipSelf
        {
            get
            {
                // Set to true and prevent the tabs from showing behind the buttons.
                return true;
            }
        } 
        #endregion ClipSelf

        #region DrawBackColor

        protected override void DrawBackColor(ref UIElementDrawParams drawParams)
        {
            // don't want to call the base DrawBackColor as it will draw the background color.
            // Leave this method EMPTY!
        }
        #endregion DrawBackColor

        #region InitAppearance

        /// <summary>
        /// Only while a tab is being dragged, and only if the helper reports that the Cursor flag
        /// was requested and removes it, the drag-sheet cursor is set. The remaining flags then go
        /// to the base class.
        /// </summary>
        protected override void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
        {
            if (this._layoutManager.TabBeingDragged != null &&
                SpreadsheetUtilities.RemoveAppearancePropFlags(ref requestedProps, AppearancePropFlags.Cursor))
            {
                appearance.Cursor = SpreadsheetUtilities.GetCachedCursor(Infragistics.Controls.Grids.Core.SpreadsheetCursor.DragSheet);
            }

            base.InitAppearance(ref appearance, ref requestedProps);
        }

        #endregion InitAppearance

        #region OnMouseMove

        protected internal override void OnMouseMove(MouseEventArgs e)
        {
            // Every move over the area reaches the manager before the base handling runs,
            // including moves between or beyond the tabs.
            this._layoutManager.OnMouseMove(new MouseProxy(this, e));

            base.OnMouseMove(e);
        }

        #endregion OnMouseMove

        #region OnCaptureAborted
        /// <summary>
        /// Notification that mouse capture has been lost for this element
        /// </summary>
        protected internal override void OnCaptureAborted()
        {
            // The manager is told about the lost capture first, then the base class.
            this._layoutManager.OnLostMouseCapture();

            base.OnCaptureAborted();
        }
        #endregion OnCaptureAborted

        #region OnMouseDown
        protected internal override bool OnMouseDown(System.Windows.Forms.MouseEventArgs e, bool adjustableArea, ref UIElement captureMouseForElement)
        {
            // The manager always sees the press. The base handling always runs afterwards,
            // whatever the manager did.
            this._layoutManager.OnMouseDown(new MouseProxy(this, e));

            return base.OnMouseDown(e, adjustableArea, ref captureMouseForElement);
        }
        #endregion OnMouseDown

        #region OnMouseLeftButtonUp
        protected internal override bool OnMouseUp(System.Windows.Forms.MouseEventArgs e)
        {
            // If the manager reports that it handled the release, true is returned and the base
            // OnMouseUp is skipped.
            if (this._layoutManager.OnMouseLeftButtonUp(new MouseProxy(this, e)))
                return true;

            return base.OnMouseUp(e);
        }
        #endregion OnMouseLeftButtonUp

        #region PositionChildElements

        protected override void PositionChildElements()
        {
            // The width is clamped at zero so a collapsed area never passes a negative constraint.
            // The height is passed as it is.
            Infragistics.Portable.Size constraintSize = new Infragistics.Portable.Size(Math.Max(this.Rect.Width, 0), this.Rect.Height);

            // Measure runs before Arrange so the arrange step works with current desired sizes.
            this._layoutManager.Measure();
            this._layoutManager.Arrange(constraintSize.Width, constraintSize.Height);

            // Clearing the ChildElements collection to make sure we are always starting clean
            this.ChildElements.Clear();

            // Children are added in ZIndexOrderedTabs order. Any tab whose Element is not a
            // TabItemUIElement is skipped.
            foreach (SpreadsheetTabInfo tab in this._layoutManager.TabManager.ZIndexOrderedTabs)
            {
                TabItemUIElement element = tab.Element as TabItemUIElement;
                if (element != null)
                    this.ChildElements.Add(element);
            }
        }

        #endregion //PositionChildElements
        #endregion Base Class Overrides

        #region WinFormsSpreadsheetTabItemLayoutManager

        /// <summary>
        /// Connects the shared tab layout logic to UIElements. The base class calls these overrides
        /// to create, size, position, capture and remove tab visuals.
        /// </summary>
        private class WinFormsSpreadsheetTabItemLayoutManager : SpreadsheetTabItemLayoutManager<TabItemUIElement>
        {
            #region Private Vars

            private readonly TabItemAreaUIElement _tabItemArea;

            // Used to determine when we need to explicitly remeasure the items.
            private FontData _lastMeasureFont = null;
            /// <summary>
            /// The -1 sentinel is the starting value. The first VerifyFontCache raises it to 0, and
            /// later font changes raise it to 1, 2 and so on. A tab whose stored version differs is
            /// measured again.
            /// </summary>
            private const int DirtyLastTextMeasureVersion = -1;
            private int _lastTextMeasureVersion = DirtyLastTextMeasureVersion;

            /// <summary>
            /// Width and height in pixels of the triangle bitmap that marks where a dragged tab
            /// would drop.
            /// </summary>
            private const int DropIndicatorWidth = 8;
            private const int DropIndicatorHeight = 4;
            /// <summary>
            /// Built fresh in OnDragStarted and disposed in OnDragEnded. PositionDropIndicator
            /// relies on it being set in between.
            /// </summary>
            private DragDropIndicatorManager _dragDropManager;

            #endregion Private Vars

            #region Constructor

            internal WinFormsSpreadsheetTabItemLayoutManager(TabItemAreaUIElement tabItemArea)
            {
                this._tabItemArea = tabItemArea;
            }

            #endregion Constructor

            #region Methods

            #region DirtyFontCache

            internal void DirtyFontCache()
            {
                this._lastMeasureFont = null;
                // The area is also dirtied so its children are positioned again with the new
                // sizes.
                this._tabItemArea.DirtyChildElements();
            }

            #endregion // DirtyFontCache

            #region GetPreferredHeight
            internal double GetPreferredHeight()
            {
                // The font is checked first so a font change raises the measure version even when
                // the height is asked for before any measuring.
                this.VerifyFontCache();

                Font font = null;

                try
                {
                    UltraSpreadsheet spreadsheet = (UltraSpreadsheet)this._tabItemArea.Control;
                    // CreateFont may return null when the appearance does not set a font. In that
                    // case the control's own Font is used, and it is not disposed.
                    font = spreadsheet.Appearance.CreateFont(spreadsheet.Font);

                    // If none of their appearance settings modified the font, then use the font of the control.
                    Font textFont = (font != null) ? font : spreadsheet.Font;

                    return TabItemUIElement.GetPreferredHeight(textFont.Height);
                }
                finally
                {
                    if (font != null)
                        font.Dispose();
                }
            }

            private void VerifyFontCache()
            {
                // Reads the control's Font, but the result is not used below.
                Font oldFont = this._tabItemArea.Control.Font;

                Font font = null;

                try
                {
                    UltraSpreadsheet spreadsheet = (UltraSpreadsheet)this._tabItemArea.Control;
                    // The font is resolved the same way as in GetPreferredHeight, and only the
                    // created font is disposed in the finally block.
                    font = spreadsheet.Appearance.CreateFont(spreadsheet.Font);

                    // If none of their appearance settings modified the font, then use the font of the control.
                    Font textFont = (font != null) ? font : spreadsheet.Font;

                    Font resolvedFont = textFont;

                    // Now compare the data about this font to the last time we checked it.
                    if (null == this._lastMeasureFont || !this._lastMeasureFont.IsSameAs(resolvedFont))
                    {
                        // If this is the first time we setup the data, we need a FontData object.
                        if (null == this._lastMeasureFont)
                            this._lastMeasureFont = new FontData();

                        // Copies the new font's data into the cache. The version increment on the
                        // next line then makes every tab's TextMeasureVersion stale.
                        this._lastMeasureFont.MergeFont(resolvedFont, true);
                        this._lastTextMeasureVersion++;
                    }
                }
                finally
                {
                    if (font != null)
                        font.Dispose();
                }
            }
            #endregion GetPreferredHeight

            #region ArrangeVisual
            protected override void ArrangeVisual(TabItemUIElement visual, Infragistics.Portable.Rect arrangeRect)
            {
                // The arrange rectangle is relative to the area; the helper turns it into the
                // absolute rectangle the UIElement uses.
                visual.Rect = SpreadsheetUtilities.GetAbsoluteRect(this._tabItemArea, arrangeRect);
            }
            #endregion ArrangeVisual

            #region OnDragStarted

            /// <summary>
            /// Called when a drag has started.
            /// </summary>
            protected override void OnDragStarted()
            {
                // Any indicator left over from an earlier drag is disposed before a new one is
                // built.
                if (this._dragDropManager != null)
                    this._dragDropManager.Dispose();

                UltraSpreadsheet spreadsheet = SpreadsheetUtilities.GetSpreadsheet(this._tabItemArea);

                // Draws a downward-pointing triangle from (0,0) to (8,0) to (4,4) on a transparent
                // 8x4 bitmap. A Region made from the same path gives the indicator its shape.
                Bitmap indicatorImage = new Bitmap(DropIndicatorWidth, DropIndicatorHeight);
                Region tempRegion;
                using (Graphics g = Graphics.FromImage(indicatorImage))
                {
                    g.Clear(Color.Transparent);

                    using (GraphicsPath gpath = new GraphicsPath())
                    {
                        gpath.AddLine(0, 0, DropIndicatorWidth, 0);
                        gpath.AddLine(DropIndicatorWidth, 0, DropIndicatorWidth / 2, DropIndicatorHeight);
                        gpath.AddLine(DropIndicatorWidth / 2, DropIndicatorHeight, 0, 0);

                        g.FillPath(System.Drawing.Brushes.Black, gpath);
                        tempRegion = new Region(gpath);
                    }
                }

                // Horizontal orientation, because the tabs run left to right.
                this._dragDropManager = new DragDropIndicatorManager(System.Windows.Forms.Orientation.Horizontal, spreadsheet);
                this._dragDropManager.InitializeDragIndicator(indicatorImage, tempRegion);
            }
            #endregion OnDragStarted

            #region OnDragEnded

            /// <summary>
            /// Called when a drag has ended.
            /// </summary>
            protected override void OnDragEnded()
            {
                // The cursor is reset only if it is still the drag-sheet cursor, so a cursor set
                // by something else is left alone.
                if (System.Windows.Forms.Cursor.Current == SpreadsheetUtilities.GetCachedCursor(SpreadsheetCursor.DragSheet))
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;

                if (this._dragDropManager != null)
                {
                    this._dragDropManager.Dispose();
                    this._dragDropManager = null;
                }
            }
            #endregion OnDragEnded

            #region OnTabManagerChanged
            protected override void OnTabManagerChanged(SpreadsheetTabManager oldValue, SpreadsheetTabManager newValue)
            {
            }
            #endregion OnTabManagerChanged

            #region CaptureMouse
            /// <summary>
            /// Asks the control element to capture for the area, then checks whether capture
            /// actually moved there. On success the current cursor is set from the control element,
            /// and the result says whether capture was taken.
            /// </summary>
            protected override bool CaptureMouse()
            {
                ControlUIElementBase controlElement = this._tabItemArea.ControlElement;
                controlElement.CaptureMouseForElement(this._tabItemArea);

                bool isCaptured = controlElement.ElementWithMouseCapture == this._tabItemArea;

                if (isCaptured)
                    System.Windows.Forms.Cursor.Current = this._tabItemArea.ControlElement.CurrentCursor;

                return isCaptured;
            }

            /// <summary>
            /// Same check for a single tab. It returns false if another element ended up holding
            /// the capture.
            /// </summary>
            protected override bool CaptureMouseForTab(TabItemUIElement tab)
            {
                ControlUIElementBase controlElement = tab.ControlElement;
                controlElement.CaptureMouseForElement(tab);

                return controlElement.ElementWithMouseCapture == tab;
            }
            #endregion CaptureMouse

            #region CreateVisual
            protected override TabItemUIElement CreateVisual(SpreadsheetTabInfo tab)
            {
                TabItemUIElement visual = new TabItemUIElement(this._tabItemArea);
                visual.TabInfo = tab;
                return visual;
            }
            #endregion CreateVisual

            #region ReleaseMouseCapture

            protected override void ReleaseMouseCapture()
            {
                // Capture is ended only when the area holds it, so capture held by another element
                // is not ended.
                ControlUIElementBase controlElement = this._tabItemArea.ControlElement;

                if (controlElement != null &&
                    controlElement.ElementWithMouseCapture == this._tabItemArea)
                {
                    controlElement.TerminateCapture();
                }
            }

            protected override void ReleaseMouseCaptureForTab(TabItemUIElement tab)
            {
                // Same rule as above, but it checks for the given tab.
                ControlUIElementBase controlElement = this._tabItemArea.ControlElement;

                if (controlElement != null &&
                    controlElement.ElementWithMouseCapture == tab)
                {
                    controlElement.TerminateCapture();
                }
            }
            #endregion ReleaseMouseCapture

            #region GetDesiredItemHeight
            protected override double GetDesiredItemHeight()
            {
                // Every tab uses the full height of the area.
                return this._tabItemArea.Rect.Height;
            }
            #endregion GetDesiredItemHeight
            #region GetDesiredItemWidth
            protected override double GetDesiredItemWidth(TabItemUIElement visual)
            {
                // The width comes from PreferredWidth, which VerifyItemDesiredSizes sets from the
                // text width plus padding.
                return visual.PreferredWidth;
            }
            #endregion GetDesiredItemWidth

            #region GetRelativePosition
            protected override System.Drawing.PointF GetRelativePosition(TabItemUIElement visual, double x, double y)
            {
                return SpreadsheetUtilities.GetRelativePoint(visual, this._tabItemArea, new PointF((float)x, (float)y));
            }
            #endregion GetRelativePosition

            #region GetTab
            protected override SpreadsheetTabInfo GetTab(TabItemUIElement visual)
            {
                return visual.TabInfo;
            }
            #endregion GetTab

            #region GetTabItemAreaWidth
            protected override double GetTabItemAreaWidth()
            {
                // Uses the width the parent gave this area, which may be smaller than
                // GetRequiredWidth.
                return this._tabItemArea.Rect.Width;
            }
            #endregion GetTabItemAreaWidth

            #region InvalidateArrange
            protected override void InvalidateArrange()
            {
                // Arrange changes only need the tabs repositioned inside this area.
                this._tabItemArea.DirtyChildElements();
            }
            #endregion InvalidateArrange

            #region InvalidateMeasure
            protected override void InvalidateMeasure()
            {
                // A measure change can alter GetRequiredWidth, so the parent TabAreaUIElement is
                // also dirtied to reposition its buttons around this area.
                this._tabItemArea.DirtyChildElements();

                this._tabItemArea.Parent.DirtyChildElements();
            }
            #endregion InvalidateMeasure

            #region PositionDropIndicator
            protected override void PositionDropIndicator()
            {
                // Adjust x for position in the header element area
                int originx = this._tabItemArea.Rect.X;
                int originy = this._tabItemArea.Rect.Y;


                // The returned bounds are relative to this area. The area's origin is added before
                // converting to screen coordinates, because the indicator is shown at a screen
                // point.
                Infragistics.Portable.Rect indicatorBounds = this.CalculateDropIndicatorPosition(DropIndicatorWidth, DropIndicatorHeight);
                Point dragIndicatorLocation = this._tabItemArea.Control.PointToScreen(new Point(
                    Infragistics.Controls.Grids.Core.SpreadsheetUtilities.ToSpreadsheetInt(indicatorBounds.X) + originx,
                    Infragistics.Controls.Grids.Core.SpreadsheetUtilities.ToSpreadsheetInt(indicatorBounds.Y) + originy));

                this._dragDropManager.ShowDragIndicator(dragIndicatorLocation);
            }
            #endregion PositionDropIndicator

            #region RemoveVisual
            protected override void RemoveVisual(TabItemUIElement visual)
            {
                // Setting TabInfo to null unhooks its PropertyChanged handler before the visual is
                // removed and disposed.
                visual.TabInfo = null;
                this._tabItemArea.ChildElements.Remove(visual);
                visual.Dispose();
            }
            #endregion RemoveVisual

            #region Spreadsheet
            internal override Infragistics.Controls.Grids.Core.Spreadsheet Spreadsheet 
            {
                get
                {
                    UltraSpreadsheet spreadsheet = SpreadsheetUtilities.GetSpreadsheet(this._tabItemArea);
                    // Null when the area has no UltraSpreadsheet ancestor.
                    return spreadsheet != null
                        ? spreadsheet.Implementation
                        : null; 
                }
            }
            #endregion Spreadsheet

            #region VerifyItemDesiredSizes
            /// <summary>
            /// Called when the header should verify the desired sizes of its header items. This is the point in time 
            /// where subclasses can define the desired item widths.
            /// </summary>
            protected override void VerifyItemDesiredSizes()
            {
                // The font is verified here only when it was never cached or was cleared by
                // DirtyFontCache. Otherwise the current version is trusted.
                if (this._lastMeasureFont == null)
                    this.VerifyFontCache();

                UltraSpreadsheet spreadsheet = SpreadsheetUtilities.GetSpreadsheet(this._tabItemArea);

                // Graphics caching wraps the whole measuring loop and is ended in finally, even if
                // measuring throws.
                DrawUtility.BeginGraphicsCaching();

                try
                {
                    foreach (TabItemUIElement visual in this.TabVisuals)
                    {
                        // Only stale tabs are measured. For example, a new tab at -1 is measured
                        // when the version is 0, then stores 0 and is skipped on later passes
                        // until the font changes.
                        if (visual.TextMeasureVersion != this._lastTextMeasureVersion)
                        {
                            Size textSize = spreadsheet.TabItemEditor.GetTextSizeOfValue(spreadsheet.TabItemEditorOwner, visual.TabInfo, false, 0, false);

                            visual.TextMeasureVersion = this._lastTextMeasureVersion;
                            visual.UpdatePreferredWidth(textSize.Width);
                        }
                    }
                }
                finally 
                {
                    DrawUtility.EndGraphicsCaching(); 
                }
            }
            #endregion VerifyItemDesiredSizes
            #endregion Methods
        }
        #endregion WinFormsSpreadsheetTabItemLayoutManager
    }
    #endregion TabItemAreaUIElement Class
}
