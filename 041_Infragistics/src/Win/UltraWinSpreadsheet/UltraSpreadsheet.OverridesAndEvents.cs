namespace Infragistics.Win.UltraWinSpreadsheet {
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using System.Drawing.Design;
    using System.Linq;
    using System.Security;
    using System.Security.Permissions;
    using System.Windows.Forms;

    using Infragistics.Controls.Grids.Core;
    using Infragistics.Documents.Excel;
    using Infragistics.Portable.Runtime;
    using Infragistics.Undo;
    using Infragistics.Win.FormattedLinkLabel;
    using Infragistics.Win.Touch;
    using System.Runtime.InteropServices.ComTypes;

    using System.ComponentModel.Design;

    [LicenseProvider(typeof(Infragistics.Win.DataVisualization.UltraLicenseProvider))]
    [Infragistics.Win.DataVisualization.UltraLicense("UltraSpreadsheet")]
    [LocalSR.LocalizedDescription("LD_UltraSpreadsheet_Description")]
    [ToolboxBitmap(typeof(UltraSpreadsheet), "ToolboxBitmaps.CLR2.UltraSpreadsheet.png")]
    [Designer("Infragistics.Win.Design.Spreadsheet.UltraSpreadsheetDesigner, Infragistics4.Win.v23.2.Design, Version=23.2.20232.131, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb", typeof(IDesigner))]
    public partial class UltraSpreadsheet : UltraControlBase, IWidgetExternalObject, Infragistics.Win.DataVisualization.IUltraLicensedComponent, IGestureConsumer, ISpreadsheetView, ISupportInitialize, IImageListProvider, IIMEHostControl
    {
        #region Base Class Overrides


        /// <summary>
        /// Maps the engine's property-change notices onto the control's own property ids. Only the
        /// names listed here are forwarded. Any other name, or a null or empty name, is ignored.
        /// </summary>
        private void OnImplementation_PropertyChangedImpl(object sender, PropertyChangedEventArgs e)
        {
            // A null or empty PropertyName carries no single property to map, so nothing is
            // forwarded for it.
            if (!string.IsNullOrEmpty(e.PropertyName))
            {
                switch (e.PropertyName)
                {
                    case "ActiveCell":
                        NotifyPropChange(PropertyIds.ActiveCell);
                        break;

                    case "ActivePane":
                        NotifyPropChange(PropertyIds.ActivePane);
                        break;

                    case "ActiveSelection":
                        NotifyPropChange(PropertyIds.ActiveSelection);
                        break;

                    case "ActiveSelectionCellRangeFormat":
                        NotifyPropChange(PropertyIds.ActiveSelectionCellRangeFormat);
                        break;

                    case "ActiveTable":
                        NotifyPropChange(PropertyIds.ActiveTable);
                        break;

                    case "ActiveWorksheet":
                        NotifyPropChange(PropertyIds.ActiveWorksheet);
                        break;

                    case "AllowAddWorksheet":
                        NotifyPropChange(PropertyIds.AllowAddWorksheet);
                        break;

                    case "AllowDeleteWorksheet":
                        NotifyPropChange(PropertyIds.AllowDeleteWorksheet);
                        break;

                    case "AreGridlinesVisible":
                        NotifyPropChange(PropertyIds.AreGridlinesVisible);
                        break;

                    case "AreHeadersVisible":
                        NotifyPropChange(PropertyIds.AreHeadersVisible);
                        break;

                    case "CellEditMode":
                        NotifyPropChange(PropertyIds.CellEditMode);
                        break;

                    case "ChartAdapter":
                        NotifyPropChange(PropertyIds.ChartAdapter);
                        break;

                    case "EnterKeyNavigationDirection":
                        NotifyPropChange(PropertyIds.EnterKeyNavigationDirection);
                        break;

                    case "FixedDecimalPlaceCount":
                        NotifyPropChange(PropertyIds.FixedDecimalPlaceCount);
                        break;

                    case "IsEnterKeyNavigationEnabled":
                        NotifyPropChange(PropertyIds.IsEnterKeyNavigationEnabled);
                        break;

                    case "IsFixedDecimalEnabled":
                        NotifyPropChange(PropertyIds.IsFixedDecimalEnabled);
                        break;

                    case "IsInEditMode":
                        NotifyPropChange(PropertyIds.IsInEditMode);
                        break;

                    case "IsInEndMode":
                        NotifyPropChange(PropertyIds.IsInEndMode);
                        break;

                    case "IsRenamingWorksheet":
                        NotifyPropChange(PropertyIds.IsRenamingWorksheet);
                        break;

                    case "IsUndoEnabled":
                        NotifyPropChange(PropertyIds.IsUndoEnabled);
                        break;

                    case "SelectedWorksheets":
                        NotifyPropChange(PropertyIds.SelectedWorksheets);
                        break;

                    case "SelectionMode":
                        NotifyPropChange(PropertyIds.SelectionMode);
                        break;

                    case "ValidationInputMessagePosition":
                        NotifyPropChange(PropertyIds.ValidationInputMessagePosition);
                        break;

                    case "ZoomLevel":
                        NotifyPropChange(PropertyIds.ZoomLevel);
                        break;
                }
            }
        }

        /// <summary>
        /// Raises the MouseEnterElement event with the given <paramref name="e"/>.
        /// </summary>
        protected override void OnMouseEnterElement(UIElementEventArgs e)
        {
            // The base handler runs inside RaiseEvent, so the event is skipped when disabled and
            // its in-progress count is kept.
            this.RaiseEvent(UltraSpreadsheetEventIds.MouseEnterElement, e, (tempArgs) =>
            {
                base.OnMouseEnterElement(tempArgs);
            });
        }

        /// <summary>
        /// Raises the MouseLeaveElement event with the given <paramref name="e"/>.
        /// </summary>
        protected override void OnMouseLeaveElement(UIElementEventArgs e)
        {
            this.RaiseEvent(UltraSpreadsheetEventIds.MouseLeaveElement, e, (tempArgs) =>
            {
                base.OnMouseLeaveElement(tempArgs);
            });
        }

        /// <summary>
        /// Touch gestures go through the same enable check and in-progress tracking as the mouse
        /// element events above.
        /// </summary>
        protected internal override void OnPanGesture(Infragistics.Win.Touch.PanGestureEventArgs e)
        {
            this.RaiseEvent(UltraSpreadsheetEventIds.PanGesture, e, (tempArgs) =>
            {
                base.OnPanGesture(tempArgs);
            });
        }

        protected internal override void OnPressAndHoldGesture(Infragistics.Win.Touch.PressAndHoldGestureEventArgs e)
        {
            this.RaiseEvent(UltraSpreadsheetEventIds.PressAndHoldGesture, e, (tempArgs) =>
            {
                base.OnPressAndHoldGesture(tempArgs);
            });
        }

        protected internal override void OnPressAndTapGesture(Infragistics.Win.Touch.PressAndTapGestureEventArgs e)
        {
            this.RaiseEvent(UltraSpreadsheetEventIds.PressAndTapGesture, e, (tempArgs) =>
            {
                base.OnPressAndTapGesture(tempArgs);
            });
        }

        protected internal override void OnRotateGesture(Infragistics.Win.Touch.RotateGestureEventArgs e)
        {
            this.RaiseEvent(UltraSpreadsheetEventIds.RotateGesture, e, (tempArgs) =>
            {
                base.OnRotateGesture(tempArgs);
            });
        }

        protected internal override void OnTwoFingerTapGesture(Infragistics.Win.Touch.TwoFingerTapGestureEventArgs e)
        {
            this.RaiseEvent(UltraSpreadsheetEventIds.TwoFingerTapGesture, e, (tempArgs) =>
            {
                base.OnTwoFingerTapGesture(tempArgs);
            });
        }

        protected internal override void OnZoomGesture(Infragistics.Win.Touch.ZoomGestureEventArgs e)
        {
            this.RaiseEvent(UltraSpreadsheetEventIds.ZoomGesture, e, (tempArgs) =>
            {
                base.OnZoomGesture(tempArgs);
            });
        }

        /// <summary>
        /// Shared path for every event this control raises. Nothing is raised, and raiseEvent is
        /// never called, while the EventManager reports the event id as disabled.
        /// </summary>
        private void RaiseEvent<TArgs>(UltraSpreadsheetEventIds eventId, TArgs args, Action<TArgs> raiseEvent)
        {
            if (EventManager.IsEnabled(eventId))
            {
                try
                {
                    // Mark the event as in progress while its handlers run, so the EventManager
                    // can tell a re-entrant raise of the same id.
                    EventManager.IncrementInProgress(eventId);
                    raiseEvent(args);
                }
                finally
                {
                    // Done in finally so the in-progress count is always restored, even when a
                    // handler throws. Otherwise the id would stay marked in progress.
                    EventManager.DecrementInProgress(eventId);
                }
            }
        }


        #endregion //Base Class Overrides

        #region Methods

            #region Public

                #region Reset
                /// <summary>
                /// Resets all properties to their default values.
                /// </summary>
                public virtual void Reset()
                {
                    // Resets the public properties first. ResetInternal then resets appearance,
                    // look and the workbook and undo state.
                    this.ResetActiveCell();
                    this.ResetActiveWorksheet();
                    this.ResetAllowAddWorksheet();
                    this.ResetAllowDeleteWorksheet();
                    this.ResetAreGridlinesVisible();
                    this.ResetAreHeadersVisible();
                    this.ResetChartAdapter();
                    this.ResetEnterKeyNavigationDirection();
                    this.ResetFixedDecimalPlaceCount();
                    this.ResetIsEnterKeyNavigationEnabled();
                    this.ResetIsFixedDecimalEnabled();
                    this.ResetIsInEndMode();
                    this.ResetIsUndoEnabled();
                    this.ResetSelectedWorksheets();
                    this.ResetSelectionMode();
                    this.ResetValidationInputMessagePosition();
                    this.ResetZoomLevel();

                    // The workbook and undo manager are reset last, in ResetInternal, after every
                    // property that refers to the active cell, worksheet or selection.
                    this.ResetInternal();
                }

                /// <summary>
                /// (Internal) Resets all properties to their default values.
                /// </summary>
                private void ResetInternal()
                {
                    this.ResetImageTransparentColor();
                    this.ResetAppearances();
                    this.ResetAppearance();

                    this.ResetScrollBarLook();
                    this.ResetSpreadsheetLook();
                    this.ResetFormulaBar();

                    this.ResetImageList();
                    this.ResetGesturesEnabled();
                    this.ResetBorderStyle();

                    // The workbook is reset before the undo manager. This order must be kept when
                    // changing the sequence.
                    this.ResetWorkbook();
                    this.ResetUndoManager();
                }
                #endregion Reset

                #region ShowFilterDialogForTable
                /// <summary>
                /// Displays the <see cref="SpreadsheetFilterSelectionDialog"/> that allows the user to add a filter for the specified Worksheet Table Column.
                /// </summary>
                /// <param name="worksheetTableColumn">The worksheet table column that the filter will be applied to.</param>
                /// <param name="spreadsheetFilterDialogOption"> The type of filter dialog used.</param>
                public void ShowFilterDialogForTable(WorksheetTableColumn worksheetTableColumn, SpreadsheetFilterDialogOption spreadsheetFilterDialogOption = SpreadsheetFilterDialogOption.Custom)
                {
                    // The public enum is cast to the engine's dialog option enum. This relies on
                    // both enums keeping matching underlying values.
                    this.Implementation.ShowFilterDialogForTable(worksheetTableColumn, (Infragistics.Controls.Grids.Core.Dialogs.SpreadsheetFilterDialogOption) spreadsheetFilterDialogOption);
                }
                #endregion ShowFilterDialogForTable

                #region ShowFilterDialogForWorksheet
                /// <summary>
                /// Displays the <see cref="SpreadsheetFilterSelectionDialog"/> that allows the user to add a filter for the specified Worksheet Column.
                /// </summary>
                /// <param name="relativeColumnIndex">The worksheet column index to determine the corresponding worksheet column to be filtered.</param>
                /// <param name="spreadsheetFilterDialogOption"> The type of filter dialog used.</param>
                public void ShowFilterDialogForWorksheet(int relativeColumnIndex, SpreadsheetFilterDialogOption spreadsheetFilterDialogOption = SpreadsheetFilterDialogOption.Custom)
                {
                    // The index is passed to the engine unchanged, and the engine resolves which
                    // worksheet column it refers to.
                    this.Implementation.ShowFilterDialogForWorksheet(relativeColumnIndex, (Infragistics.Controls.Grids.Core.Dialogs.SpreadsheetFilterDialogOption) spreadsheetFilterDialogOption);
                }
                #endregion ShowFilterDialogForWorksheet

                #region ShowTopOrBottomDialog
                /// <summary>
                /// Show the <see cref="SpreadsheetTopOrBottomDialog"/> that allows the user to set the worksheetTableColumn TopOrBottomValue.
                /// </summary>
                /// <param name="worksheetTableColumn">The WorksheetTableColumn.</param>
                public void ShowTopOrBottomDialogForTable(WorksheetTableColumn worksheetTableColumn)
                {
                    this.Implementation.ShowTopOrBottomDialogForTable(worksheetTableColumn);
                }
                #endregion ShowTopOrBottomDialogForTable

                #region ShowTopOrBottomDialogForWorksheet
                /// <summary>
                /// Show the <see cref="SpreadsheetTopOrBottomDialog"/> that allows the user to set the worksheetColumn TopOrBottomValue.
                /// </summary>
                /// <param name="relativeColumnIndex">The column index to determine the corresponding worksheet column to be filtered.</param>
                public void ShowTopOrBottomDialogForWorksheet(int relativeColumnIndex)
                {
                    this.Implementation.ShowTopOrBottomDialogForWorksheet(relativeColumnIndex);
                }

                #endregion ShowTopOrBottomDialog

                        #endregion Public

        #endregion Methods

        #region Events

        #region ActiveCellChanged
        private void OnActiveCellChanged(object sender, Infragistics.Controls.Grids.Core.SpreadsheetActiveCellChangedEventArgs e)
        {
            // Converts the engine's args into the control's public args type before raising the
            // control's event.
            this.OnActiveCellChanged((SpreadsheetActiveCellChangedEventArgs) WidgetUtilities.ToExternalObject(e));
        }

        /// <summary>
        /// Invoked just prior to the <see cref="ActiveCellChanged"/> event.
        /// </summary>
        /// <param name="e">Event arguments used to raise the event.</param>
        /// <seealso cref="ActiveCellChanged"/>
        protected virtual void OnActiveCellChanged(SpreadsheetActiveCellChangedEventArgs e)
        {
            this.RaiseEvent(UltraSpreadsheetEventIds.ActiveCellChanged, e, (tempArgs) =>
            {
                // The handler field is copied to a local before the null check, so a handler
                // removed on another thread cannot cause a null call between the check and the
                // invoke.
                var evt = this._activeCellChanged;
                if (evt != null)
                    evt(this, tempArgs);
            });
        }

        /// <summary>
        /// Occurs when the value of the ActiveCell property changes.
        /// </summary>
        /// <remarks>
        /// <para class="body">
        /// <b>Note</b> this event will not fire when the ActiveCell is changed as a result of 2D or 3D cell references being inserted when a formula 
        /// is being edited as a result of clicking on cell(s).
        /// </para>
        /// </remarks>
        /// <seealso cref="SpreadsheetActiveCellChangedEventArgs"/>
        [LocalSR.LocalizedDescription("LD_UltraSpreadsheet_E_ActiveCellChanged")]
        public event EventHandler<SpreadsheetActiveCellChangedEventArgs> ActiveCellChanged
        {
            add
            {
                // Snapshot the invocation list before adding, so the code can tell whether this is
                // the first handler on the control's event.
                var eventHandlerToBeRemoved = this._activeCellChanged;

                this._activeCellChanged += value;

                // Hook the inner engine's event only on the first real subscription. If the list
                // was empty and is still unchanged, as when value is null, nothing is hooked. If
                // the list already had handlers, the engine is already hooked and a second hook
                // would raise the event twice per change.
                if (this._activeCellChanged != eventHandlerToBeRemoved && eventHandlerToBeRemoved == null)
                    this.Implementation.ActiveCellChanged += this.OnActiveCellChanged;
            }
            remove
            {
                // Snapshot the invocation list before removing, so the code can tell whether this
                // removal emptied it.
                var eventHandlerToBeRemoved = this._activeCellChanged;

                this._activeCellChanged -= value;

                // Unhook from the engine only when the last handler is gone. A null or unknown
                // value leaves the list unchanged and does not unhook. Removing one of several
                // handlers leaves the list non-null and keeps the engine hook. While no one
                // subscribes, the engine raises nothing through this control.
                if (eventHandlerToBeRemoved != null 
                    && this._activeCellChanged != eventHandlerToBeRemoved 
                    && this._activeCellChanged == null)
                {
                    this.Implementation.ActiveCellChanged -= this.OnActiveCellChanged;
                }
            }
        }
        #endregion // ActiveCellChanged

        #region ActivePaneChanged
        private void OnActivePaneChanged(object sender, Infragistics.Controls.Grids.Core.SpreadsheetActivePaneChangedEventArgs e)
        {
            this.OnActivePaneChanged((SpreadsheetActivePaneChangedEventArgs) WidgetUtilities.ToExternalObject(e));
        }

        /// <summary>
        /// Invoked just prior to the <see cref="ActivePaneChanged"/> event.
        /// </summary>
        /// <param name="e">Event arguments used to raise the event.</param>
        /// <seealso cref="ActivePaneChanged"/>
        protected virtual void OnActivePaneChanged(SpreadsheetActivePaneChangedEventArgs e)
        {
            this.RaiseEvent(UltraSpreadsheetEventIds.ActivePaneChanged, e, (tempArgs) =>
            {
                // The handler field is copied to a local before the null check and invoke. This is
                // the same pattern as ActiveCellChanged.
                var evt = this._activePaneChanged;
                if (evt != null)
                    evt(this, tempArgs);
            });
        }

        /// <summary>
        /// Occurs when the value of the <see cref="ActivePane"/> property changes.
        /// </summary>
        /// <remarks>
        /// <para class="body">
        /// <b>Note</b>This event will not fire when the user refocuses the UI for instance when a cell is clicked although the ActivePane is the 
        /// same.
        /// </para>
        /// </remarks>
        /// <seealso cref="SpreadsheetActivePaneChangedEventArgs"/>
        [LocalSR.LocalizedDescription("LD_UltraSpreadsheet_E_ActivePaneChanged")]
        public event EventHandler<SpreadsheetActivePaneChangedEventArgs> ActivePaneChanged
        {
            add
            {
                var eventHandlerToBeRemoved = this._activePaneChanged;

                this._activePaneChanged += value;

                if (this._activePaneChanged != eventHandlerToBeRemoved && eventHandlerToBeRemoved == null)
                    this.Implementation.ActivePaneChanged += this.OnActivePaneChanged;
            }
            remove
            {
                var eventHandlerToBeRemoved = this._activePaneChanged;

                this._activePaneChanged -= value;

                if (eventHandlerToBeRemoved != null 
                    && this._activePaneChanged != eventHandlerToBeRemoved 
                    && this._activePaneChanged == null)
                {
                    this.Implementation.ActivePaneChanged -= this.OnActivePaneChanged;
                }
            }
        }
        #endregion // ActivePaneChanged

        #region ActiveTableChanged
        private void OnActiveTableChanged(object sender, Infragistics.Controls.Grids.Core.SpreadsheetActiveTableChangedEventArgs e)
        {
            this.OnActiveTableChanged((SpreadsheetActiveTableChangedEventArgs) WidgetUtilities.ToExternalObject(e));
        }

        /// <summary>
        /// Invoked just prior to the <see cref="ActiveTableChanged"/> event.
        /// </summary>
        /// <param name="e">Event arguments used to raise the event.</param>
        /// <seealso cref="ActiveTableChanged"/>
        protected virtual void OnActiveTableChanged(SpreadsheetActiveTableChangedEventArgs e)
        {
            this.RaiseEvent(UltraSpreadsheetEventIds.ActiveTableChanged, e, (tempArgs) =>
            {
                var evt = this._activeTableChanged;
                if (evt != null)
                    evt(this, tempArgs);
            });
        }

        /// <summary>
        /// Occurs when the value of the ActiveTable property changes.
        /// </summary>
        /// <remarks>
        /// <para class="body">
        /// <b>Note</b> this event will not fire when the <see cref="SpreadsheetActiveCellChangedEventArgs"/> is fired 
        /// as a result of clicking a cell outside of a table updating the <see cref="Workbook.ActiveTable"/>.
        /// </para>
        /// </remarks>
        /// <seealso cref="SpreadsheetActiveTableChangedEventArgs"/>
        [LocalSR.LocalizedDescription("LD_UltraSpreadsheet_E_ActiveTableChanged")]
        public event EventHandler<SpreadsheetActiveTableChangedEventArgs> ActiveTableChanged
        {
            add
            {
                var eventHandlerToBeRemoved = this._activeTableChanged;

                this._activeTableChanged += value;

                if (this._activeTableChanged != eventHandlerToBeRemoved && eventHandlerToBeRemoved == null)
                    this.Implementation.ActiveTableChanged += this.OnActiveTableChanged;
            }
            remove
            {
                var eventHandlerToBeRemoved = this._activeTableChanged;

                this._activeTableChanged -= value;

                if (eventHandlerToBeRemoved != null 
                    && this._activeTableChanged != eventHandlerToBeRemoved 
                    && this._activeTableChanged == null)
                {
                    this.Implementation.ActiveTableChanged -= this.OnActiveTableChanged;
                }
            }
        }
        #endregion // ActiveTableChanged

        #region ActiveWorksheetChanged
        private void OnActiveWorksheetChanged(object sender, Infragistics.Controls.Grids.Core.SpreadsheetActiveWorksheetChangedEventArgs e)
        {
            this.OnActiveWorksheetChanged((SpreadsheetActiveWorksheetChangedEventArgs) WidgetUtilities.ToExternalObject(e));
        }

        /// <summary>
        /// Invoked just prior to the <see cref="ActiveWorksheetChanged"/> event.
        /// </summary>
        /// <param name="e">Event arguments used to raise the event.</param>
        /// <seealso cref="ActiveWorksheetChanged"/>
        protected virtual void OnActiveWorksheetChanged(SpreadsheetActiveWorksheetChangedEventArgs e)
        {
            this.RaiseEvent(UltraSpreadsheetEventIds.ActiveWorksheetChanged, e, (tempArgs) =>
            {
                var evt = this._activeWorksheetChanged;
                if (evt != null)
                    evt(this, tempArgs);
            });
        }

        /// <summary>
        /// Occurs when the value of the ActiveWorksheet property changes.
        /// </summary>
        /// <remarks>
        /// <para class="body">
        /// <b>Note</b> This event will not fire when the <see cref="SpreadsheetActiveCellChangedEventArgs"/> is fired 
        /// as a result of going from the last visible worksheet to the first worksheet or vice versa.
        /// </para>
        /// </remarks>
        /// <seealso cref="SpreadsheetActiveWorksheetChangedEventArgs"/>
        [LocalSR.LocalizedDescription("LD_UltraSpreadsheet_E_ActiveWorksheetChanged")]
        public event EventHandler<SpreadsheetActiveWorksheetChangedEventArgs> ActiveWorksheetChanged
        {
            add
            {
                var eventHandlerToBeRemoved = this._activeWorksheetChanged;

                this._activeWorksheetChanged += value;

                if (this._activeWorksheetChanged != eventHandlerToBeRemoved && eventHandlerToBeRemoved == null)
                    this.Implementation.ActiveWorksheetChanged += this.OnActiveWorksheetChanged;
            }
            remove
            {
                var eventHandlerToBeRemoved = this._activeWorksheetChanged;

                this._activeWorksheetChanged -= value;

                if (eventHandlerToBeRemoved != null 
                    && this._activeWorksheetChanged != eventHandlerToBeRemoved 
                    && this._activeWorksheetChanged == null)
                {
                    this.Implementation.ActiveWorksheetChanged -= this.OnActiveWorksheetChanged;
                }
            }
        }
        #endregion // ActiveWorksheetChanged

        #region EditModeEntered

        private void OnEditModeEntered(object sender, Infragistics.Controls.Grids.Core.SpreadsheetEditModeEnteredEventArgs e)
        {
            // Non-cancelable event: the args go one way only, with no copy back to the engine.
            this.OnEditModeEntered((SpreadsheetEditModeEnteredEventArgs) WidgetUtilities.ToExternalObject(e));
        }

        /// <summary>
        /// Invoked just prior to the <see cref="EditModeEntered"/> event.
        /// </summary>
        /// <param name="e">Event arguments used to raise the event.</param>
        /// <seealso cref="EditModeEntered"/>
        protected virtual void OnEditModeEntered(SpreadsheetEditModeEnteredEventArgs e)
        {
            this.RaiseEvent(UltraSpreadsheetEventIds.EditModeEntered, e, (tempArgs) =>
            {
                var evt = this._editModeEntered;
                if (evt != null)
                    evt(this, tempArgs);
            });
        }

        /// <summary>
        /// Occurs when cell edit mode has been entered.
        /// </summary>
        /// <remarks>
        /// <para class="body">
        /// The <see cref="EditModeEntered"/> event is fired when the edit cursor becomes visible in the spreadsheet 
        /// i.e. when <see cref="CellEditMode"/> is overwrite or insert and the <see cref="IsInEndMode"/> is false.
        /// </para>
        /// </remarks>
        /// <seealso cref="SpreadsheetEditModeEnteredEventArgs"/>
        [LocalSR.LocalizedDescription("LD_UltraSpreadsheet_E_EditModeEntered")]
        public event EventHandler<SpreadsheetEditModeEnteredEventArgs> EditModeEntered
        {
            add
            {
                var eventHandlerToBeRemoved = this._editModeEntered;

                this._editModeEntered += value;

                if (this._editModeEntered != eventHandlerToBeRemoved && eventHandlerToBeRemoved == null)
                    this.Implementation.EditModeEntered += this.OnEditModeEntered;
            }
            remove
            {
                var eventHandlerToBeRemoved = this._editModeEntered;

                this._editModeEntered -= value;

                if (eventHandlerToBeRemoved != null 
                    && this._editModeEntered != eventHandlerToBeRemoved 
                    && this._editModeEntered == null)
                {
                    this.Implementation.EditModeEntered -= this.OnEditModeEntered;
                }
            }
        }
        #endregion //EditModeEntered

        #region EditModeEntering
        private void OnEditModeEntering(object sender, Infragistics.Controls.Grids.Core.SpreadsheetEditModeEnteringEventArgs e)
        {
            // The engine's args are wrapped in the control's own args type. Copying the base-class
            // info across lets a handler see the current state, such as the cancel flag, before it
            // runs.
            SpreadsheetEditModeEnteringEventArgs args = (SpreadsheetEditModeEnteringEventArgs) WidgetUtilities.ToExternalObject(e);
            args.CopyFromInternalBaseClassInfo(e);
            this.OnEditModeEntering(args);
            // Copy the handler's changes back into the engine's args after the event, so the
            // engine sees them. Without this step, cancelling EditModeEntering in a handler would
            // have no effect on the edit.
            args.CopyToInternalBaseClassInfo(e);
        }

        /// <summary>
        /// Invoked just prior to the <see cref="EditModeEntering"/> event.
        /// </summary>
        /// <param name="e">Event arguments used to raise the event.</param>
        /// <seealso cref="EditModeEntering"/>
        protected virtual void OnEditModeEntering(SpreadsheetEditModeEnteringEventArgs e)
        {
            this.RaiseEvent(UltraSpreadsheetEventIds.EditModeEntering, e, (tempArgs) =>
            {
                var evt = this._editModeEntering;
                if (evt != null)
                    evt(this, tempArgs);
            });
        }

        /// <summary>
        /// Occurs just before cell edit mode is entered.
        /// </summary>
        /// <remarks>
        /// <para class="body">
        /// The <see cref="EditModeEntering"/> event is fired when
        /// <ul>
        /// <li>Pressing a character in the cell with <see cref="Worksheet.ActiveCell"/> when the <see cref="IsInEditMode"/> 
        /// is false and <see cref="IsInEndMode"/> is false.</li>
        /// <li>A character is typed when <see cref="IsInEndMode"/> is false and <see cref="IsInEditMode"/> is true.</li>
        /// </ul>
        /// </para>
        /// <para class="body">
        /// <b>Note:</b> If this event is canceled then the edit operation will be canceled.
        /// </para>
        /// </remarks>
        /// <seealso cref="SpreadsheetEditModeEnteringEventArgs"/>
        [LocalSR.LocalizedDescription("LD_UltraSpreadsheet_E_EditModeEntering")]
        public event EventHandler<SpreadsheetEditModeEnteringEventArgs> EditModeEntering
        {
            add
            {
                var eventHandlerToBeRemoved = this._editModeEntering;

                this._editModeEntering += value;

                if (this._editModeEntering != eventHandlerToBeRemoved && eventHandlerToBeRemoved == null)
                    this.Implementation.EditModeEntering += this.OnEditModeEntering;
            }
            remove
            {
                var eventHandlerToBeRemoved = this._editModeEntering;

                this._editModeEntering -= value;

                if (eventHandlerToBeRemoved != null 
                    && this._editModeEntering != eventHandlerToBeRemoved 
                    && this._editModeEntering == null)
                {
                    this.Implementation.EditModeEntering -= this.OnEditModeEntering;
                }
            }
        }
        #endregion //EditModeEntering

        #region EditModeExited

        private void OnEditModeExited(object sender, Infragistics.Controls.Grids.Core.SpreadsheetEditModeExitedEventArgs e)
        {
            this.OnEditModeExited((SpreadsheetEditModeExitedEventArgs) WidgetUtilities.ToExternalObject(e));
        }

        /// <summary>
        /// Invoked just prior to the <see cref="EditModeExited"/> event.
        /// </summary>
        /// <param name="e">Event arguments used to raise the event.</param>
        /// <seealso cref="EditModeExited"/>
        protected virtual void OnEditModeExited(SpreadsheetEditModeExitedEventArgs e)
        {
            this.RaiseEvent(UltraSpreadsheetEventIds.EditModeExited, e, (tempArgs) =>
            {
                var evt = this._editModeExited;
                if (evt != null)
                    evt(this, tempArgs);
            });
        }

        /// <summary>
        /// Occurs after cell edit mode has been exited or the edit mode was canceled.
        /// </summary>
        /// <remarks>
        /// <para class="body">
        /// The <see cref="EditModeExited"/> event is fired when 
        /// <ul>
        /// <li>The edit cursor is no longer visible which is true if <see cref="IsEnterKeyNavigationEnabled"/> is false so that the enter key cancels the edit operation instead
        /// of moving the selection or when an end mode operation occurs.</li>
        /// <li>The <see cref="CellEditMode"/> is none such that the edit operation is cancelled as a result of pressing Escape.</li>
        /// </ul>
        /// </para>
        /// </remarks>
        /// <seealso cref="SpreadsheetEditModeExitedEventArgs"/>
        [LocalSR.LocalizedDescription("LD_UltraSpreadsheet_E_EditModeExited")]
        public event EventHandler<SpreadsheetEditModeExitedEventArgs> EditModeExited
        {
            add
            {
                var eventHandlerToBeRemoved = this._editModeExited;

                this._editModeExited += value;

                if (this._editModeExited != eventHandlerToBeRemoved && eventHandlerToBeRemoved == null)
                    this.Implementation.EditModeExited += this.OnEditModeExited;
            }
            remove
            {
                var eventHandlerToBeRemoved = this._editModeExited;

                this._editModeExited -= value;

                if (eventHandlerToBeRemoved != null 
                    && this._editModeExited != eventHandlerToBeRemoved 
                    && this._editModeExited == null)
                {
                    this.Implementation.EditModeExited -= this.OnEditModeExited;
                }
            }
        }
        #endregion //EditModeExited

        #region EditModeExiting

        private void OnEditModeExiting(object sender, Infragistics.Controls.Grids.Core.SpreadsheetEditModeExitingEventArgs e)
        {
            // Same round trip as for EditModeEntering. State goes in before the handlers run and
            // comes back out after, so a cancel set by a handler reaches the engine and stops edit
            // mode from exiting.
            SpreadsheetEditModeExitingEventArgs args = (SpreadsheetEditModeExitingEventArgs) WidgetUtilities.ToExternalObject(e);
            args.CopyFromInternalBaseClassInfo(e);
            this.OnEditModeExiting(args);
            // This must run after OnEditModeExiting returns. Moving it earlier would drop any
            // change a handler makes.
            args.CopyToInternalBaseClassInfo(e);
        }

        /// <summary>
        /// Invoked just prior to the <see cref="EditModeExiting"/> event.
        /// </summary>
        /// <param name="e">Event arguments used to raise the event.</param>
        /// <seealso cref="EditModeExiting"/>
        protected virtual void OnEditModeExiting(SpreadsheetEditModeExitingEventArgs e)
        {
            this.RaiseEvent(UltraSpreadsheetEventIds.EditModeExiting, e, (tempArgs) =>
            {
                var evt = this._editModeExiting;
                if (evt != null)
                    evt(this, tempArgs);
            });
        }

        /// <summary>
        /// Occurs just before cell edit mode is exited or the edit mode was canceled.
        /// </summary>
        /// <remarks>
        /// <para class="body">
        /// The <see cref="EditModeExiting"/> event is fired when 
        /// <ul>
        /// <li>The edit cursor is no longer visible which is true if <see cref="IsEnterKeyNavigationEnabled"/> is false so that the enter key cancels the edit operation instead
        /// of moving the selection or when an end mode operation occurs.</li>
        /// <li>The <see cref="CellEditMode"/> is none such that the edit operation is cancelled as a result of pressing Escape.</li>
        /// </ul>
        /// </para>
        /// <para class="body">
        /// <b>Note:</b> If this event is canceled then the edit operation will not exit.
        /// </para>
        /// </remarks>
        /// <seealso cref="SpreadsheetEditModeExitingEventArgs"/>
        [LocalSR.LocalizedDescription("LD_UltraSpreadsheet_E_EditModeExiting")]
        public event EventHandler<SpreadsheetEditModeExitingEventArgs> EditModeExiting
        {
            add
            {
                var eventHandlerToBeRemoved = this._editModeExiting;

                this._editModeExiting += value;

                if (this._editModeExiting != eventHandlerToBeRemoved && eventHandlerToBeRemoved == null)
                    this.Implementation.EditModeExiting += this.OnEditModeExiting;
            }
            remove
            {
                var eventHandlerToBeRemoved = this._editModeExiting;

                this._editModeExiting -= value;

                if (eventHandlerToBeRemoved != null 
                    && this._editModeExiting != eventHandlerToBeRemoved 
                    && this._editModeExiting == null)
                {
                    this.Implementation.EditModeExiting -= this.OnEditModeExiting;
                }
            }
        }
        #endregion //EditModeExiting

        #region EditModeValidationError

        private void OnEditModeValidationError(object sender, Infragistics.Controls.Grids.Core.SpreadsheetEditModeValidationErrorEventArgs e)
        {
            // Only the handler invocation is shown here. There are no add or remove accessors for
            // this event in this section.
            this.OnEditModeValidationError((SpreadsheetEditModeValidationErrorEventArgs) WidgetUtilities.ToExternalObject(e));
        }

        /// <summary>
        /// Invoked just prior to the <see cref="EditModeValidationError"/> event.
        /// </summary>
        /// <param name="e">Event arguments used to raise the event.</param>
        /// <seealso cref="EditModeValidationError"/>
        protected virtual void OnEditModeValidationError(SpreadsheetEditModeValidationErrorEventArgs e)
        {
            this.RaiseEvent(UltraSpreadsheetEventIds.EditModeValidationError, e, (tempArgs) =>
            {
                var evt = this._editModeValidationError;
                if (evt != null)
                    evt(this, tempArgs);
            });
        }
        #endregion //EditModeValidationError
        #endregion // Events
    }
}
