/*
 * Connects the shared spreadsheet core, through Core.ISpreadsheetView, to this Windows Forms
 * control. The core asks it for state: whether a drop-down is open, whether the name box is being
 * edited, focus and Scroll Lock. It also has it build chart title elements, edit managers and
 * render caches. It maps core panes, scroll regions and tabs to their UI elements so that context
 * menus, the filter menu, cell drop-downs, message boxes and modal dialogs appear in control
 * coordinates, and it reports element rectangles back as portable rects. Dialogs go through
 * ShowDialog, which records the open form so that Dispose can release it together with editors,
 * menus, event hooks and the license.
 */
namespace Infragistics.Win.UltraWinSpreadsheet
{
	using System;
	using System.Collections.Generic;
    using System.ComponentModel;
	using System.ComponentModel.Design;
	using System.Drawing;
	using System.Linq;
	using System.Windows.Forms;
	using Infragistics.Win.AppStyling;
    using Infragistics.Win.IGControls;
    using Infragistics.Win.UltraWinSpreadsheet.Dialogs;
	using Infragistics.Win.UltraWinSpreadsheet.UIElements;
	using LocalSR;
	using Core = Infragistics.Controls.Grids.Core;
	using DocumentsExcel = Infragistics.Documents.Excel;

    /// <summary>
    /// Displays spreadsheet in a Windows Forms application.
    /// </summary>
    public partial class UltraSpreadsheet : UltraControlBase, Portable.Runtime.IWidgetExternalObject, DataVisualization.IUltraLicensedComponent, Touch.IGestureConsumer, Core.ISpreadsheetView, System.ComponentModel.ISupportInitialize, IImageListProvider, FormattedLinkLabel.IIMEHostControl
	{
        #region Member Variables

        /// <summary>
        /// Disposed and set to null at the end of Dispose when disposing is true.
        /// </summary>
        System.ComponentModel.License license;

        /// <summary>
        /// Created on first read of ControlUIElement and kept for the control's lifetime.
        /// </summary>
        Infragistics.Win.UltraWinSpreadsheet.UIElements.UltraSpreadsheetUIElement controlElement = null;

        /// <summary>
        /// Non-null only while ShowDialog's modal loop is running. If the control is disposed
        /// during that time, Dispose disposes this form.
        /// </summary>
        private Form currentlyDisplayedDialog = null;

        /// <summary>
        /// Created on first read of the SpreadsheetDialogServicesManager property, then reused.
        /// </summary>
        private Dialogs.SpreadsheetDialogServicesManager _dialogServicesManager;

        #endregion // Member Variables

        #region ISpreadsheetView implementation

        /// <summary>
        /// Returns SpreadsheetUtilities.NullBool for every command, parameter and source, so this
        /// view gives no answer of its own before a command runs.
        /// </summary>
        Nullable<bool> Core.ISpreadsheetView.BeforeExecuteCommand(Core.SpreadsheetCommandType command, object commandParameter, object sourceElement)
        {
            return Core.SpreadsheetUtilities.NullBool;
        }

        /// <summary>
        /// Builds or updates the element that draws a chart title. A null area yields null. The
        /// text is assembled as a formatted text document, serialized against this control's
        /// Workbook with a scale of 1, and parsed back into a ParsedFormattedTextValue. Fill and
        /// border are supplied as delegates so that brushes and pens are made for the bounds given
        /// at paint time.
        /// </summary>
        object Core.ISpreadsheetView.CreateChartTitleElement(DocumentsExcel.Charts.ChartTextAreaBase textArea, object oldElement)
        {
            if (textArea == null)
            {
                return null;
            }

            bool wrapText = textArea.WrapText;
            Infragistics.Controls.IGTextAlignment alignment = Core.SpreadsheetUtilities.ToIGTextAlignment(textArea.HorizontalAlignment);
            // Right-to-left layout is never requested for chart titles here.
            bool isRightToLeft = false;
            DocumentsExcel.Workbook workbook = textArea.Workbook;

            // Resolves the area's own default font against the workbook's Normal style font, so
            // unset font parts take the Normal style's values.
            DocumentsExcel.ResolvedWorkbookFont workbookFont = new DocumentsExcel.ResolvedWorkbookFont(textArea.DefaultFont, workbook.Styles.NormalStyle.StyleFormat.Font, workbook);
            DocumentsExcel.FormattedString formattedString = textArea.Text;
            // An area without explicit text falls back to the default title text that the core
            // Implementation computes for it.
            Core.IGFormattedTextDocument document = formattedString != null
                    ? Core.SpreadsheetUtilities.CreateFormattedTextDocument(formattedString, alignment, workbookFont, isRightToLeft)
                    : Core.SpreadsheetUtilities.CreateFormattedTextDocument(Implementation.GetDefaultChartTitle(textArea), workbook, alignment, workbookFont, isRightToLeft);
            string serializedText =
 SpreadsheetUtilities.CreateFormattedText(
 document, this.Workbook, 1, wrapText);

