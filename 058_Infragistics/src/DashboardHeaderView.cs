/*
 * Draws a dashboard header with a title, an optional description and two button panels: one for
 * edit mode and one for viewing. Buttons and menu items all send an action string to
 * ActionInvoked. The two overflow actions open a popup menu built from the flags set by the
 * SetShow/SetCan setters; every other action goes to Delegate.HeaderActionInvoked, and then the
 * header is laid out again. Layout happens in LayoutViews, which SizeChanged calls and which
 * UpdateHeaderButtons reaches once the view has a positive size. SetIsEditing shows both panels,
 * animates a relayout and then hides whichever panel is inactive.
 */
using System;
using System.Linq;
using Infragistics.Sdk.Attributes;
using Reveal.Sdk;

namespace Infragistics
{
	public class DashboardHeaderView : CPView
	{
		/// <summary>
		/// Action keys passed to Delegate.HeaderActionInvoked. They also form each button's
		/// accessibility name in CreateButton.
		/// </summary>
		public static string UndoItemAction = "undo";
		public static string RedoItemAction = "redo";
		public static string EditAction = "edit";
		public static string ThemeAction = "theme";
		public static string AutoLayoutAction = "autoLayout";
		public static string SaveAsAction = "saveAs";
		public static string CloseAction = "close";
		public static string CertificationAction = "certification";
		public static string DoneAction = "done";
		public static string AddAction = "add";
		public static string AddListAction = "addList";
		/// <summary>
		/// Raised by the secondary part of the add split button, after that part's view has been
		/// stored in _splitButtonSecondaryView.
		/// </summary>
		public static string AddListWithoutPrimaryAction = "addListWithoutPrimary";
		/// <summary>
		/// The two overflow actions are handled in ActionInvoked and never reach the delegate.
		/// OverflowAction opens the viewer menu and OverflowEditModeAction opens the edit-mode
		/// menu.
		/// </summary>
		public static string OverflowAction = "overflow";
		public static string OverflowEditModeAction = "overflowEditMode";
		public static string RefreshAction = "refresh";
		public static string PasteWidgetAction = "pasteWidget";
		public static string ExportImageAction = "exportImage";
		public static string ExportDashboardAction = "exportDashboard";
		public static string ExportDashboardExcelAction = "exportDashboardExcel";
		public static string ExportDashboardPowerPointAction = "exportDashboardPowerPoint";
		public static string ExportDashboardPDFAction = "exportDashboardPDF";
        public static string CheckSharedAccessAction = "checkSharedAccess";
        public static string ShowTooltipsAction = "showTooltips";
        public static string ShowCrosshairsAction = "showCrosshairs";

		/// <summary>
		/// Its CalculateSize result sets the vertical centering of the title in LayoutViews.
		/// SetTitle replaces its Dashboard.
		/// </summary>
		DashboardEditableTitle _title;
		CPOverflowLabel _titleLabel;
		CPGridViewItemTextBoxCell _titleTextBox;
		/// <summary>
		/// Set by each LayoutViews call by comparing the width with SmallSizeLimit. It decides
		/// whether the icon add button or the split button is used, and where undo and redo are
		/// placed.
		/// </summary>
		bool _isSmallScreen;
        bool showingLinkedBack;
		/// <summary>
		/// These flags are only read when ShowOverflow or ShowExportOptions builds a menu, so their
		/// setters do not trigger a relayout.
		/// </summary>
		protected bool _canEdit = false;
		protected bool _showExportImage = false;
		protected bool _showMenu = false;
		protected bool _canAdd = false;
        protected bool _canSaveAs = false;
        protected bool _showRefresh = false;
        protected bool _showChangeTheme = false;
        protected bool _showExportToExcel = false;
        protected bool _showInteractions = false;
        protected bool _showExportPowerPoint = false;
        protected bool _showExportPDF = false;
        /// <summary>
        /// Buttons whose names end in ViewerOnly live in _viewerButtonPanel, the link-back button
        /// is a direct subview, and the rest live in _editButtonPanel.
        /// </summary>
        protected CPIconButton _linkBackButton, _undoButton, _redoButton, _addButton, _overflowButton, _closeButton, _doneButton, _pasteButton, _overflowButtonViewerOnly, _closeButtonViewerOnly, _certificationButton, _certificationButtonViewerOnly;
        CPIconLabelSplitButton _addSplitButton;
        CPHorizontalElementsContainer _editButtonPanel, _viewerButtonPanel;
        /// <summary>
        /// Stays null until the split button's secondary part is clicked. GetAddButton returns it
        /// on wide screens.
        /// </summary>
        CPViewBase _splitButtonSecondaryView;
		/// <summary>
		/// The minimum header height and the row height that toolbar buttons are vertically
		/// centered in.
		/// </summary>
		double _toolbarHeight;
		/// <summary>
		/// Shared by all instances. It is applied to the title label only when a header is
		/// constructed.
		/// </summary>
		static public float FontSize = 28;

		CPGridViewItemTextBoxCell _descriptionTextBox;
		DashboardDescriptionView _descriptionView;

		/// <summary>
		/// Several paths call Delegate without a null check: ApplyTheme, SetIsEditing,
		/// ShowOverflow, LayoutSubtitle and DescriptionUpdated. It must be set before any of them
		/// run.
		/// </summary>
		[Weak]
		public DashboardHeaderDelegate Delegate;
		/// <summary>
		/// Id of the open overflow popup. The Edit item and the image export close the popup
		/// through it.
		/// </summary>
		string _popupId;
		/// <summary>
		/// Read for the title, description and auto-layout state. DescriptionUpdated,
		/// EditDashboardTitle, SetTitle and the edit-mode menu need it to be non-null.
		/// </summary>
		[Weak]
		public IDashboardDocument Dashboard;
		/// <summary>
		/// Created on the first ShowOverflowTooltip call and released in Unload.
		/// </summary>
		CPTimer _tooltipTimer;
		string _exportPopupId;
		bool _isEditing;
		bool _isEmptyState;
		/// <summary>
		/// _iconSize and _toolbarPadding are recomputed at the start of every LayoutViews.
		/// _splitPadding is updated only on wide layouts.
		/// </summary>
		double _iconSize;
		double _splitPadding;
        double _toolbarPadding;

