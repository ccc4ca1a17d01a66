/*
 * Builds and lays out the header bar of a visualization editor: a right-aligned toolbar of icon
 * buttons, plus an editable title or breadcrumb trail and a description field on the left. The
 * constructor creates every button and text box and wires clicks and focus changes to private
 * handlers. These handlers either act on the class's own undo/redo history or raise the callback
 * blocks it was given for closing, saving, viewing data, statistical menus and title/description
 * edits. WidgetUpdated copies the widget's current state into the controls. SizeChanged then
 * decides, from the width, whether undo, redo, help, view data and statistical collapse into an
 * overflow popup, and places everything. The _undoRedoIsInOverflow and _statisticalEnabled flags
 * link layout to the overflow menu contents.
 */
using Infragistics.Reveal.DataLayer;
using System;
using System.Linq;
using System.Windows.Controls;
using System.Windows;

namespace Infragistics
{
    public class RPEditorHeaderView : RPEditorViewBase
    {
        /// <summary>
        /// Raised with the view-data state as it was before the toggle, and true; ViewData flips
        /// _viewDataTurnedOn only after raising it.
        /// </summary>
        private DoubleBoolBlock _viewDataAction;
        private CPViewBase _navArea;
        private CPIconButton _overflowButton, _saveButton, _undoButton, _redoButton, _closeButton, _helpButton;
        private CPIconButton _viewDataButton, _statisticalButton;
        private CPViewBase _toolbarSeparator;
        private IUndoRedo _undoRedo;
        /// <summary>
        /// Optional veto: CloseEditor stops when this returns false.
        /// </summary>
        private CancellableObjectBlock _closing;
        /// <summary>
        /// Receives true to save or false to discard; raised only through Close.
        /// </summary>
        private ExecutionBoolBlock _closed;
        /// <summary>
        /// _undoRedoIsInOverflow is written by SizeChanged and read by ShowOverflow, so the
        /// overflow menu matches the last layout pass.
        /// </summary>
        private bool _undoRedoIsInOverflow, _viewDataTurnedOn, _statisticalEnabled;
        private CPGridViewItemTextBoxCell _titleTextBox, _descriptionTextBox;
        /// <summary>
        /// Receives the full (title, description) pair; the field that was not edited is passed
        /// through from the widget.
        /// </summary>
        private DoubleStringBlock _titleDescriptionUpdateBlock;
        private WidgetHeaderTitle _breadcrumbsTitle;
        private ExecutionBlock _dashboardTitleClickedBlock;
        private ObjectBlock _showStatisticalMenuBlock;
        private IntBlock _breadcrumbClickedBlock;

        public bool IsSplit;

        public RPEditorHeaderView(IDataClientFactory dataClientFactory, string contextid, 
            WidgetEditorDelegate editorDelegate, WidgetViewFeaturesDelegate featuresDelegate,
            CancellableObjectBlock closing, ExecutionBoolBlock closed, DoubleBoolBlock viewDataAction, 
            DoubleStringBlock titleDescriptionUpdateBlock,
            ExecutionBlock dashboardTitleClickedBlock,
            IntBlock breadcrumbClickedBlock,
            ObjectBlock showStatisticalMenuBlock
        ) 
            : base(dataClientFactory, contextid, editorDelegate, featuresDelegate, false)
        {
            _closing = closing;
            _closed = closed;
            _viewDataAction = viewDataAction;
            _titleDescriptionUpdateBlock = titleDescriptionUpdateBlock;
            _dashboardTitleClickedBlock = dashboardTitleClickedBlock;
            _breadcrumbClickedBlock = breadcrumbClickedBlock;
            _showStatisticalMenuBlock = showStatisticalMenuBlock;

            // The history starts empty, which is why the undo and redo buttons are created
            // disabled below.
            _undoRedo = Infragistics.UndoRedo.Create();

            SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);

            _navArea = new CPHorizontalElementsContainer(ContextId);
            _navArea.SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
            AddSubview(_navArea);