            Exception exception;
            // The parse result is assigned below whether or not an exception was reported through
            // the out parameter.
            var value = FormattedLinkLabel.ParsedFormattedTextValue.ParseFormattedText(serializedText, out exception);

            // Reuses the previous element when it is already a ChartTextControl. A null or
            // other-typed oldElement gets a fresh control, so repeated calls for the same title
            // update one control.
            UltraWinSpreadsheet.UIElements.ChartTextControl chartTextControl =
 oldElement as UltraWinSpreadsheet.UIElements.ChartTextControl;
            if (chartTextControl == null)
            {
                chartTextControl = new UltraWinSpreadsheet.UIElements.ChartTextControl();
            }
    
            chartTextControl.FormattedValue = value;

            DocumentsExcel.Charts.ChartFillBase shapeFill = textArea.FillResolved;
            // No resolved fill means no background delegate, so the control paints no fill.
            if (shapeFill == null)
            {
                chartTextControl.GetBackground = null;
            }
            else
            {
                // The lambda captures workbook and shapeFill, so the brush is created at paint
                // time for the bounds then passed in.
                chartTextControl.GetBackground = (bounds) =>
                {
                    return SpreadsheetUtilities.CreateChartFillBrush(
                        workbook, shapeFill, bounds, null);
                };
            }

            DocumentsExcel.Charts.ChartBorder shapeBorder = textArea.Border;
            // An Automatic line style is handled like a missing border: no pen delegate is set.
            if (shapeBorder == null || shapeBorder.LineStyle ==
 DocumentsExcel.Charts.BorderLineStyle.Automatic)
            {
                chartTextControl.GetBorderPen = null;
            }
            else
            {
                float borderPadding = 1;
                // The captured padding of 1 and the border go to CreateChartOutlinePen each time a
                // pen is needed for the given bounds.
                chartTextControl.GetBorderPen = (bounds) =>
                {
                    return SpreadsheetUtilities.CreateChartOutlinePen(
                        textArea, shapeBorder, bounds, borderPadding, null);
                };
            }

            // The thickness is computed from shapeBorder even when the pen delegate was cleared
            // above, and it is read again in the opacity test below.
            chartTextControl.BorderPenThickness = SpreadsheetUtilities.GetPenThickness(shapeBorder, workbook, 1);
            chartTextControl.WrapText = wrapText;

            bool useTransparentBackColor = true;
            // An opaque back color is chosen only when all of these hold: border thickness is 0, a
            // background delegate exists, the fill is a solid fill, and its resolved color has
            // alpha 255. For example, a solid fill at alpha 128, or any fill with a border, keeps
            // Transparent.
            if (chartTextControl.BorderPenThickness == 0 && chartTextControl.GetBackground != null &&
 shapeFill is DocumentsExcel.Charts.ChartSolidFill)
            {
                var color = ((DocumentsExcel.Charts.ChartSolidFill)shapeFill).Color;
                if (color != null)
                {
                    var resolvedColor = color.GetResolvedColorInternal(workbook, false, false);
                    if (resolvedColor.A == 255)
                    {
                        useTransparentBackColor = false;
                    }
                }
            }
            // Color.Empty leaves no explicit back color set. Transparent lets what lies under the
            // control show through.
            chartTextControl.BackColor = useTransparentBackColor ? Color.Transparent : Color.Empty;
            chartTextControl.TextRenderingMode = this.TextRenderingMode;

            return chartTextControl;
        }

        Core.SpreadsheetRenderCache Core.ISpreadsheetView.CreateRenderCache()
        {
            // Each render cache is bound to this control.
            return new WfSpreadsheetRenderCache(this);
        }

        bool Core.ISpreadsheetView.IsCellDropDownOpen
        {
            get
            {
                // Reads the fields directly and treats a null field as closed. The result is true
                // if the cell drop-down list is dropped down or the auto-filter menu is open.
                return (this.cellDropDown != null && this.cellDropDown.IsDroppedDown) ||
                    (this.autoFilterMenu != null && this.autoFilterMenu.IsOpen);
            }
        }

        bool Core.ISpreadsheetView.IsInNameBox
        {
            get { return this.NameBoxEditor.IsInEditMode; }
        }

        bool Core.ISpreadsheetView.HasKeyboardFocusWithin
        {
            // ContainsFocus is true when this control or any child control, such as an in-place
            // editor, has focus.
            get { return this.ContainsFocus; }
        }

        bool Core.ISpreadsheetView.IsScrollLockToggled
        {
            // Queries the operating system's current toggle state of the Scroll Lock key.
            get { return System.Windows.Forms.Control.IsKeyLocked(Keys.Scroll); }
        }