		/// <summary>
		/// Builds every subview once. At the start the viewer panel is visible, while the edit
		/// panel, the description controls and both certification buttons are hidden. Undo and redo
		/// start disabled until UpdateUndoRedoButtons enables them.
		/// </summary>
		public DashboardHeaderView(string contextId) : base(contextId)
		{
			_linkBackButton = CreateButton("linkedBack", UIPathIcons.Icons().GetBackButtonArrowIcon());
			_linkBackButton.IsHidden = true;
			AddSubview(_linkBackButton);

			_toolbarHeight = CurrentTheme.LargeHitSize;

			// The first callback receives a dashboard document and forwards its title and
			// description. The second receives only a new title string, which is sent with the
			// current description.
			_title = new DashboardEditableTitle(ContextId, "", "", new ObjectBlock(o =>
			{
				EditDashboardTitleAndDescription(o as IDashboardDocument);
			}),  new ObjectBlock(o =>
			{
				EditDashboardTitle(o as string);
			}), EMIcons.Icons().GetEditIcon(), null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Done), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Cancel), EMIcons.Icons().GetDoneColorlessIcon());
			_titleLabel = new CPOverflowLabel(ContextId);
			_titleLabel.SetFont(FontSize, CurrentTheme.BoldFont);
			AddSubview(_titleLabel);

			// The cell itself is disabled while its TextView is enabled. When the box loses focus,
			// TitleUpdated reports the typed text.
			_titleTextBox = new CPGridViewItemTextBoxCell(ContextId, CPTheme.ItemGuideStyleLarge, "titleTextBox");
			_titleTextBox.Disable();
			_titleTextBox.IgnoreDisabledOpacity = true;
			_titleTextBox.TextView.Enable();
            _titleTextBox.CustomLeftEdgePadding = CurrentTheme.Padding15;
			_titleTextBox.Font = CurrentTheme.BoldFont;
			_titleTextBox.OverrideFontSize = (float)CurrentTheme.FontSizeH2_5;
			_titleTextBox.RegisterLostFocus(() =>
			{
				TitleUpdated();
			});
			AddSubview(_titleTextBox);