            _overflowButton = CreateBarButton(null, EMIcons.Icons().GetOverflowIcon(), delegate { ShowOverflow(); });
            _undoButton = CreateBarButton(null, EMIcons.Icons().GetUndoIcon(), delegate { Undo(); });
            _undoButton.Disable();
            _redoButton = CreateBarButton(null, EMIcons.Icons().GetRedoIcon(), delegate { Redo(); });
            _redoButton.Disable();
            _saveButton = CreateBarButton(null, EMIcons.Icons().GetTickIcon(), delegate { Save(); });
            _saveButton.SetTooltip(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Save), null);
            _closeButton = CreateBarButton(null, EMIcons.Icons().GetCloseIcon(), delegate { CloseEditor(); });
            _closeButton.SetTooltip(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Cancel), null);
            _helpButton = CreateBarButton(null, EMIcons.Icons().GetHelpIcon(), (double x, double y) => OpenHelp(_helpButton));
            _viewDataButton = CreateBarButton(null, EMContentIcons.Icons().GetDataTableIcon(), delegate { ViewData(); });
            _viewDataButton.SetTooltip(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ViewData), null);
            _statisticalButton = CreateBarButton(null, EMIcons.Icons().GetMagicBallIcon(), delegate { ShowStatisticalMenu(); });
            _statisticalButton.SetTooltip(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.StatisticalFunctions), null);

            _toolbarSeparator = CreateToolbarSeparatorView();

            UIUtility.SetAccessibilityName(_overflowButton, "button_editor_back");
            UIUtility.SetAccessibilityName(_saveButton, "button_editor_save");
            UIUtility.SetAccessibilityName(_closeButton, "button_editor_close");
            UIUtility.SetAccessibilityName(_helpButton, "button_editor_help");
            UIUtility.SetAccessibilityName(_viewDataButton, "button_editor_viewData");
            UIUtility.SetAccessibilityName(_statisticalButton, "button_editor_statistical");

            // The order buttons are added here does not set their positions; SizeChanged places
            // each one explicitly.
            _navArea.AddSubview(_helpButton);
            _navArea.AddSubview(_undoButton);
            _navArea.AddSubview(_redoButton);
            _navArea.AddSubview(_overflowButton);
            _navArea.AddSubview(_closeButton);
            _navArea.AddSubview(_saveButton);
            _navArea.AddSubview(_toolbarSeparator);
            _navArea.AddSubview(_viewDataButton);
            _navArea.AddSubview(_statisticalButton);

            _titleTextBox = new CPGridViewItemTextBoxCell(ContextId, CPTheme.ItemGuideStyleLarge, "titleTextBox");
            _titleTextBox.CustomLeftEdgePadding = CurrentTheme.Padding15;
            _titleTextBox.Font = CurrentTheme.BoldFont;
            _titleTextBox.OverrideFontSize = (float)CurrentTheme.FontSizeH2_5;
            _titleTextBox.RegisterLostFocus(delegate { TitleLostFocus(); });
            _titleTextBox.RegisterGotFocus(delegate { TitleGotFocus(); });
            AddSubview(_titleTextBox);

            _descriptionTextBox = new CPGridViewItemTextBoxCell(ContextId, true, CPTheme.ItemGuideStyleLarge, "descriptionTextBox");
            _descriptionTextBox.SetIcon(EMIcons.Icons().GetDescriptionIcon());
            _descriptionTextBox.Font = CurrentTheme.RegularFont;
            _descriptionTextBox.OverrideFontSize = (float)CurrentTheme.FontSizeBody;
            _descriptionTextBox.CustomLeftEdgePadding = 0;
            // Stays hidden until SizeChanged finds enough width for the title area.
            _descriptionTextBox.IsHidden = true;
            _descriptionTextBox.SetHintText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.RevealMetadataDescriptionHint));
            _descriptionTextBox.RegisterLostFocus(delegate { DescriptionLostFocus(); });
            _descriptionTextBox.RegisterGotFocus(delegate { DescriptionGotFocus(); });
            AddSubview(_descriptionTextBox);

            _breadcrumbsTitle = new WidgetHeaderTitle(contextid, CPTheme.ItemGuideStyleLarge);
            // Shown by WidgetUpdated only when the drill label has more than one part; otherwise
            // the editable title is shown.
            _breadcrumbsTitle.IsHidden = true;
            _breadcrumbsTitle.SkipSmallAreaCheck = true;
            _breadcrumbsTitle.FeaturesDelegate = featuresDelegate;
            _breadcrumbsTitle.DashboardTitleClickedBlock = _dashboardTitleClickedBlock;
            _breadcrumbsTitle.BreadcrumbClickedBlock = _breadcrumbClickedBlock;
            AddSubview(_breadcrumbsTitle);
        }

        /// <summary>
        /// Button guide shared by every bar button; ButtonSize resolves its pixel size from the
        /// theme.
        /// </summary>
        private string SizingGuide
        {
            get
            {
                return CPTheme.ButtonGuideStyleMedium;
            }
        }

        /// <summary>
        /// Switches view-data off locally without raising _viewDataAction, then restyles the
        /// buttons and requests a new layout; a call while already off does nothing.
        /// </summary>
        public void ResetViewData() 
        {
            if (_viewDataTurnedOn)
            {
                _viewDataTurnedOn = false;
                UpdateViewDataButton();
                MarkViewAsNeedSizeChanged();
            }
        }

        /// <summary>
        /// Changing this flag alters NumberOfButtons, and with it the overflow threshold and the
        /// layout, hence the size-change request; an unchanged value returns early.
        /// </summary>
        public void UpdateStatisticalButton(bool enabled) {
            if (_statisticalEnabled == enabled) {
                return;
            }
            _statisticalEnabled = enabled;
            MarkViewAsNeedSizeChanged();
        }

        /// <summary>
        /// Raises the update only when the text differs from the widget's stored title, so focusing
        /// and leaving without an edit causes no update.
        /// </summary>
        private void TitleLostFocus()
        {
            string newTitle = _titleTextBox.GetText();
            string oldTitle = WidgetProxy.Widget.Title;

            if (!CPStringUtility.AreStringsEqual(newTitle, oldTitle))
            {
                _titleDescriptionUpdateBlock(newTitle, WidgetProxy.Widget.Description);
            }
        }

        /// <summary>
        /// Selecting all on focus lets typing replace the whole title.
        /// </summary>
        private void TitleGotFocus()
        {
            _titleTextBox.TextView.SelectAllText();
        }

        private void DescriptionLostFocus()
        {
            string newDescription = _descriptionTextBox.GetText();
            string oldDescription = WidgetProxy.Widget.Description;

            if (!CPStringUtility.AreStringsEqual(newDescription, oldDescription))
            {
                _titleDescriptionUpdateBlock(WidgetProxy.Widget.Title, newDescription);
            }
        }

        private void DescriptionGotFocus()
        {
            _descriptionTextBox.TextView.SelectAllText();
        }

        /// <summary>
        /// The click handler receives the click point, which OpenHelp ignores, as do the other
        /// handlers.
        /// </summary>
        private CPIconLabelButton CreateBarButton(string text, PathIcon icon, PointExecutionBlock action)
        {
            CPIconLabelButton barButton = new CPIconLabelButton(ContextId, SizingGuide);
            barButton.SetText(text);
            barButton.SetIcon(icon);
            barButton.AddClickHandler(action);

            return barButton;
        }

        /// <summary>
        /// Each successful step saves a visualization backup, refreshes button enabled states and
        /// logs the action; when nothing can be undone the call does nothing.
        /// </summary>
        public void Undo()
        {
            if (_undoRedo.CanUndo)
            {
                _undoRedo.Undo();
                ScheduleBackup();
                UpdateUndoRedoButtons();
                RVAnalyticsUtility.Instance(ContextId).LogWidgetEditorUndo();
            }
        }

        public void Redo()
        {
            if (_undoRedo.CanRedo)
            {
                _undoRedo.Redo();
                ScheduleBackup();
                UpdateUndoRedoButtons();
                RVAnalyticsUtility.Instance(ContextId).LogWidgetEditorRedo();
            }
        }

        /// <summary>
        /// Order matters: the closing veto runs first, then a prompt appears only if there is
        /// history in either direction and the widget is not in its empty state. The prompt's Save
        /// and Discard choices close with true or false; Cancel leaves the editor open. Without
        /// history, or with an empty widget, it closes without saving.
        /// </summary>
        public void CloseEditor()
        {
            if (_closing != null && !_closing.Invoke(null)) {
                return;
            }
            if (_undoRedo.CanRedo || _undoRedo.CanUndo)
            {
                if (!WidgetProxy.WidgetIsEmptyState())
                {
                    CPPopupManager.Ask(this, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.UnsavedChanges), NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SaveMessage), "%@", WidgetProxy.Widget.Title),
                        NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Save), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Discard),
                        CurrentTheme.AccentColor.Native,
                        null,
                        delegate { Close(true); }, delegate { Close(false); }, delegate { /* Cancel */ });
                    return;
                }
            }
            Close(false);
        }

        private void ScheduleBackup() 
        {
            WidgetProxy.WidgetDelegate.SaveVisualizationBackup(WidgetProxy.Widget);
        }

        /// <summary>
        /// Outside embedded mode the save onboarding bubble is turned off first, then the editor
        /// closes with save requested.
        /// </summary>
        internal void Save()
        {
            if( !global::Reveal.Sdk.SdkUtility.IsEmbedded())
            {
                RVOnboardingUtility.Utility(ContextId).TurnOffBubble(RVOnboardingBubbleType.EditorSave);
            }
            Close(true);
        }

        private void Close(bool save)
        {
            if (_closed != null)
            {
                _closed(save);
            }
        }

        /// <summary>
        /// Enabled states mirror the history exactly, so they must be refreshed after every undo,
        /// redo or new change.
        /// </summary>
        private void UpdateUndoRedoButtons()
        {
            if (_undoRedo.CanUndo) {
                _undoButton.Enable();
            } else {
                _undoButton.Disable();
            }
            if (_undoRedo.CanRedo) {
                _redoButton.Enable();
            } else {
                _redoButton.Disable();
            }
        }

        /// <summary>
        /// New changes go through here so the history, the backup and the buttons stay in step.
        /// </summary>
        public void AddUndoRedoChange(ExecutionBlock undoAction, ExecutionBlock redoAction)
        {
            _undoRedo.AddUndoRedo(undoAction, redoAction);
            ScheduleBackup();
            UpdateUndoRedoButtons();
        }

        /// <summary>
        /// Only the undo side counts: once every change has been undone this returns false even if
        /// redo steps remain.
        /// </summary>
        public bool HasChanges()
        {
            return _undoRedo.CanUndo;
        }

        /// <summary>
        /// Items for undo, redo, view data, statistical functions and help are added only while
        /// SizeChanged has moved those buttons into overflow; otherwise the list can hold just the
        /// refresh item.
        /// </summary>
        private void ShowOverflow()
        {
            CPList list = new CPList();

            if (_undoRedoIsInOverflow)
            {
                if (_undoRedo.CanUndo) {
                    list.Add(new CPPopupListItem(ContextId, EMIcons.Icons().GetUndoIcon(),
                        NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Undo), null, delegate { Undo(); return true; }));
                }
                if (_undoRedo.CanRedo) {
                    list.Add(new CPPopupListItem(ContextId, EMIcons.Icons().GetRedoIcon(), 
                        NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Redo), null, delegate { Redo(); return true; }));
                }
                // A spacer is added only after at least one undo/redo item so the menu never opens
                // with a divider.
                if(list.Count > 0) {
                    list.Add(new CPPopupListItemSpacer(ContextId));
                }
                // The label and icon reflect the current mode: while data is shown the item offers
                // to go back to the chart.
                string viewDataText = _viewDataTurnedOn ?  NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ViewChart) : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ViewData);
                PathIcon viewDataIcon = _viewDataTurnedOn ? EMIcons.Icons().GetChangeVisualizationIcon() : EMContentIcons.Icons().GetDataTableIcon();
                list.Add(new CPPopupListItem(ContextId, viewDataIcon, viewDataText, null, delegate { ViewData(); return true; }));
                // Statistical functions are offered only when enabled and not while the data view
                // is on, matching the disabled statistical button in UpdateViewDataButton.
                if (_statisticalEnabled && !_viewDataTurnedOn) {
                    list.Add(new CPPopupListItem(ContextId, EMIcons.Icons().GetMagicBallIcon(),
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.StatisticalFunctions), null, delegate { ShowStatisticalMenu(); return true; }));
                }
                if (!global::Reveal.Sdk.SdkUtility.IsEmbedded()) {
                    if (list.Count > 0) {
                        list.Add(new CPPopupListItemSpacer(ContextId));
                    }
                    list.Add(new CPPopupListItem(ContextId, EMIcons.Icons().GetHelpIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Help), null, delegate { OpenHelp(_overflowButton); return true; }));
                }
            }

            // The refresh item is added whenever the widget is a JSExtension, whether or not the
            // other buttons are in overflow.
            if (_editorDelegate != null && _editorDelegate.GetWidgetProxy().WidgetType == VisualizationType.JSExtension) 
            {
                list.Add(new CPPopupListItem(ContextId, EMIcons.Icons().GetRefreshIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Refresh),
                            null, delegate {
                                _editorDelegate.ReloadWidgetData();
                                return true;
                            }));
            }

            CPPopupManager.ShowList(_overflowButton, _overflowButton, list, CPPopupPosition.Top);
        }

        /// <summary>
        /// Anchored on whichever button was used: the help button itself, or the overflow button
        /// when reached from the menu.
        /// </summary>
        private void OpenHelp(CPIconButton button)
        {
            CPPopupManager.ShowList(button, button, RVUtility.Utility(ContextId).GetVisualizationEditorHelpList(), 
                    CPPopupPosition.Top, "Visualization Editor Help", null);
        }

        /// <summary>
        /// Nothing toggles when no action block was supplied, so button state cannot drift from the
        /// host's view.
        /// </summary>
        private void ViewData() 
        {
            if (_viewDataAction != null) 
            {
                _viewDataAction(_viewDataTurnedOn, true);
                _viewDataTurnedOn = !_viewDataTurnedOn;
                UpdateViewDataButton();
            }
        }

        /// <summary>
        /// The statistical button is disabled while the data view is on, mirroring the overflow
        /// menu rule.
        /// </summary>
        private void UpdateViewDataButton()
        {
            _viewDataButton.SetOverrideBackgroundColor(_viewDataTurnedOn ? 
                CurrentTheme.AppBackgroundColor.Native : CurrentTheme.ItemBackgroundColor.Native);
            if (_viewDataTurnedOn)
            {
                _statisticalButton.Disable();
            }
            else 
            {
                _statisticalButton.Enable();
            }
        }

        /// <summary>
        /// When the statistical button is hidden by overflow, the menu is anchored on the overflow
        /// button instead.
        /// </summary>
        private void ShowStatisticalMenu()
        {
            if (_showStatisticalMenuBlock != null)
            {
                _showStatisticalMenuBlock(_statisticalButton.IsHidden ? _overflowButton : _statisticalButton);
            }
        }

        /// <summary>
        /// The save button is disabled while the widget is in its empty state; ShowSaveHintBubble
        /// is called after re-enabling a button that was disabled.
        /// </summary>
        public override void WidgetUpdated(bool hardReload)
        {
            if (WidgetProxy.WidgetIsEmptyState())
            {
                _saveButton.Disable();
            }
            else
            {
                bool wasDisabled = _saveButton.IsDisabled();
                _saveButton.Enable();

                if (wasDisabled)
                {
                    this.ShowSaveHintBubble();
                }
            }
            _saveButton.Update();

            Infragistics.ReportPlus.DashboardModel.Widget widget = WidgetProxy.Widget;
            _titleTextBox.SetText(widget.Title);
            _descriptionTextBox.SetText(widget.Description);

            _breadcrumbsTitle.ApplyTheme(WidgetProxy.Theme);
            _breadcrumbsTitle.SetDashboardTitle(WidgetProxy.Widget.Title);
            _breadcrumbsTitle.SetWidgetDescription(WidgetProxy.Widget.Description);
            // More than one label part switches the header from the editable title to the
            // breadcrumb trail.
            CPList parts = DataSpevelviDex.GetDrillLabelParts(ContextId, widget.VisualizationDataSpec, widget.Title, WidgetProxy.Data);
            _breadcrumbsTitle.SetLabelParts(parts, true);
            if (parts.Count > 1)
            {
                _breadcrumbsTitle.IsHidden = false;
                _titleTextBox.IsHidden = true;
            }
            else
            {
                _breadcrumbsTitle.IsHidden = true;
                _titleTextBox.IsHidden = false;
            }

            // The visibility swap above changes layout, so a size pass is triggered.
            TriggerSizeChanged();
        }

        public void WidgetDrilledUp()
        {
            WidgetUpdated(false);
        }

        public void WidgetDrilledDown()
        {
            WidgetUpdated(false);
        }

        /// <summary>
        /// Lays buttons left to right inside _navArea starting at x = 0, then places _navArea flush
        /// against the right edge with width x. Example with ButtonSize 40, padding 10, no
        /// overflow, statistical hidden, not embedded and a 1-pixel separator: view data, help,
        /// separator, undo, redo, close and save give x = 6 * 40 + separator width + 10.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            double padding =  HorizontalPadding;
            double toolbarHeight = CurrentTheme.LargeHitSize;
            double s = ButtonSize;
            // Centres each square button vertically in the toolbar row.
            double yPos = toolbarHeight / 2 - s / 2;

            // Reset to visible each pass so a previous overflow layout does not leave them hidden.
            _toolbarSeparator.IsHidden = false;
            _viewDataButton.IsHidden = false;

            // In overflow mode only the overflow, close and save buttons remain on the bar; the
            // rest move into ShowOverflow's list.
            if (NeedsOverflowButton(w))
            {
                _undoButton.IsHidden = true;
                _redoButton.IsHidden = true;
                _helpButton.IsHidden = true;
                _undoRedoIsInOverflow = true;
                _overflowButton.IsHidden = false;
                _toolbarSeparator.IsHidden = true;
                _viewDataButton.IsHidden = true;
                _statisticalButton.IsHidden = true;
            } 
            else 
            {
                _undoButton.IsHidden = false;
                _redoButton.IsHidden = false;
                _helpButton.IsHidden = false;
                _undoRedoIsInOverflow = false;
                _overflowButton.IsHidden = true;
                _statisticalButton.IsHidden = !_statisticalEnabled;
            }

            double x = 0;

            if (_overflowButton.IsHidden ) 
            {
                if (!_statisticalButton.IsHidden) {
                    _statisticalButton.SetCornerRadius((int)(s / 2));
                    _navArea.MeasureView(_statisticalButton, x, yPos, s, s);
                    x += s;
                }
                _viewDataButton.SetCornerRadius((int)(s / 2));
                _navArea.MeasureView(_viewDataButton, x, yPos, s, s);
                x += s;
                // The help button keeps its slot only outside embedded mode; there it is skipped
                // and x does not advance.
                if (!global::Reveal.Sdk.SdkUtility.IsEmbedded()) {
                    _helpButton.SetCornerRadius((int)(s / 2));
                    _navArea.MeasureView(_helpButton, x, yPos, s, s);
                    x += s;
                }
                if (!_toolbarSeparator.IsHidden) {
                    // The separator's helper returns its width plus a right margin, which moves x
                    // past it.
                    x += LayoutToolbarSeparatorView(_navArea, _toolbarSeparator, x, toolbarHeight);   
                }
                _undoButton.SetCornerRadius((int)(s / 2));
                _navArea.MeasureView(_undoButton, x, yPos, s, s);
                x += s;

                _redoButton.SetCornerRadius((int)(s / 2));
                _navArea.MeasureView(_redoButton, x, yPos, s, s);
                x += s;
            }
            else
            {
                _overflowButton.SetCornerRadius((int)(s / 2));
                _navArea.MeasureView(_overflowButton, x, yPos, s, s);
                x += s;
            }

            _closeButton.SetCornerRadius((int)(s / 2));
            _navArea.MeasureView(_closeButton, x, yPos, s, s);
            x += s;

            _saveButton.SetCornerRadius((int)(s / 2));
            _navArea.MeasureView(_saveButton, x, yPos, s, s);
            // The trailing padding is counted in x so _navArea keeps a gap from the right edge.
            x += s + padding;

            MeasureView(_navArea, w - x, 0, x, toolbarHeight);

            // Whatever is left after the toolbar and padding on both sides goes to the title;
            // below MinimumWidthForTitle the title and description are hidden.
            double availableWidth = w - x - padding * 2;

            if (availableWidth > MinimumWidthForTitle)
            {
                double smallPadding = NativeUIUtility.Utility().Densify(2.0f);
                // The title box is capped at the small hit size but shrinks to fit inside the
                // toolbar height less a small margin top and bottom.
                double textBoxSize = Math.Min(CurrentTheme.VerySmallHitSize, toolbarHeight - smallPadding * 2);

                if (_breadcrumbsTitle.IsHidden)
                {
                    _titleTextBox.IsHidden = false;
                    MeasureView(_titleTextBox, padding, toolbarHeight / 2 - textBoxSize / 2, availableWidth, textBoxSize);
                }
                else 
                {
                    _titleTextBox.IsHidden = true;
                    _breadcrumbsTitle.CalculateSizeToFit();
                    MeasureView(_breadcrumbsTitle, padding, toolbarHeight / 2 - textBoxSize / 2, availableWidth, textBoxSize);
                }

                _descriptionTextBox.IsHidden = false;
                double descHeight = CurrentTheme.VerySmallHitSize;
                double descSmallPadding = CurrentTheme.Padding5;
                // The description sits just below the title box, in the extra height
                // CalculateHeightForWidth reserves for it.
                MeasureView(_descriptionTextBox, padding, toolbarHeight / 2 + textBoxSize / 2 + descSmallPadding, availableWidth, descHeight);
            }
            else 
            {
                _titleTextBox.IsHidden = true;
                _descriptionTextBox.IsHidden = true;
            }
        }

        private double MinimumWidthForTitle
        {
            get 
            { 
                return NativeUIUtility.Utility().Densify(150);
            }
        }
        private int NumberOfButtons
        {
            get
            {
                // Counts the buttons laid out without overflow: statistical, view data, help,
                // undo, redo, close and save, or six without statistical.
                return _statisticalEnabled ? 7 : 6;
            }
        }
        private double ButtonSize
        {
            get
            {
                return CurrentTheme.ResolveButtonGuide(SizingGuide).Size;
            }
        }
        private double HorizontalPadding {
            get {
                return CurrentTheme.Padding10;
            }
        }

        /// <summary>
        /// Overflow is used when the buttons would take more than half the width less padding.
        /// Example with ButtonSize 40, padding 10 and 6 buttons: width 480 gives 230 &lt; 240, so
        /// overflow; width 500 gives 240, not less, so no overflow.
        /// </summary>
        private bool NeedsOverflowButton(double w)
        {
            double padding = HorizontalPadding;

            return w / 2.0f - padding < ButtonSize * NumberOfButtons;
        }
 
        /// <summary>
        /// Width is estimated from the button count alone: 3 when in overflow (overflow, close,
        /// save). Example with ButtonSize 40, padding 10, MinimumWidthForTitle 150 and 6 buttons:
        /// width 600 gives 600 - 240 - 20 = 340, so the taller height with room for the description
        /// is returned.
        /// </summary>
        public override double CalculateHeightForWidth(double width)
        {
            double requiredWidth = (NeedsOverflowButton(width) ? 3 : NumberOfButtons) * ButtonSize;

            if (width - requiredWidth - HorizontalPadding * 2 < MinimumWidthForTitle)
            {
                return CurrentTheme.LargeHitSize;
            }
            return CurrentTheme.LargeHitSize + CurrentTheme.VerySmallHitSize + CurrentTheme.Padding5;
        }

        /// <summary>
        /// Returns null when the save button is disabled or when the utility reports the EditorSave
        /// bubble as not turned off; otherwise the bubble's action clicks save.
        /// </summary>
        public RVOnboardingBubbleInfo GetSaveHintBubble()
        {
            if (_saveButton.IsDisabled() || !RVOnboardingUtility.Utility(ContextId).IsBubbleTurnedOff(RVOnboardingBubbleType.EditorSave))
            {
                return null;
            }
            return RVOnboardingUtility.Utility(ContextId).GetBubbleInfo(RVOnboardingBubbleType.EditorSave, _saveButton, NativeUIUtility.Utility().Densify(240.0f),
                () => _saveButton.TriggerClick());
        }

        /// <summary>
        /// Registers and shows the bubble only while the save button is disabled; the bubble's
        /// action clicks save.
        /// </summary>
        public void ShowSaveHintBubble()
        {
            if (_saveButton.IsDisabled())
            {
                RVOnboardingUtility.Utility(ContextId).RegisterAndShowBubble(RVOnboardingBubbleType.EditorSave, _saveButton, -1,
                    () => _saveButton.TriggerClick());
            }
        }

        private CPViewBase CreateToolbarSeparatorView()
        {
            CPViewBase separatorView = new CPViewBase(ContextId);
            separatorView.SetBackgroundColor(CurrentTheme.ForegroundColor.Native);
            return separatorView;
        }

        /// <summary>
        /// Centres a 1-pixel divider of Padding20 height vertically and returns the x advance,
        /// including a small right margin.
        /// </summary>
        private double LayoutToolbarSeparatorView(CPViewBase parentView, CPViewBase separatorView, double x, double toolbarHeight)
        {
            double width = NativeUIUtility.Utility().Densify(1);
            double height = CurrentTheme.Padding20;
            double xRightMargin = CurrentTheme.Padding3;
            parentView.MeasureView(separatorView, x, toolbarHeight / 2 - height / 2, width, height, CurrentTheme.DividerOpacity);
            return width + xRightMargin;
        }

        /// <summary>
        /// Onboarding registrations are dropped after the base unload so no bubble outlives the
        /// editor header.
        /// </summary>
        public override void Unload()
        {
            base.Unload();

            RVOnboardingUtility.Utility(ContextId).Unregister();
        }
    }
}