        Core.SpreadsheetActiveCellUpdateMode Core.ISpreadsheetView.UpdateEditorValueMode
        {
            // This view always reports Asynchronous updating of the active cell's editor value.
            get { return Core.SpreadsheetActiveCellUpdateMode.Asynchronous; }
        }

        /// <summary>
        /// Walks from the pane's panel element to its cell value container and lets each
        /// CellValueUIElement child add its cell text rectangles, relative to the panel, into the
        /// dictionary. If the panel is not a UIElement or has no container, the dictionary is left
        /// unchanged.
        /// </summary>
        void Core.ISpreadsheetView.AddCellTextLocations(Dictionary<Core.SpreadsheetCell, Portable.Rect> cellTextLocations, Core.SpreadsheetPane pane)
        {
            UIElement panelElement = pane.Panel as UIElement;
            if (panelElement != null)
            {
                UIElement cellValueContainer = panelElement.GetDescendant(typeof(Core.SpreadsheetPaneCellValueLayer.CellValueContainerUIElement));
                if (cellValueContainer != null)
                {
                    foreach (UIElement child in cellValueContainer.ChildElements)
                    {
                        Core.SpreadsheetPaneCellValueLayer.CellValueUIElement cellValue = child as Core.SpreadsheetPaneCellValueLayer.CellValueUIElement;
                        if (cellValue != null)
                        {
                            cellValue.AddCellLocations(cellTextLocations, panelElement);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Does nothing in this view.
        /// </summary>
        void Core.ISpreadsheetView.CloseMenu()
        {
        }

        Core.SpreadsheetCellEditManager Core.ISpreadsheetView.CreateCellEditManager()
        {
            return new WfSpreadsheetCellEditManager(this);
        }

        Core.SpreadsheetTabEditManager Core.ISpreadsheetView.CreateTabEditManager()
        {
            return new WfSpreadsheetTabEditManager(this);
        }

        /// <summary>
        /// Any current editor is ended first so that focus moves to the control itself. The result
        /// is Control.Focus's result, which is false when focus could not be set.
        /// </summary>
        bool Core.ISpreadsheetView.Focus()
        {
            this.ExitEditModeOnCurrentEditorIfNeeded(true, true);
            return this.Focus();
        }

        Core.SpreadsheetAreaLayoutManager Core.ISpreadsheetView.GetLayoutManager()
        {
            var area = SpreadsheetAreaElement;
            // Null until the spreadsheet area element exists.
            return area == null ? null : area.LayoutManager;
        }

        void Core.ISpreadsheetView.NotifyCanExecuteChanged()
        {
            // Raising a CurrentState change lets listeners requery which commands can execute.
            this.NotifyPropChange(PropertyIds.CurrentState);
        }

        void Core.ISpreadsheetView.OnDataObjectPasting(Core.WorkbookDataObjectPastingEventArgs args)
        {
        }

        void Core.ISpreadsheetView.OnHasPendingChangeNotification()
        {
            // A pending change from the core only marks child elements dirty. The rebuild happens
            // on the next verify.
            this.SafeDirtyChildElements(false);
        }

        void Core.ISpreadsheetView.OnNameBoxValueChanged()
        {
            // While the name box is being edited, the core's value is written straight into its
            // text box. Otherwise the name box element is dirtied so that it redraws with the new
            // value.
            if (this.NameBoxEditor.IsInEditMode)
            {
                this.NameBoxEditor.TextBox.Text = this.Implementation.NameBoxValue;
            }
            else
            {
                this.FormulaBar.SafeDirtyNameBoxUIElement(true);
            }
        }

        void Core.ISpreadsheetView.OnNameBoxWidthChanged()
        {
            // Rounds the core's fractional width up to whole pixels, so 80.2 becomes 81 and the
            // box is never narrower than requested.
            this.FormulaBar.NameBoxWidth = (int)Math.Ceiling(Implementation.NameBoxWidth);
        }

        void Core.ISpreadsheetView.OnSheetManagerChanged(Core.SpreadsheetPaneManager oldValue, Core.SpreadsheetPaneManager newValue)
        {
            UIElement area = this.SpreadsheetAreaElement;
            if (area != null)
            {
                // The area element is dirtied first, then the control's own child elements, so the
                // layout is rebuilt for the new pane manager.
                area.DirtyChildElements();
            }

            this.SafeDirtyChildElements(true);
        }

        void Core.ISpreadsheetView.OnStateVerified()
        {
        }

        void Core.ISpreadsheetView.RemeasureRootPanel()
        {
            // Re-verifies the root element's children, which remeasures the whole control layout.
            this.UIElement.VerifyChildElements(true);
        }

        bool Core.ISpreadsheetView.ShouldIncludeClipboardFormat(System.Windows.Forms.IDataObject dataObject, string dataFormat)
        {
            // Every clipboard format offered is accepted.
            return true;
        }

        bool Core.ISpreadsheetView.ShouldCopyToClipboard(System.Windows.Forms.IDataObject dataObject, bool isDragDrop)
        {
            // Copying is always allowed, both for clipboard copy and for drag-drop.
            return true;
        }

        /// <summary>
        /// Shows the list drop-down for a cell. It returns false without showing anything when the
        /// pane's panel is not a UIElement, and otherwise returns the drop-down's own result. The
        /// pane's column scroll region zoom level is passed as a float.
        /// </summary>
        bool Core.ISpreadsheetView.ShowCellDropDown(Core.SpreadsheetPane pane, Portable.Rect cellRect, List<string> dropdownItems, int initialSelectedIndex, Action<int> onSelected)
        {
            var panelUIElement = pane.Panel as UIElement;
            if (panelUIElement == null)
            {
                return false;
            }

            // Converts the panel-relative cell rectangle to control coordinates. For example, a
            // cell at (10, 20) in a panel at (50, 30) becomes (60, 50).
            cellRect.X += panelUIElement.Rect.X;
            cellRect.Y += panelUIElement.Rect.Y;

            return this.CellDropDown.Show(cellRect, dropdownItems, initialSelectedIndex, onSelected, (float)pane.ColumnScrollRegion.ZoomLevel);
        }

        void Core.ISpreadsheetView.ShowSelectAllContextMenu(object context, PointF relativePoint)
        {
            // Returns silently if the area element or its select-all button descendant is not
            // present. The menu is anchored on the button element.
            UIElement area = SpreadsheetAreaElement;
            if (area == null)
            {
                return;
            }

            area = area.GetDescendant(typeof(Win.UltraWinSpreadsheet.UIElements.SelectAllButtonUIElement));
            if (area == null)
            {
                return;
            }

            ShowContextMenu(SpreadsheetContextMenuArea.SelectAllButton, this.SelectAllContextMenuManager, area, relativePoint);
        }

        /// <summary>
        /// Chooses the menu manager for the clicked selection area. Any area other than Cell, Row,
        /// Column or TableCell returns without a menu.
        /// </summary>
        void Core.ISpreadsheetView.ShowContextMenu(Core.SpreadsheetPane pane, Core.SpreadsheetSelectionContextMenuArea area, PointF relativePoint)
        {
            var panelUIElement = pane.Panel as UIElement;
            if (panelUIElement == null)
            {
                return;
            }

            ContextMenuManager contextMenu;
            switch (area)
            {
                case Core.SpreadsheetSelectionContextMenuArea.Cell:
                    contextMenu = this.CellContextMenuManager;
                    break;
                case Core.SpreadsheetSelectionContextMenuArea.Row:
                    contextMenu = this.RowContextMenuManager;
                    break;
                case Core.SpreadsheetSelectionContextMenuArea.Column:
                    contextMenu = this.ColumnContextMenuManager;
                    break;
                case Core.SpreadsheetSelectionContextMenuArea.TableCell:
                    contextMenu = this.TableCellContextMenuManager;
                    break;
                default:
                    return;
            }

            // The cast converts by underlying numeric value, so these core enum members must have
            // the same values as the matching SpreadsheetContextMenuArea members.
            ShowContextMenu(((SpreadsheetContextMenuArea)area), contextMenu, panelUIElement, relativePoint);
        }

        /// <summary>
        /// Header context menu for a scroll region. Column regions get the column menu and row
        /// regions the row menu. Other region types, or a region with no matching element, show
        /// nothing.
        /// </summary>
        void Core.ISpreadsheetView.ShowContextMenu(Core.SpreadsheetScrollRegion scrollRegion, PointF relativePoint)
        {
            // The initial value is overwritten in both branches that continue.
            SpreadsheetContextMenuArea area = SpreadsheetContextMenuArea.Column;
            ContextMenuManager contextMenu;
            if (scrollRegion is Core.SpreadsheetColumnScrollRegion)
            {
                contextMenu = this.ColumnContextMenuManager;
                area = SpreadsheetContextMenuArea.Column;
            }
            else if (scrollRegion is Core.SpreadsheetRowScrollRegion)
            {
                contextMenu = this.RowContextMenuManager;
                area = SpreadsheetContextMenuArea.Row;
            }
            else
            {
                return;
            }

            var scrollRegionElement = GetScrollRegionElement(scrollRegion);
            if (scrollRegionElement == null)
            {
                return;
            }

            ShowContextMenu(area, contextMenu, scrollRegionElement, relativePoint);
        }

        void Core.ISpreadsheetView.ShowContextMenu(Core.SpreadsheetTabInfo tab, PointF relativePoint)
        {
            // A direct cast: a tab whose Element is not a UIElement throws InvalidCastException.
            UIElement uiElement = (UIElement)tab.Element;
            ShowContextMenu(SpreadsheetContextMenuArea.Tab, TabContextMenuManager, uiElement, relativePoint);
        }

        /// <summary>
        /// Points the auto-filter menu at the button's cell, fills its filter items for that cell,
        /// and fixes separator visibility before showing it. It always reports that the menu was
        /// shown.
        /// </summary>
        bool Core.ISpreadsheetView.ShowFilterMenu(Core.SpreadsheetPane pane, Core.SpreadsheetDropDownButton button)
        {
            AutoFilterContextMenu contextMenu = AutoFilterMenu;
            contextMenu.TargetCell = new SpreadsheetCell(button.RowIndex, button.ColumnIndex);
            this.MenuBuilder.InitializeFilterItems(contextMenu.MenuItems.OfType<ContextMenuItem>(), contextMenu.TargetCell.Implementation);
            this.MenuBuilder.VerifyMenuSeparatorVisibility(contextMenu.MenuItems.OfType<ContextMenuItem>());

            // Converts the button's bounds from pane-panel coordinates to absolute control
            // coordinates.
            Rectangle buttonBounds = SpreadsheetUtilities.GetAbsoluteRect((UIElement)pane.Panel, button.RenderBounds);

            // Right-align the menu and position it below the drop-down button
            contextMenu.Show(this, new Point(buttonBounds.Right + 2, buttonBounds.Bottom), LeftRightAlignment.Left);
            return true;
        }

        /// <summary>
        /// Translates the requested default DialogResult into the button position within the chosen
        /// button layout. For example, YesNoCancel with No gives Button2, and RetryCancel with
        /// Cancel gives Button2. A result not in the layout, or an unlisted layout, falls back to
        /// Button1.
        /// </summary>
        System.Windows.Forms.DialogResult Core.ISpreadsheetView.ShowMessageBox(string message, string caption, System.Windows.Forms.MessageBoxButtons buttons, System.Windows.Forms.MessageBoxIcon icon, System.Windows.Forms.DialogResult defaultResult)
        {
            System.Windows.Forms.MessageBoxDefaultButton defaultButton;
            switch (buttons)
            {
                case System.Windows.Forms.MessageBoxButtons.AbortRetryIgnore:
                    switch (defaultResult)
                    {
                        case System.Windows.Forms.DialogResult.Abort:
                            defaultButton = System.Windows.Forms.MessageBoxDefaultButton.Button1;
                            break;
                        case System.Windows.Forms.DialogResult.Retry:
                            defaultButton = System.Windows.Forms.MessageBoxDefaultButton.Button2;
                            break;
                        case System.Windows.Forms.DialogResult.Ignore:
                            defaultButton = System.Windows.Forms.MessageBoxDefaultButton.Button3;
                            break;
                        default:
                            defaultButton = System.Windows.Forms.MessageBoxDefaultButton.Button1;
                            break;
                    }
                    break;

                case System.Windows.Forms.MessageBoxButtons.OK:
                    defaultButton = System.Windows.Forms.MessageBoxDefaultButton.Button1;
                    break;

                case System.Windows.Forms.MessageBoxButtons.OKCancel:
                    switch (defaultResult)
                    {
                        case System.Windows.Forms.DialogResult.OK:
                            defaultButton = System.Windows.Forms.MessageBoxDefaultButton.Button1;
                            break;
                        case System.Windows.Forms.DialogResult.Cancel:
                            defaultButton = System.Windows.Forms.MessageBoxDefaultButton.Button2;
                            break;
                        default:
                            defaultButton = System.Windows.Forms.MessageBoxDefaultButton.Button1;
                            break;
                    }
                    break;

                case System.Windows.Forms.MessageBoxButtons.RetryCancel:
                    switch (defaultResult)
                    {
                        case System.Windows.Forms.DialogResult.Retry:
                            defaultButton = System.Windows.Forms.MessageBoxDefaultButton.Button1;
                            break;
                        case System.Windows.Forms.DialogResult.Cancel:
                            defaultButton = System.Windows.Forms.MessageBoxDefaultButton.Button2;
                            break;
                        default:
                            defaultButton = System.Windows.Forms.MessageBoxDefaultButton.Button1;
                            break;
                    }
                    break;

                case System.Windows.Forms.MessageBoxButtons.YesNo:
                    switch (defaultResult)
                    {
                        case System.Windows.Forms.DialogResult.Yes:
                            defaultButton = System.Windows.Forms.MessageBoxDefaultButton.Button1;
                            break;
                        case System.Windows.Forms.DialogResult.No:
                            defaultButton = System.Windows.Forms.MessageBoxDefaultButton.Button2;
                            break;
                        default:
                            defaultButton = System.Windows.Forms.MessageBoxDefaultButton.Button1;
                            break;
                    }
                    break;

                case System.Windows.Forms.MessageBoxButtons.YesNoCancel:
                    switch (defaultResult)
                    {
                        case System.Windows.Forms.DialogResult.Yes:
                            defaultButton = System.Windows.Forms.MessageBoxDefaultButton.Button1;
                            break;
                        case System.Windows.Forms.DialogResult.No:
                            defaultButton = System.Windows.Forms.MessageBoxDefaultButton.Button2;
                            break;
                        case System.Windows.Forms.DialogResult.Cancel:
                            defaultButton = System.Windows.Forms.MessageBoxDefaultButton.Button3;
                            break;
                        default:
                            defaultButton = System.Windows.Forms.MessageBoxDefaultButton.Button1;
                            break;
                    }
                    break;

                default:
                    defaultButton = System.Windows.Forms.MessageBoxDefaultButton.Button1;
                    break;
            }

            // Use the control's associated form, if one exists, else provide a null parent
            System.Windows.Forms.Form form = Utilities.FindForm(this);
            // Modal message box owned by the found form, or unowned when FindForm returns null.
            return Infragistics.Win.UltraMessageBox.UltraMessageBoxManager.Show(form, message, caption, buttons, icon, defaultButton);
        }

        bool Core.ISpreadsheetView.UsesLogicalPixels
        {
            // False: the rectangles this view reports are in device pixels taken from UIElement
            // bounds.
            get { return false; }
        }

        void Core.ISpreadsheetView.VerifyLayout()
        {
            // Skips verification when there is no root UI element.
            if (this.UIElement != null)
            {
                this.UIElement.VerifyChildElements();
            }
        }

        /// <summary>
        /// Opens the filter dialog modally, owned by the control's form, and returns only after it
        /// closes.
        /// </summary>
        void Core.ISpreadsheetView.ShowFilterDialog(Core.Dialogs.FilterDialogViewModel filterDialogViewModel)
        {
            var dialog = new Win.UltraWinSpreadsheet.Dialogs.FilterDialog(this, filterDialogViewModel);
            Form owner = Utilities.FindForm(this);
            ShowDialog(owner, dialog);
        }

        void Core.ISpreadsheetView.ShowTopOrBottomDialog(Core.Dialogs.TopOrBottomDialogViewModel topOrBottomDialogViewModel)
        {
            var dialog = new Win.UltraWinSpreadsheet.Dialogs.TopOrBottomDialog(this, topOrBottomDialogViewModel);
            Form owner = Utilities.FindForm(this);
            ShowDialog(owner, dialog);
        }

        /// <summary>
        /// onClosed runs after the modal dialog returns, whatever button closed it.
        /// </summary>
        void Core.ISpreadsheetView.ShowCustomSortDialog(Infragistics.Controls.Grids.Dialogs.SortDialogViewModel sortDialogViewModel, Action onClosed)
        {
            var dialog = new Win.UltraWinSpreadsheet.Dialogs.SortDialog(this, sortDialogViewModel);

            Form owner = Utilities.FindForm(this);
            ShowDialog(owner, dialog);

            if (onClosed != null)
            {
                onClosed();
            }
        }

        /// <summary>
        /// Form.ShowDialog blocks until the dialog closes, so the field refers to the form only for
        /// that time. Clearing it afterwards keeps Dispose from disposing a dialog that is already
        /// closed.
        /// </summary>
        private void ShowDialog(IWin32Window owner, Form form)
        {
            this.currentlyDisplayedDialog = form;
            form.ShowDialog(owner);

            // This control does not own these auxillary dialogs (like FormatCellsDialog), so do not dispose
            this.currentlyDisplayedDialog = null;
        }

        /// <summary>
        /// The callback receives the view model's DialogResult, read after the modal dialog has
        /// closed.
        /// </summary>
        void Core.ISpreadsheetView.ShowFormatCellsDialog(Core.Dialogs.FormatCellsDialogViewModel formatCellsDialogViewModel, Action<Core.Dialogs.SpreadsheetDialogResult> onClosed)
        {
            var dialog = new Win.UltraWinSpreadsheet.Dialogs.FormatCellsDialog(formatCellsDialogViewModel);
            Form owner = Utilities.FindForm(this);
            ShowDialog(owner, dialog);

            if (onClosed != null)
            {
                onClosed(formatCellsDialogViewModel.DialogResult);
            }
        }

        /// <summary>
        /// Gets the dialog services manager.
        /// </summary>
        Core.Dialogs.ISpreadsheetDialogServicesManager Core.ISpreadsheetView.SpreadsheetDialogServicesManager
        {
            // Created on first access and reused for every later call.
            get
            {
                if (this._dialogServicesManager == null)
                    this._dialogServicesManager = new Win.UltraWinSpreadsheet.Dialogs.SpreadsheetDialogServicesManager();

                return this._dialogServicesManager;
            }
        }

        /// <summary>
        /// Returns Portable.Rect.Empty when the region has no matching element. Otherwise it
        /// returns the element's bounds converted to a portable rect.
        /// </summary>
        Portable.Rect Core.ISpreadsheetView.GetRect(Core.SpreadsheetScrollRegion scrollRegion)
        {
            var element = GetScrollRegionElement(scrollRegion);
            if (element == null)
            {
                return Portable.Rect.Empty;
            }

            return Core.SpreadsheetUtilities.ToPortable(element.Rect);
        }

        Portable.Rect Core.ISpreadsheetView.GetTabItemAreaRect()
        {
            var spreadsheetAreaElement = this.SpreadsheetAreaElement;
            // Empty when either the area element or its tab item area descendant is absent.
            var element =  spreadsheetAreaElement == null ? null : spreadsheetAreaElement.GetDescendant(typeof(Win.UltraWinSpreadsheet.UIElements.TabItemAreaUIElement));
            if (element == null)
            {
                return Portable.Rect.Empty;
            }

            return Core.SpreadsheetUtilities.ToPortable(element.Rect);
        }

        Portable.Rect Core.ISpreadsheetView.GetPaneRect(Core.SpreadsheetPane pane)
        {
            var spreadsheetAreaElement = this.SpreadsheetAreaElement;
            // Finds the pane's element by matching the pane's ExternalObject among the area's
            // descendants.
            var element = spreadsheetAreaElement == null ? null : spreadsheetAreaElement.GetDescendant(typeof(Win.UltraWinSpreadsheet.UIElements.SpreadsheetPaneUIElement), pane.ExternalObject) as Win.UltraWinSpreadsheet.UIElements.SpreadsheetPaneUIElement;
            if (element == null)
            {
                return Portable.Rect.Empty;
            }

            return Core.SpreadsheetUtilities.ToPortable(element.Rect);
        }

        /// <summary>
        /// Finds the scroll region's element by its ExternalObject. It returns null when the area
        /// element is missing or no descendant matches.
        /// </summary>
        private UltraWinSpreadsheet.UIElements.SpreadsheetScrollRegionUIElement GetScrollRegionElement(Core.SpreadsheetScrollRegion scrollRegion)
        {
            var spreadsheetAreaElement = this.SpreadsheetAreaElement;
            if (spreadsheetAreaElement == null)
            {
                return null;
            }

            return spreadsheetAreaElement.GetDescendant(typeof(Win.UltraWinSpreadsheet.UIElements.SpreadsheetScrollRegionUIElement), scrollRegion.ExternalObject) as Win.UltraWinSpreadsheet.UIElements.SpreadsheetScrollRegionUIElement;
        }

        /// <summary>
        /// Delegates to GetEditModeWorkbookFontInfo, which fills fontInfo for the current edit
        /// selection.
        /// </summary>
        void Core.ISpreadsheetView.InitializeEditFont(Core.EditModeWorkbookFontInfo fontInfo, bool selectionStartOnly)
        {
            GetEditModeWorkbookFontInfo(fontInfo, selectionStartOnly);
        }
        #endregion // ISpreadsheetView implementation

        #region ControlUIElement
        /// <summary>
        /// Gets a reference to the <see cref="ControlUIElementBase"/>-derived element managing the control's UI.
        /// </summary>
        protected override ControlUIElementBase ControlUIElement
        {
            // Creates the root element on first access. While its Rect is still empty, it is sized
            // to the control at origin (0,0), but only once the control has a non-empty Size.
            get
            {
                if (this.controlElement == null)
                {
                    this.controlElement = new Infragistics.Win.UltraWinSpreadsheet.UIElements.UltraSpreadsheetUIElement(this);
                }

                if (this.controlElement.Rect.IsEmpty)
                {
                    if (!this.Size.IsEmpty)
                    {
                        this.controlElement.Rect = new System.Drawing.Rectangle(System.Drawing.Point.Empty, this.Size);
                    }
                }

                return this.controlElement;
            }
        }
        #endregion ControlUIElement

		#region Appearance Related

		#region AppStyling

		/// <summary>
		/// Creates a new AppStyling.ComponentRole object for this instance.
		/// </summary>
		protected override ComponentRole CreateComponentRole()
		{
			// Supplies the AppStyling role for this control.
			return new UltraSpreadsheetRole(this);
        }
		#endregion AppStyling

        #region DefaultResolvedUseOsThemes

        /// <summary>
        /// Gets a <see cref="DefaultableBoolean"/> value that represents the default value for the <see cref="ResolvedUseOsThemes"/> property.
        /// </summary>
        protected override DefaultableBoolean DefaultResolvedUseOsThemes
        {
            // OS themes default to off for this control.
            get { return DefaultableBoolean.False; }
        }
        #endregion DefaultResolvedUseOsThemes

        #region DefaultSize
        /// <summary>
        /// Gets the default control size.
        /// </summary>
        protected override System.Drawing.Size DefaultSize
        {
            // A newly created control is 300 by 200 pixels.
            get { return new Size(300, 200); }
        }
        #endregion DefaultSize

        #endregion Appearance Related

		#region Methods

        #region Protected/Protected Internal
        /// <summary>
        /// Releases the unmanaged resources used by the control and optionally releases the managed resources.
        /// </summary>
        /// <param name="disposing">true to release both managed and unmanaged resources; false to release only unmanaged resources.</param>
        protected override void Dispose(bool disposing)
        {
            // The base class is disposed first. The control's own managed resources are released
            // only when disposing is true.
            base.Dispose(disposing);

            if (disposing)
            {
                if(this.Workbook != null)
                {
                    // Stops calculations still running in the workbook's calc engine.
                    this.Workbook.CalcEngine.CancelCalculations();
                }
                HookNameBoxItemsNotifications(false);

                // Reached when the control is disposed while a modal dialog from ShowDialog is
                // still open.
                if (this.currentlyDisplayedDialog != null)
                {
                    this.currentlyDisplayedDialog.Dispose();
                    this.currentlyDisplayedDialog = null;
                }

                // Now clean up the SubObjectPropChanged event handlers
                if (this.appearanceHolder != null)
                {
                    this.appearanceHolder.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
                    this.appearanceHolder = null;
                }

                if (this.appearances != null)
                {
                    this.appearances.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
                    this.appearances.Dispose();
                    this.appearances = null;
                }

                if (this.formulaBar != null)
                {
                    this.formulaBar.SubObjectPropChanged -= OnSubObjectPropChanged;
                    this.formulaBar.Dispose();
                    this.formulaBar = null;
                }

                if (this.spreadsheetLook != null)
                {
                    this.spreadsheetLook.SubObjectPropChanged -= OnSubObjectPropChanged;
                    this.spreadsheetLook.Dispose();
                    this.spreadsheetLook = null;
                }

                // The native window reference is only dropped here.
                if (this.formulaTextBoxNativeWindow != null)
                {
                    this.formulaTextBoxNativeWindow = null;
                }

                // Editors are unhooked from this control's handlers before being disposed.
                if (this.cellEditor != null)
                {
                    HookIntoEditor(this.cellEditor, false);
                    this.cellEditor.Dispose();
                }

                if (this.formulaTextBoxEditor != null)
                {
                    HookIntoEditor(this.formulaTextBoxEditor, false);
                    this.formulaTextBoxEditor.Dispose();
                }

                if (this.scrollbarLook != null)
                {
                    this.scrollbarLook.Dispose();
                }

                // Releases all context menu managers.
                DisposeContextMenus();

                if (this.license != null)
                {
                    this.license.Dispose();
                    this.license = null;
                }
            }
        }

        /// <summary>
        /// Disposes sub-ElementLevelComponents.
        /// </summary>
        private void DisposeContextMenus()
        {
            // Each manager is unhooked and disposed, and its field is set to null. A null field is
            // skipped by DisposeContextMenu.
            DisposeContextMenu(this.columnContextMenuManager);
            this.columnContextMenuManager = null;

            this.DisposeContextMenu(this.cellContextMenuManager);
            this.cellContextMenuManager = null;

            this.DisposeContextMenu(this.rowContextMenuManager);
            this.rowContextMenuManager = null;

            this.DisposeContextMenu(this.selectAllContextMenuManager);
            this.selectAllContextMenuManager = null;

            this.DisposeContextMenu(this.tabContextMenuManager);
            this.tabContextMenuManager = null;

            this.DisposeContextMenu(this.formulaTextBoxContextMenuManager);
            this.formulaTextBoxContextMenuManager = null;

            this.DisposeContextMenu(this.inPlaceEditorContextMenuManager);
            this.inPlaceEditorContextMenuManager = null;
        }

        /// <summary>
        /// Disposes the specified context menu.
        /// </summary>
        private void DisposeContextMenu(ContextMenuManager contextMenu)
        {
            if (contextMenu != null)
            {
                // Removing a newly created delegate works because delegate equality compares the
                // target and the method.
                contextMenu.Popup -= new EventHandler(contextMenu_Popup);
                contextMenu.Dispose();
            }
        }
        #endregion Protected/Protected Internal

		#region Event Handlers
        /// <summary>
		/// Handles the control's FontChanged event and invokes the DirtyFontMetrics method.
		/// </summary>
		protected override void OnFontChanged(System.EventArgs e)
		{
			// The base handler runs first, then cached font metrics are marked dirty so that
			// measurements are redone with the new font.
			base.OnFontChanged(e);
			this.DirtyFontMetrics();
		}
		#endregion Event Handlers
		#endregion Methods

	} // UltraSpreadsheet
} // Infragistics.Win.UltraWinSpreadsheet