			// Stays hidden until SetIsEditing shows it. When it loses focus, DescriptionUpdated
			// sends the new text with the unchanged title.
			_descriptionTextBox = new CPGridViewItemTextBoxCell(ContextId, true, CPTheme.ItemGuideStyleLarge, "descriptionTextBox");
			_descriptionTextBox.SetIcon(EMIcons.Icons().GetDescriptionIcon());
			_descriptionTextBox.Disable();
			_descriptionTextBox.IgnoreDisabledOpacity = true;
			_descriptionTextBox.TextView.Enable();
			_descriptionTextBox.Font = CurrentTheme.RegularFont;
			_descriptionTextBox.OverrideFontSize = (float)CurrentTheme.FontSizeBody;
			_descriptionTextBox.CustomLeftEdgePadding = 0;
			_descriptionTextBox.IsHidden = true;
			_descriptionTextBox.SetHintText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.RevealMetadataDescriptionHint));
			_descriptionTextBox.RegisterLostFocus(() =>
			{
				DescriptionUpdated();
			});
			AddSubview(_descriptionTextBox);

			// Read-only display of the description, used outside edit mode when the text is not
			// blank.
			_descriptionView = new DashboardDescriptionView(ContextId);
			_descriptionView.SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
			_descriptionView.ClipToBounds = true;
			_descriptionView.IsHidden = true;
			AddSubview(_descriptionView);

            _viewerButtonPanel = new CPHorizontalElementsContainer(ContextId);
            UIUtility.SetAccessibilityName(_viewerButtonPanel, "viewerButtonPanel");
            UIUtility.SetAccessibilityName(_titleTextBox, "dshTitleTextBox");
            UIUtility.SetAccessibilityName(_descriptionTextBox, "dshDescriptionTextBox");
            UIUtility.SetAccessibilityName(_descriptionView, "dshDescriptionView");
            
            AddSubview(_viewerButtonPanel);

			_overflowButtonViewerOnly = CreateButton(OverflowAction, EMIcons.Icons().GetOverflowIcon());
			_viewerButtonPanel.AddSubview(_overflowButtonViewerOnly);

			_closeButtonViewerOnly = CreateButton(CloseAction, EMIcons.Icons().GetCloseIcon());
			// When running embedded, the viewer close button starts hidden.
			if (SdkUtility.IsEmbedded())
			{
				_closeButtonViewerOnly.IsHidden = true;
			}
			_viewerButtonPanel.AddSubview(_closeButtonViewerOnly);

			_certificationButtonViewerOnly = CreateButton(CertificationAction, EMIcons.Icons().GetNotCertifiedIcon());
			_certificationButtonViewerOnly.AddClickHandler(null);
			_viewerButtonPanel.AddSubview(_certificationButtonViewerOnly);

            _editButtonPanel = new CPHorizontalElementsContainer(ContextId);
            _editButtonPanel.IsHidden = true;
            UIUtility.SetAccessibilityName(_editButtonPanel, "editButtonPanel");
            AddSubview(_editButtonPanel);

            _undoButton = CreateButton(UndoItemAction, EMIcons.Icons().GetUndoIcon());
            _undoButton.Disable();
			_editButtonPanel.AddSubview(_undoButton);

			_redoButton = CreateButton(RedoItemAction, EMIcons.Icons().GetRedoIcon());
            _redoButton.Disable();
			_editButtonPanel.AddSubview(_redoButton);

            // The main part raises AddAction. The secondary part stores its view and raises
            // AddListWithoutPrimaryAction.
            _addSplitButton = new CPIconLabelSplitButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.Secondary);
            _addSplitButton.SetIcon(EMIcons.Icons().GetPlusIcon());
		    _addSplitButton.AddMainActionHandler(o => ActionInvoked(AddAction));
		    _addSplitButton.AddSecondaryActionHandler(o => AddSplitButtonSecondaryActionClicked(o as CPViewBase));
            _addSplitButton.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Visualization));
			_editButtonPanel.AddSubview(_addSplitButton);

			// Icon-only add button used instead of the split button on small layouts.
			// LayoutAddButton toggles between the two.
			_addButton = CreateButton(AddListAction, EMIcons.Icons().GetPlusIcon(), CPIconButtonStyle.Secondary);
			_editButtonPanel.AddSubview(_addButton);

			_overflowButton = CreateButton(OverflowEditModeAction, EMIcons.Icons().GetOverflowIcon());
			_editButtonPanel.AddSubview(_overflowButton);

			_closeButton = CreateButton(CloseAction, EMIcons.Icons().GetCloseIcon());
			_editButtonPanel.AddSubview(_closeButton);

			_doneButton = CreateButton(DoneAction, EMIcons.Icons().GetTickIcon());
			_editButtonPanel.AddSubview(_doneButton);

			_pasteButton = CreateButton(PasteWidgetAction, EMIcons.Icons().GetCopyIcon());
			_editButtonPanel.AddSubview(_pasteButton);

			_certificationButton = CreateButton(CertificationAction, EMIcons.Icons().GetNotCertifiedIcon());
			_certificationButton.ShowDropDownButton();
			_editButtonPanel.AddSubview(_certificationButton);
			_certificationButtonViewerOnly.IsHidden = true;
			_certificationButton.IsHidden = true;
		}

		private void DescriptionUpdated()
		{
			// Pairs the edited description with the title currently on Dashboard.
			Delegate.HeaderTitleChanged(Dashboard.Title, _descriptionTextBox.GetText());
		}

		private void TitleUpdated()
		{
			// Only the title changes; EditDashboardTitle keeps Dashboard.DescriptionText as the
			// description.
			EditDashboardTitle(_titleTextBox.GetText());
		}

        private void AddSplitButtonSecondaryActionClicked(CPViewBase view)
        {
            _splitButtonSecondaryView = view;
            ActionInvoked(AddListWithoutPrimaryAction);
        }

		public CPIconButton GetOverflowButton()
		{
			return _overflowButton;
		}

		public CPIconButton GetViewerOnlyOverflowButton()
		{
			return _overflowButtonViewerOnly;
		}

		public CPIconButton GetDoneButton()
		{
			return _doneButton;
		}

		/// <summary>
		/// Shows text on the edit-mode overflow button and clears it when the one-shot timer fires
		/// after length. The single timer is reused across calls.
		/// </summary>
		public void ShowOverflowTooltip(string text, int length)
		{
			_overflowButton.SetTooltip(text, null);
			_overflowButton.ShowTooltip();
			if (_tooltipTimer == null)
			{
				_tooltipTimer = new CPTimer(ContextId);
			}
			_tooltipTimer.StartAndFireOnce(length, () => {

				if (this == null)
				{
					return;
				}

				_overflowButton.SetTooltip(null, null);
				_overflowButton.HideTooltip();
			});
		}

		/// <summary>
		/// Widths at or below this densified value switch LayoutViews to the small layout.
		/// </summary>
		public double SmallSizeLimit
		{
			get
			{
				return NativeUIUtility.Utility().Densify(700);
			}
		}

		/// <summary>
		/// On small layouts the icon add button is returned. Otherwise the split button's secondary
		/// view is returned, which is null until that part has been clicked once.
		/// </summary>
		public CPViewBase GetAddButton()
		{
            if (_isSmallScreen)
			{
				return _addButton;
			}
            else
            {
                return _splitButtonSecondaryView;
            }
		}

		/// <summary>
		/// Besides showing the back button, the flag shifts the title to the right of it in
		/// LayoutViews.
		/// </summary>
		public void ShowLinkedBackButton(bool show)
		{
            showingLinkedBack = show;
			_linkBackButton.IsHidden = !show;
			UpdateHeaderButtons();
		}

		public void ApplyTheme(DashboardTheme theme)
		{
			SetBackgroundColor(ColorUtility.ConvertToNative(theme.WidgetBackgroundColor));

			_titleTextBox.SetBackgroundColor(ColorUtility.ConvertToNative(theme.WidgetBackgroundColor));
			_titleLabel.SetBackgroundColor(ColorUtility.ConvertToNative(theme.WidgetBackgroundColor));
			_titleLabel.SetTextColor(ColorUtility.ConvertToNative(theme.ForegroundColor));
			// Description controls are recolored only when the delegate shows descriptions.
			if (Delegate.ShowDescription())
			{
				_descriptionTextBox.SetBackgroundColor(ColorUtility.ConvertToNative(theme.WidgetBackgroundColor));
				_descriptionView.SetBackgroundColor(ColorUtility.ConvertToNative(theme.WidgetBackgroundColor));
			}

			_linkBackButton.SetColor(ColorUtility.ConvertToNative(theme.ForegroundColor));

			_overflowButtonViewerOnly.SetColor(ColorUtility.ConvertToNative(theme.ForegroundColor));
			_overflowButtonViewerOnly.SetBackgroundColor(ColorUtility.ConvertToNative(theme.WidgetBackgroundColor));
			_closeButtonViewerOnly.SetColor(ColorUtility.ConvertToNative(theme.ForegroundColor));

			_undoButton.SetColor(ColorUtility.ConvertToNative(theme.ForegroundColor));
			// After the recolor, Disable is called again on a button that is already disabled, so
			// it passes through Disable with the new color set.
			if (_undoButton.IsDisabled())
			{
				_undoButton.Disable();
            }
			_redoButton.SetColor(ColorUtility.ConvertToNative(theme.ForegroundColor));
			if (_redoButton.IsDisabled())
			{
				_redoButton.Disable();
			}
			
			_overflowButton.SetColor(ColorUtility.ConvertToNative(theme.ForegroundColor));
			_overflowButton.SetBackgroundColor(ColorUtility.ConvertToNative(theme.WidgetBackgroundColor));
			_closeButton.SetColor(ColorUtility.ConvertToNative(theme.ForegroundColor));
			_doneButton.SetColor(ColorUtility.ConvertToNative(theme.ForegroundColor));
			_doneButton.SetBackgroundColor(ColorUtility.ConvertToNative(theme.WidgetBackgroundColor));
			_pasteButton.SetColor(ColorUtility.ConvertToNative(theme.ForegroundColor));
		}

		/// <summary>
		/// Hides any overflow tooltip first. Overflow actions return before UpdateHeaderButtons, so
		/// opening a menu does not relayout; all other actions relayout after the delegate has
		/// handled them.
		/// </summary>
		void ActionInvoked(string action, CPPopupListViewCellBase cell)
		{
			if (_overflowButton != null)
			{
				_overflowButton.HideTooltip();
			}

			if (action.Equals(OverflowAction) || action.Equals(OverflowEditModeAction))
			{
				ShowOverflow(action);
				return;
			}

			if (Delegate != null)
			{
				Delegate.HeaderActionInvoked(action, cell);
			}

			UpdateHeaderButtons();
		}

		/// <summary>
		/// Every button click and most menu items arrive here. Subclasses can override it to
		/// intercept actions before they are dispatched.
		/// </summary>
		protected virtual void ActionInvoked(string action)
		{
			ActionInvoked(action, null);
		}

		/// <summary>
		/// Edit-mode and viewer menus are built from different flag sets. The finished list is
		/// passed through Delegate.MenuOpening, which may return a different list, and then shown
		/// anchored to the button that was pressed.
		/// </summary>
		void ShowOverflow(string action)
		{
			CPList cells = new CPList();
			CPIconButton menuButton = action.Equals(OverflowEditModeAction) ? _overflowButton : _overflowButtonViewerOnly;

            CPPopupListDrillItem shareExportItem = new CPPopupListDrillItem(ContextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportTitle), EMIcons.Icons().GetExportIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Export), null, (o) =>
            {
                ShowExportOptions(o as CPPopupListViewCellBase);
                return false;
            });
            // Makes the callback receive the cell itself, which ShowExportOptions uses as the
            // anchor for the export submenu.
            shareExportItem.ReturnCellInCallback = true;

			//edit mode
			if (action.Equals(OverflowEditModeAction))
			{
				if (_showRefresh)
				{
					cells.Add(new CPPopupListItem(ContextId, EMIcons.Icons().GetRefreshIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Refresh), null, (o) => {
						ActionInvoked(RefreshAction);
						return true;
					}));
				}

				if (_showChangeTheme)
				{
					cells.Add(new CPPopupListDrillItem(ContextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DashboardThemes), EMIcons.Icons().GetThemeIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Theme), null, (o) =>
					{
						ActionInvoked(ThemeAction, o as CPPopupListViewCellBase);
						return false;
					}));
				}

				// Paste is active only while the internal clipboard holds a copied widget.
				// Otherwise a disabled Paste entry keeps the menu layout the same.
				if (InternalClipboard.Instance.GetValue(InternalClipboard.COPIED_WIDGET) != null)
				{
					cells.Add(new CPPopupListItem(ContextId, EMIcons.Icons().GetCopyIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Paste), null, (o) => {
						ActionInvoked(PasteWidgetAction);
						return true;
					}));
				}
				else
				{
					cells.Add(new DisabledPopupListItem(ContextId, EMIcons.Icons().GetCopyIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Paste), null, null));
				}
				// The switch starts from Dashboard.UseAutoLayout, so Dashboard must be non-null in
				// edit mode.
				cells.Add(new CPPopupSwitchItem(ContextId, Dashboard.UseAutoLayout, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AutoLayout), EMIcons.Icons().GetAutoLayoutIcon(),
					null, (o) =>
					{
						ActionInvoked(AutoLayoutAction);
						return true;
					}));



				// Export appears only if at least one export format is enabled; the submenu then
				// lists only those formats.
				if (_showExportImage || _showExportToExcel || _showExportPowerPoint || _showExportPDF)
				{
					cells.Add(shareExportItem);
				}

                // In edit mode Save As is added directly. The viewer menu goes through the
                // overridable AddSaveActions instead.
                if (_canSaveAs)
				{
                    cells.Add(new CPPopupListItem(ContextId, EMIcons.Icons().GetSaveAsIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SaveAs), null, (o) => {
						ActionInvoked(SaveAsAction);
						return true;
					}));
				}

                // When not embedded, the menu adds Check File Access if the delegate allows it,
                // then a spacer and a Help item. Help opens the editor help list anchored to the
                // edit-mode overflow button.
                if (!SdkUtility.IsEmbedded())
                {
                    if (Delegate.HeaderActionCanBeInvoked(CheckSharedAccessAction))
                    {
                        cells.Add(new CPPopupListItem(ContextId, EMIcons.Icons().GetSharedIcon(),
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CheckFileAccess), null, o =>
                            {
                                ActionInvoked(CheckSharedAccessAction);
                                return true;
                            }));
                    }

                    cells.Add(new CPPopupListItemSpacer(ContextId));

                    cells.Add(new CPPopupListItem(ContextId, EMIcons.Icons().GetHelpIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Help), null, (o) =>
                    {
                        CPPopupManager.ShowList(_overflowButton, _overflowButton, RVUtility.Utility(ContextId).GetDashboardEditorHelpList(), CPPopupPosition.Left, new CPPopupHeader(ContextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.HelpDashboardEditor)));
                        return true;
                    }));
                }
			}
			else
			{
				if (_canEdit)
				{
					// After raising EditAction, the item closes the overflow popup through
					// _popupId and clears the active keyboard element.
					cells.Add(new CPPopupListOpenItem(ContextId, EMIcons.Icons().GetEditIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Edit), null, (o) => {
						ActionInvoked(EditAction);
						CPPopupManager.Manager(ContextId).ClosePopup(_popupId, false);
						CPKeyboardEventManager.Manager(ContextId).GetCurrentFocusManager().SetCurrentActiveElement(null, false);
						return false;
					}));

					cells.Add(new CPPopupListItemSpacer(ContextId));
				}

				if (_showRefresh)
				{
					cells.Add(new CPPopupListItem(ContextId, EMIcons.Icons().GetRefreshIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Refresh), null, (o) => {
						ActionInvoked(RefreshAction);
						return true;
					}));
				}

				if (_showExportImage || _showExportToExcel || _showExportPowerPoint || _showExportPDF)
				{
					cells.Add(shareExportItem);
				}

				AddSaveActions(menuButton, cells);

				AddActionsAfterSave(cells, IsEditing);
			}

			// The "dashboard" context string and the editing flag let the delegate tailor or
			// replace the menu.
			cells = Delegate.MenuOpening(ContextId, null, cells, "dashboard", IsEditing);

			_popupId = CPPopupManager.ShowList(menuButton, menuButton, cells);
		}

        /// <summary>
        /// Viewer-mode hook. By default it adds Save As when _canSaveAs is set.
        /// </summary>
        protected virtual void AddSaveActions(CPViewBase btn, CPList items)
        {
            if (_canSaveAs)
            {
                items.Add(new CPPopupListItem(ContextId, EMIcons.Icons().GetSaveAsIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SaveAs), null, (o) => {
                    ActionInvoked(SaveAsAction);
                    return true;
                }));
            }
        }

		protected virtual void AddActionsAfterSave(CPList items, bool isInEditMode)
		{
			//can be overridden by subclass to perform additional action. This will be invoked when run mode or dashboard edit is displayed.
		}

		/// <summary>
		/// Read only when a menu is built; no relayout.
		/// </summary>
		public void SetCanSaveAs(bool v)
		{
			_canSaveAs = v;
		}

		/// <summary>
		/// Formats are listed in a fixed order: image, PowerPoint, PDF, Excel, and then the
		/// dashboard file when not embedded. The list is shown to the top-left of the Export cell,
		/// and its id is kept for closing.
		/// </summary>
		void ShowExportOptions(CPPopupListViewCellBase cell)
		{
			CPList subitems = new CPList();

            if (_showExportImage)
            {
                var exportImageItem = new CPPopupListItem(ContextId, EMContentIcons.Icons().GetImageIcon(),
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ImageExport), null, GetExportImageObjectBlock(cell));

                subitems.Add(exportImageItem);
            }

            if (_showExportPowerPoint)
			{
                var pptItem = new CPPopupListItem(ContextId, EMContentIcons.Icons().GetPowerPointIcon(),
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PowerPointExport), null,
                    GetExportObjectBlock(cell, ExportDashboardPowerPointAction));

                subitems.Add(pptItem);
			}

            if (_showExportPDF)
            {
                var pdfItem = new CPPopupListItem(ContextId, EMContentIcons.Icons().GetPdfIcon(),
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PDFExport), null,
                    GetExportObjectBlock(cell, ExportDashboardPDFAction));

                subitems.Add(pdfItem);
            }

            if (_showExportToExcel)
            {
                var excelItem = new CPPopupListItem(ContextId, EMDataSourceIcons.Icons().GetExcelIcon(),
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExcelExport), null,
                    GetExportObjectBlock(cell, ExportDashboardExcelAction));

                subitems.Add(excelItem);
            }

            if (!SdkUtility.IsEmbedded())
            {
                var dashboardItem = new CPPopupListItem(ContextId, EMIcons.Icons().GetVisualizationsIcon(),
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Dashboard), null,
                    GetExportObjectBlock(cell, ExportDashboardAction));

                subitems.Add(dashboardItem);
            }

            _exportPopupId = CPPopupManager.ShowList(cell, cell, subitems, CPPopupPosition.TopLeft);
		}

        /// <summary>
        /// Closes both the export submenu and the overflow menu before the action is dispatched.
        /// </summary>
        CancellableObjectBlock GetExportImageObjectBlock(CPPopupListViewCellBase cell)
        {
            return o =>
            {
                CPPopupManager.Manager(ContextId).ClosePopup(_exportPopupId, false);
                CPPopupManager.Manager(ContextId).ClosePopup(_popupId, false);

                //Called from child popup cell; need to execute on main thread to prevent cross threading exceptions
                NativeThreadUtility.ExecuteOnMainThread(() => ActionInvoked(ExportImageAction));

                return false;
            };
        }

        /// <summary>
        /// Closes the popup that contains the pressed cell, with animation, and then dispatches the
        /// export action.
        /// </summary>
        CancellableObjectBlock GetExportObjectBlock(CPPopupListViewCellBase cell, string action)
        {
            return o =>
            {
                bool animated = true;
                CPPopupManager.Manager(ContextId).ClosePopup(cell.Popup.PopupId, animated);
                ActionInvoked(action);
                return true;
            };
        }

        /// <summary>
        /// Sends the new title with Dashboard.DescriptionText, so only the title changes.
        /// </summary>
        void EditDashboardTitle(string newTitle)
		{
			if (Delegate != null)
			{
				Delegate.HeaderTitleChanged(newTitle, Dashboard.DescriptionText);
			}
		}

		void EditDashboardTitleAndDescription(IDashboardDocument d)
		{
			if (Delegate != null)
			{
				Delegate.HeaderTitleChanged(d.Title, d.DescriptionText);
			}
		}

		/// <summary>
		/// Each flag maps directly onto enabling or disabling its button; nothing is relaid out.
		/// </summary>
		public void UpdateUndoRedoButtons(bool canUndo, bool canRedo)
		{
			if(canUndo)
			{
				_undoButton.Enable();
			}
			else{
				_undoButton.Disable();
			}

			if (canRedo)
			{
				_redoButton.Enable();
			}
			else
			{
				_redoButton.Disable();
			}
		}

		/// <summary>
		/// Like the other SetShow and SetCan flag setters, this only affects menus built
		/// afterwards.
		/// </summary>
		public void SetCanEdit(bool canEdit)
		{
			_canEdit = canEdit;
		}

        public void SetShowRefresh(bool showRefresh)
        {
            _showRefresh = showRefresh;
        }

        public void SetShowInteractions(bool showInteractions)
        {
            _showInteractions = showInteractions;
        }

        public void SetShowChangeTheme(bool showChangeTheme)
        {
            _showChangeTheme = showChangeTheme;
        }

		public void SetShowExportImage(bool showExportImage)
		{
			_showExportImage = showExportImage;
		}

        public void SetShowExportToExcel(bool showExport)
        {
            _showExportToExcel = showExport;
        }

        public void SetShowExportToPowerPoint(bool showExport)
        {
            _showExportPowerPoint = showExport;
        }

        public void SetShowExportToPDF(bool showExport)
        {
            _showExportPDF = showExport;
        }

		/// <summary>
		/// Also hides or shows the viewer overflow button at once. The viewer panel width is only
		/// recalculated at the next layout.
		/// </summary>
		public void SetShowMenu(bool showMenu)
		{
			_showMenu = showMenu;
			_overflowButtonViewerOnly.IsHidden = !showMenu;
		}

		/// <summary>
		/// These IsHidden values are overwritten by LayoutAddButton, which also checks the screen
		/// size.
		/// </summary>
		public void SetCanAdd(bool canAdd)
		{
			_canAdd = canAdd;
			_addButton.IsHidden = !canAdd;
            _addSplitButton.IsHidden = !canAdd;
		}

		/// <summary>
		/// Updates the label, the text box and both description controls. A non-blank description
		/// shows the description view when not editing; a blank one leaves its visibility unchanged
		/// here.
		/// </summary>
		public void SetTitle(string title, string description, bool editableDescription)
		{
			_titleLabel.SetText(title);
			_titleTextBox.SetText(title);
			_descriptionTextBox.SetText(description);
			_descriptionView.SetText(description);
			if (!NativeStringUtility.IsNullOrWhiteSpace(description) && !_isEditing)
			{
				_descriptionView.IsHidden = false;
			}

			// When the description is editable, the title control gets a new dashboard document
			// carrying this title and Dashboard.DescriptionText, not the description argument.
			if (editableDescription)
			{
				IDashboardDocument d = RVUtility.Utility(ContextId).CreateNewDashboard();
				d.Title = title;
				d.DescriptionText = Dashboard.DescriptionText;
				_title.Dashboard = d;
			}
			else
			{
				_title.Dashboard = null;
			}

			UpdateHeaderButtons();
		}

		public bool IsEditing
		{
			get
			{
				return _isEditing;
			}
		}

		/// <summary>
		/// Returns early if the state is unchanged. Both panels are unhidden before the animation
		/// so that the relayout can fade one in and the other out.
		/// </summary>
		public void SetIsEditing(bool isEditing)
		{
			if (isEditing == _isEditing)
			{
				return;
			}

			_isEditing = isEditing;

			if (_canEdit)
			{
				_titleLabel.IsHidden = _isEditing;
				_titleTextBox.IsHidden = !_isEditing;
				// Editable case: the text box shows only while editing with descriptions enabled.
				// The read-only view shows only when not editing, descriptions are enabled and the
				// text is not blank.
				_descriptionTextBox.IsHidden = !IsEditing || !Delegate.ShowDescription();

				var isHidden = IsEditing || !Delegate.ShowDescription() || NativeStringUtility.IsNullOrWhiteSpace(_descriptionTextBox.GetText());
				_descriptionView.IsHidden = isHidden;
			}
			else
			{
				// Read-only dashboards always show the label. Both description controls follow
				// ShowDescription alone.
				_titleLabel.IsHidden = false;
				_titleTextBox.IsHidden = true;

				var isHidden = !Delegate.ShowDescription();
				_descriptionTextBox.IsHidden = isHidden;
				_descriptionView.IsHidden = isHidden;
			}
			_editButtonPanel.IsHidden = false;
            _viewerButtonPanel.IsHidden = false;
			
			// Relaying out inside Animate animates the changes in position and opacity. The
			// completion handler then hides the panel that is now inactive.
			Animate(CurrentTheme.AnimationDuration, () => {
				UpdateHeaderButtons();
			}, (o) => {
				EditAnimiationComplete();
			});
		}

		/// <summary>
		/// Setting this relays out at once; in edit mode it decides which buttons appear.
		/// </summary>
		public bool IsEmptyState
		{
			get
			{
				return _isEmptyState;
			}
			set
			{
				_isEmptyState = value;
				UpdateHeaderButtons();
			}
		}

		/// <summary>
		/// Runs after the edit-mode animation; it is what actually hides the panel for the other
		/// mode.
		/// </summary>
		void EditAnimiationComplete()
		{
			_editButtonPanel.IsHidden = !_isEditing;
            _viewerButtonPanel.IsHidden = _isEditing;
		}

		/// <summary>
		/// Does nothing until the view has a positive width and height, so state changes made
		/// before the first layout are applied by the first SizeChanged.
		/// </summary>
		public void UpdateHeaderButtons()
		{
			if(CurrentHeight > 0 && CurrentWidth > 0)
			{
				SizeChanged(CurrentWidth, CurrentHeight);
			}
		}

		protected CPIconButton CreateButton(string action, PathIcon icon)
		{
			return CreateButton(action, icon, CPIconButtonStyle.Primary);
		}
		/// <summary>
		/// Each button's accessibility name is built from the action, for example
		/// "button_DashboardEditor_undo", and its click raises that action.
		/// </summary>
		protected CPIconButton CreateButton(string action, PathIcon icon, CPIconButtonStyle style){
			CPIconButton btn = new CPIconButton(ContextId, CPTheme.ButtonGuideStyleMedium, style);
		    UIUtility.SetAccessibilityName(btn, ("button_DashboardEditor_" + action));
			btn.SetIcon(icon);
			btn.AddClickHandler((x, y) => {
				ActionInvoked(action);
			});

			return btn;
		}

		/// <summary>
		/// hide=true hides every toolbar button. hide=false restores them, but when embedded the
		/// close, add and certification buttons stay hidden. Either way the viewer overflow
		/// button's visibility then follows _showMenu.
		/// </summary>
		public void StripToolsForExport(bool hide)
		{
			_linkBackButton.IsHidden = hide;

			_undoButton.IsHidden = hide;
			_redoButton.IsHidden = hide;
			_overflowButton.IsHidden = hide;
			_closeButton.IsHidden = hide;
			_doneButton.IsHidden = hide;
			_pasteButton.IsHidden = hide;

			// When restoring outside embedded mode, both add buttons are unhidden here.
			// LayoutAddButton then keeps only the one that suits the screen size and _canAdd.
			if (!hide && !SdkUtility.IsEmbedded())
			{
				_closeButtonViewerOnly.IsHidden = false;

				_addButton.IsHidden = false;
                _addSplitButton.IsHidden = false;

				UpdateCertificationButtonsVisibility();
			}
			else
			{
                _closeButtonViewerOnly.IsHidden = true;
                _closeButton.IsHidden = true;

                _addButton.IsHidden = true;
                _addSplitButton.IsHidden = true;
                _certificationButton.IsHidden = true;
                _certificationButtonViewerOnly.IsHidden = true;
            }

            if (!hide)
            {
                _overflowButtonViewerOnly.IsHidden = !_showMenu;
            }

			UpdateHeaderButtons();
		}

		/// <summary>
		/// Subclass hook for showing certification buttons when tools are restored; empty by
		/// default.
		/// </summary>
		protected virtual void UpdateCertificationButtonsVisibility()
		{
		}

		/// <summary>
		/// Shows only one add control. On small layouts the icon button is placed like any other
		/// edit button. On wide layouts the split button is shifted left, so that its right edge
		/// sits where an icon button placed at x would end. For example, width 120, icon size 32,
		/// split padding 8 gives an offset of 96; at x=200 the left edge is 104 and the returned
		/// advance is 136 plus the toolbar padding. It returns 0 when the split button is hidden.
		/// </summary>
		double LayoutAddButton(double x, int editOpacity)
		{
			_addButton.IsHidden = (!_isSmallScreen || !_canAdd);
            _addSplitButton.IsHidden = (_isSmallScreen || !_canAdd);
            
			if (_isSmallScreen)
			{
				return LayoutButtonForEdit(_addButton, x, editOpacity);
			}
			else
			{
                if (!_addSplitButton.IsHidden)
                {
                    double addSplitButtonHeight = _addSplitButton.GetCalculatedHeight();
                    double addSplitButtonWidth = _addSplitButton.GetCalculatedWidth();
                    double secondaryButtonOffset = addSplitButtonWidth - _addButton.SizingGuide.Size + _splitPadding;
                    _editButtonPanel.MeasureView(_addSplitButton, x - secondaryButtonOffset, (_toolbarHeight - addSplitButtonHeight) / 2, addSplitButtonWidth, addSplitButtonHeight, editOpacity);
                    return addSplitButtonWidth + _splitPadding*2 + _toolbarPadding;
                }
			}
			return 0;
		}

        /// <summary>
        /// Places a square of _iconSize at x, vertically centered in the toolbar row. It returns
        /// the advance, which is the sizing-guide size plus padding, or 0 if the button is hidden
        /// so the following buttons close the gap.
        /// </summary>
        double LayoutButtonForEdit(CPIconButton button, double x, int editOpacity)
        {
            if (!button.IsHidden)
            {
                double size = _iconSize;
                _editButtonPanel.MeasureView(button, x, _toolbarHeight / 2 - size / 2, size, size, editOpacity);
                return button.SizingGuide.Size + _toolbarPadding;
            }
            return 0d;
        }

        /// <summary>
        /// Same as LayoutButtonForEdit, but the button is positioned within the viewer panel.
        /// </summary>
        double LayoutButtonForView(CPIconButton button, double x, int editOpacity)
        {
            if (!button.IsHidden)
            {
                double size = _iconSize;
                _viewerButtonPanel.MeasureView(button, x, _toolbarHeight / 2 - size / 2, size, size, editOpacity);
                return button.SizingGuide.Size + _toolbarPadding;
            }
            return 0d;
        }

        /// <summary>
        /// Computes the header height and, only when render is true, positions the panels and
        /// title. The result is at least _toolbarHeight.
        /// </summary>
        public virtual double LayoutViews(double w, double h, bool render)
        {
            _isSmallScreen = (w <= SmallSizeLimit);

            var buttonSize = CurrentTheme.MediumHitSize;
            _toolbarPadding = CurrentTheme.Padding3;
            _iconSize = CurrentTheme.SmallHitSize;
            int editOpacity = IsEditing ? 1 : 0;
            int viewOpacity = IsEditing ? 0 : 1;
            double contentOffset = buttonSize + _toolbarPadding;

            // On wide layouts the edit panel width reserves buttonCount-1 icon slots plus the
            // split button and its paddings. For example, size 40, padding 3, split width 120 and
            // split padding 8 give 43*5+120+16+6 = 357. Small layouts use the full width.
            int buttonCount = 6;

            double editWidth = w;
            if(!_isSmallScreen)
            {
				_addSplitButton.CalculateSizeToFit();
                _splitPadding = CurrentTheme.ToolbarButtonSpacing;
                editWidth = (buttonSize + _toolbarPadding) * (buttonCount - 1) + _addSplitButton.GetCalculatedWidth() + _splitPadding*2 + _toolbarPadding*2;
            }
            
            //make edit buttons
            if (render)
            {
                // Edit buttons fill the panel from right to left: each goes at editWidth minus the
                // running contentOffset, which starts one button slot from the right edge.
                if (IsEditing)
                {
                    MeasureView(_editButtonPanel, w - editWidth, 0, editWidth, _toolbarHeight, editOpacity);

                    _doneButton.IsHidden = IsEmptyState;
                    _overflowButton.IsHidden = IsEmptyState;
                    _redoButton.IsHidden = IsEmptyState;
                    _undoButton.IsHidden = IsEmptyState;

                    // The empty state hides done, overflow, undo and redo. It shows close when not
                    // embedded, paste only while a widget is copied, and the add control.
                    if (IsEmptyState)
                    {
                        // if widget is copied allow paste
                        _pasteButton.IsHidden = false;
                        if (!SdkUtility.IsEmbedded())
                        {
                            _closeButton.IsHidden = false;
                            contentOffset += LayoutButtonForEdit(_closeButton, editWidth - contentOffset, editOpacity);
                        }
                        else
                        {
                            _closeButton.IsHidden = true;
                        }
                        if (InternalClipboard.Instance.GetValue(InternalClipboard.COPIED_WIDGET) != null)
                        {
                            _pasteButton.IsHidden = false;
                            contentOffset += LayoutButtonForEdit(_pasteButton, editWidth - contentOffset, editOpacity);
                        }

                        contentOffset += LayoutAddButton(editWidth - contentOffset, editOpacity);
                    }
                    else
                    {
                        contentOffset += LayoutButtonForEdit(_doneButton, editWidth - contentOffset, editOpacity);
                        contentOffset += LayoutButtonForEdit(_closeButton, editWidth - contentOffset, editOpacity);
                        contentOffset += LayoutButtonForEdit(_overflowButton, editWidth - contentOffset, editOpacity);
                        contentOffset += LayoutButtonForEdit(_certificationButton, editWidth - contentOffset, editOpacity);
                        
                        contentOffset += LayoutAddButton(editWidth - contentOffset, editOpacity);

                        // On small layouts undo and redo sit at the panel's left edge and do not
                        // add to contentOffset. On wide layouts they continue the right-to-left
                        // row after the add control.
                        if (_isSmallScreen)
                        {
                            var undoOffset = LayoutButtonForEdit(_undoButton, CurrentTheme.ToolbarButtonSpacing, editOpacity);
                            LayoutButtonForEdit(_redoButton, CurrentTheme.ToolbarButtonSpacing + undoOffset, editOpacity);
                        }
                        else
                        {
                            contentOffset += LayoutButtonForEdit(_redoButton, editWidth - contentOffset, editOpacity);
                            LayoutButtonForEdit(_undoButton, editWidth - contentOffset, editOpacity);
                        }

                        if (!_pasteButton.IsHidden)
                        {
                            _pasteButton.IsHidden = true;
                        }
                    }
                }
                else
                {
                    // Outside edit mode the edit panel is moved out of view at zero opacity: above
                    // the header on small layouts, past the right edge on wide ones.
                    if (_isSmallScreen)
                    {
                        MeasureView(_editButtonPanel, 0, -buttonSize, CurrentWidth, buttonSize, viewOpacity);
                    }
                    else
                    {
                        MeasureView(_editButtonPanel, w, 0, editWidth, buttonSize, viewOpacity);
                    }
                }
            }

            double viewOffset;
            // A small layout in edit mode gives the first row to the edit panel, so the title
            // starts one toolbar height lower.
            if (_isSmallScreen && _isEditing)
            {
                viewOffset = _toolbarHeight;
            }
            else
            {
                viewOffset = 0;
            }

            //Viewer only buttons
            var numViewOnlyButtonsVisible = 0;
            numViewOnlyButtonsVisible += _overflowButtonViewerOnly.IsHidden ? 0 : 1;
            numViewOnlyButtonsVisible += _closeButtonViewerOnly.IsHidden ? 0 : 1;
            numViewOnlyButtonsVisible += _certificationButtonViewerOnly.IsHidden ? 0 : 1;
            // Visible viewer buttons times the button size, plus padding between neighbours. Two
            // buttons of 40 with padding 3 give 83.
            double viewWidth = (buttonSize * numViewOnlyButtonsVisible) + ((numViewOnlyButtonsVisible - 1) * _toolbarPadding);

            if (render)
            {
                // On wide layouts in edit mode the viewer panel is pushed past the right edge
                // while it fades out.
                if (!_isSmallScreen && IsEditing)
                {
                    MeasureView(_viewerButtonPanel, (w + editWidth + viewWidth), 0, viewWidth, _toolbarHeight, viewOpacity);
                }
                else
                {
                    MeasureView(_viewerButtonPanel, w - viewWidth, 0, viewWidth, _toolbarHeight, viewOpacity);
                }
            }

            // Viewer buttons are placed left to right in the order certification, overflow, close,
            // and hidden ones are skipped.
            double viewOnlyXOffset = 0;
            viewOnlyXOffset += LayoutButtonForView(_certificationButtonViewerOnly, viewOnlyXOffset, viewOpacity);
            viewOnlyXOffset += LayoutButtonForView(_overflowButtonViewerOnly, viewOnlyXOffset, viewOpacity);
            LayoutButtonForView(_closeButtonViewerOnly, viewOnlyXOffset, viewOpacity);

            //show back button
            var pad = CurrentTheme.Padding10;
            double xOffset = 0;
            double labelLeftEdgePadding = 0;
            // With the back button shown, the title starts after it. Without it, the label gets
            // its own left padding instead.
            if (showingLinkedBack)
            {
                xOffset = pad;
                var h_ = CurrentTheme.SmallHitSize;
                MeasureView(_linkBackButton, xOffset, viewOffset + (_toolbarHeight - h_) / 2, h_, h_);
                xOffset += h_;
            }
            else
            {
                xOffset = CurrentTheme.Padding3;
                labelLeftEdgePadding = pad;
            }

            // Space reserved on the right for whichever panel is active.
            var opacityOffset = IsEditing ? contentOffset : viewWidth; //factor in buttons that are showing based on mode

            //get title width
            double contentWidth = _isSmallScreen && IsEditing ? w - xOffset : w - opacityOffset - xOffset;

			var size = _title.CalculateSize(contentWidth);
            // Centers content of the measured title height within the toolbar row.
            viewOffset += (_toolbarHeight - size) / 2;
            double width;
			var titleTextBoxHeight = _titleTextBox.GetCalculatedHeight();
            // While editing an editable dashboard the text box takes the full content width.
            // Otherwise the label is fitted to its text and capped at the content width.
            if (IsEditing &&  _canEdit)
            {
                width = contentWidth;
                if (render)
                {
                    MeasureView(_titleTextBox, xOffset, viewOffset, contentWidth, _titleTextBox.GetCalculatedHeight(), 1);
                }
				titleTextBoxHeight += CurrentTheme.Padding3;
			}
            else
            {
                _titleLabel.CalculateSizeToFit();
                titleTextBoxHeight = _titleLabel.GetCalculatedHeight() + CurrentTheme.Padding3;
                width = Math.Min(contentWidth, _titleLabel.GetCalculatedWidth());
                if (render)
                {
                    MeasureView(_titleLabel, xOffset + labelLeftEdgePadding, viewOffset + CurrentTheme.Padding3, width, titleTextBoxHeight, 1);
                }
            }
            viewOffset += titleTextBoxHeight;

            // Adds the description height, or 0 when no description is shown.
            viewOffset += LayoutSubtitle(xOffset, viewOffset, width, contentWidth, size, render);

			//make sure the toolbar has at least the toolbar height
			if (viewOffset < _toolbarHeight)
			{
				viewOffset = _toolbarHeight;
			}

			return viewOffset;
        }

		/// <summary>
		/// Returns the vertical space the description uses. The text box is given the title height.
		/// The read-only view spans totalWidth from the left edge, and its height is capped at
		/// densified 15 plus Padding3. It returns 0 when descriptions are off or both controls are
		/// hidden.
		/// </summary>
		protected double LayoutSubtitle(double x, double y, double width, double totalWidth, double labelHeight, bool render)
		{
			if (Delegate.ShowDescription())
			{
				var pad = NativeUIUtility.Utility().Densify(6);
				if (!_descriptionTextBox.IsHidden)
				{
					//show text box
					var height = CurrentTheme.Padding3;
					if (render)
					{
						MeasureView(_descriptionTextBox, x, y + height, width, labelHeight);
					}
					return height + labelHeight + (pad);
				}

				if (!_descriptionView.IsHidden)
				{
					var descriptionViewTopMargin = NativeUIUtility.Utility().Densify(8);
					double descriptionViewY = y + descriptionViewTopMargin;
					double descriptionX = 0;
					_descriptionView.CalculateSizeToFit(totalWidth);
					double descriptionHeight = Math.Min(_descriptionView.GetCalculatedHeight(), NativeUIUtility.Utility().Densify(15)) + CurrentTheme.Padding3;
					if (render)
					{
						MeasureView(_descriptionView, descriptionX, descriptionViewY, totalWidth, descriptionHeight);
					}

					return descriptionHeight + descriptionViewTopMargin + (pad);
				}
			}
			return 0;
		}

        /// <summary>
        /// Every size change runs a full rendering layout, which is also the path
        /// UpdateHeaderButtons uses.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            LayoutViews(w, h, true);
        } 

        /// <summary>
        /// Sets whether both button panels can take keyboard focus.
        /// </summary>
        public void EditButtonFocus(bool shouldGetFocus) {
            _editButtonPanel.IsFocusable = shouldGetFocus;
            _viewerButtonPanel.IsFocusable = shouldGetFocus;
        }

		/// <summary>
		/// Stops the tooltip timer so that its callback does not run against an unloaded view.
		/// </summary>
		public override void Unload()
		{
			base.Unload();

			if(_tooltipTimer != null)
			{
				_tooltipTimer.Stop();
				_tooltipTimer = null;
			}
		}
	}
}
