using System;
namespace Infragistics
{
	/// <summary>
	/// View for the top header in the dashboard
	/// </summary>
	public class SimpleDashboardHeaderView : BaseDashboardHeaderView
	{
		private DashboardEditableTitle _title;

		/// <summary>
		/// Provides the title text box.
		/// </summary>
		protected CPGridViewItemTextBoxCell _titleTextBox;

		/// <summary>
		/// Provides the toolbar height.
		/// </summary>
		protected double _toolbarHeight;

		private bool _isSmallScreen;
		private bool _canEdit;
		private bool _showExportImage;
		private bool _showMenu;
		private bool _canAdd;
		private bool _canAddExternal;
		private bool _canSaveAs;
		private bool _showRefresh;
		private bool _showChangeTheme;
		private bool _showExportToExcel;
		private bool _showInteractions;
		private bool _showExportPowerPoint;
		private bool _showExportPDF;
		private bool _showExportDashboard;

		/// <summary>
		/// Defines the undo item action.
		/// </summary>
		public static string UndoItemAction = "undo";

		/// <summary>
		/// Defines the redo item action.
		/// </summary>
		public static string RedoItemAction = "redo";

		/// <summary>
		/// Defines the toggle edit action.
		/// </summary>
		public static string ToggleEditAction = "toggleEdit";

		/// <summary>
		/// Defines the autolayout action.
		/// </summary>
		public static string AutoLayoutAction = "autoLayout";

		/// <summary>
		/// Defines the save as action.
		/// </summary>
		public static string SaveAsAction = "saveAs";

		/// <summary>
		/// Defines the done action.
		/// </summary>
		public static string DoneAction = "done";

		/// <summary>
		/// Defines the add widget action.
		/// </summary>
		public static string AddWidgetAction = "addWidget";

		/// <summary>
		/// Defines the external add widget action.
		/// </summary>
		public static string AddExternalWidgetAction = "addExternalWidget";

		/// <summary>
		/// Defines the add text box action.
		/// </summary>
		public static string AddTextBoxAction = "addTextBox";

		/// <summary>
		/// Defines the overflow action.
		/// </summary>
		public static string OverflowAction = "overflow";

		/// <summary>
		/// Defines the overflow in edit mode action.
		/// </summary>
		public static string OverflowEditModeAction = "overflowEditMode";

		/// <summary>
		/// Defines the refresh action.
		/// </summary>
		public static string RefreshAction = "refresh";

		/// <summary>
		/// Defines the paste widget action.
		/// </summary>
		public static string PasteWidgetAction = "pasteWidget";

		/// <summary>
		/// Defines the export image action.
		/// </summary>
		public static string ExportImageAction = "exportImage";

		/// <summary>
		/// Defines the export dashboard action.
		/// </summary>
		public static string ExportDashboardAction = "exportDashboard";

		/// <summary>
		/// Defines the export dashboard excel action.
		/// </summary>
		public static string ExportDashboardExcelAction = "exportDashboardExcel";

		/// <summary>
		/// Defines the export dashboard powerpoint action.
		/// </summary>
		public static string ExportDashboardPowerPointAction = "exportDashboardPowerPoint";

		/// <summary>
		/// Defines the export dashboard PDF action.
		/// </summary>
		public static string ExportDashboardPDFAction = "exportDashboardPDF";

		private static string AddAction = "add";

		private string _popupId;
		private string _exportPopupId;
		private double _iconSize;
		private double _splitPadding;
		private double _toolbarPadding;

		private double _calcForWidth;
		private double _calcHeight;

		private CPTimer _tooltipTimer;

		private CPIconButton _undoButton;
		private CPIconButton _redoButton;
		private CPIconButton _addButton;
		private CPIconButton _overflowButton;
		private CPIconButton _closeButton;
		private CPIconButton _doneButton;
		private CPIconButton _pasteButton;
		private CPIconButton _overflowButtonViewerOnly;
		private CPIconButton _editButton;
		private CPIconButton _refreshButton;

		private CPViewBase _editButtonSeparatorView;
		private CPViewBase _closeButtonSeparatorView;

		private CPIconLabelSplitButton _addSplitButton;

		private CPHorizontalElementsContainer _editButtonPanel;

		/// <summary>
		/// Provides the viewer button panel.
		/// </summary>
		protected CPHorizontalElementsContainer _viewerButtonPanel;

		private CPViewBase _splitButtonSecondaryView;

		/// <summary>
		/// Constructor.
		/// </summary>
		public SimpleDashboardHeaderView(string contextId) : base(contextId)
		{
			// The toolbar row height is fixed at construction from the theme's large hit size.
			_toolbarHeight = CurrentTheme.LargeHitSize;
		}

		[WeakAttribute]
		private SimpleDashboardHeaderDelegate _delegate;
		/// <summary>
		/// Delegate for the view
		/// </summary>
		public SimpleDashboardHeaderDelegate Delegate
		{
			get
			{
				return _delegate;
			}
			set
			{
				_delegate = value;
			}
		}

		/// <summary>
		/// Shows the overflow tooltip.
		/// </summary>
		/// <param name="text">The text.</param>
		/// <param name="length">The length.</param>
		public void ShowOverflowTooltip(string text, int length)
		{
			_overflowButton.SetTooltip(text, null);
			_overflowButton.ShowTooltip();

			if (_tooltipTimer == null)
			{
				_tooltipTimer = new CPTimer(ContextId);
			}

			_tooltipTimer.StartAndFireOnce(length, () =>
			{
				// The timer may fire after Unload. The callback only touches _overflowButton,
				// which is never cleared.
				if (this == null)
				{
					return;
				}
				_overflowButton.SetTooltip(null, null);
				_overflowButton.HideTooltip();
			});
		}

		/// <summary>
		/// Unload and release resources
		/// </summary>
		public override void Unload()
		{
			base.Unload();
			if (_tooltipTimer != null)
			{
				// Stopping the timer keeps a pending hide from running against an unloaded view.
				_tooltipTimer.Stop();
				_tooltipTimer = null;
			}
		}

		public CPIconButton GetOverflowButton()
		{
			return _overflowButton;
		}

		/// <summary>
		/// Set whether or not the edit button panel should accept focus.
		/// </summary>
		/// <param name="shouldGetFocus"></param>
		public void EditButtonFocus(bool shouldGetFocus)
		{
			_editButtonPanel.IsFocusable = shouldGetFocus;
			_viewerButtonPanel.IsFocusable = shouldGetFocus;
		}

		/// <summary>
		/// Load the subviews
		/// </summary>
		protected override void LoadSubviews()
		{
			base.LoadSubviews();

			_title = new DashboardEditableTitle(ContextId, "", "",
				(o) =>
				{
					EditDashboardTitleAndDescription((IDashboardDocument) o);
				},
				(o) =>
				{
					EditDashboardTitle((String) o);
				},
				EMIcons.Icons().GetEditIcon(), null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Done),
				NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Cancel), EMIcons.Icons().GetDoneColorlessIcon());
			_title.SetFont((float) CurrentTheme.FontSizeH2_5, CurrentTheme.BoldFont);
            _title.IgnoreDisabledOpacity = true;
			_title.CanEdit(false);

			AddSubview(_title);

			_titleTextBox = new CPGridViewItemTextBoxCell(ContextId, CPTheme.ItemGuideStyleLarge, "titleTextBox");
			_titleTextBox.Disable();
            _titleTextBox.IgnoreDisabledOpacity = true;
            _titleTextBox.TextView.Enable();
			_titleTextBox.CustomLeftEdgePadding = CurrentTheme.Padding15;
			_titleTextBox.Font = CurrentTheme.BoldFont;
			_titleTextBox.OverrideFontSize = (float) CurrentTheme.FontSizeH2_5;
			_titleTextBox.RegisterLostFocus(() => {
				TitleUpdated();
			});
			AddSubview(_titleTextBox);

			_viewerButtonPanel = new CPHorizontalElementsContainer(ContextId);
            _viewerButtonPanel.SetAccessibilityName("viewerButtonPanel");
			AddSubview(_viewerButtonPanel);

			LoadViewerButtons();

			_editButtonPanel = new CPHorizontalElementsContainer(ContextId);
			_editButtonPanel.IsHidden = true;
            _editButtonPanel.SetAccessibilityName("editButtonPanel");
			AddSubview(_editButtonPanel);

			_undoButton = CreateButton(UndoItemAction, EMIcons.Icons().GetUndoIcon());
			_undoButton.Disable();
			_editButtonPanel.AddSubview(_undoButton);

			_redoButton = CreateButton(RedoItemAction, EMIcons.Icons().GetRedoIcon());
			_redoButton.Disable();
			_editButtonPanel.AddSubview(_redoButton);

			_addSplitButton = new CPIconLabelSplitButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.Accent);
			_addSplitButton.SetIcon(EMIcons.Icons().GetNewVisualizationIcon());
			_addSplitButton.AddMainActionHandler((o) =>
			{
				ActionInvoked(AddWidgetAction);
			});
			_addSplitButton.AddSecondaryActionHandler((o) =>
			{
				AddSplitButtonSecondaryActionClicked((CPViewBase) o);
			});
			_addSplitButton.SetText(null);
			_editButtonPanel.AddSubview(_addSplitButton);

			_addButton = CreateButton(AddAction, EMIcons.Icons().GetPlusIcon(), CPIconButtonStyle.OutlineEmpty);
			_editButtonPanel.AddSubview(_addButton);

			_overflowButton = CreateButton(OverflowEditModeAction, EMIcons.Icons().GetOverflowIcon());
			_editButtonPanel.AddSubview(_overflowButton);

			_doneButton = CreateButton(DoneAction, EMIcons.Icons().GetTickIcon());
			_editButtonPanel.AddSubview(_doneButton);

			_closeButton = CreateButton(ToggleEditAction, EMIcons.Icons().GetCloseIcon());
			_editButtonPanel.AddSubview(_closeButton);

			_closeButtonSeparatorView = CreateToolbarSeparatorView();
			_editButtonPanel.AddSubview(_closeButtonSeparatorView);

			_pasteButton = CreateButton(PasteWidgetAction, EMIcons.Icons().GetCopyIcon());
			_editButtonPanel.AddSubview(_pasteButton);
		}

		/// <summary>
		/// Create the view and refresh buttons
		/// </summary>
		protected virtual void LoadViewerButtons()
		{
			_overflowButtonViewerOnly = CreateButton(OverflowAction, EMIcons.Icons().GetOverflowIcon());
			_viewerButtonPanel.AddSubview(_overflowButtonViewerOnly);

			_editButton = CreateButton(ToggleEditAction, EMIcons.Icons().GetEditIcon(), CPIconButtonStyle.Accent);
			_editButton.OverrideIconSize = CurrentTheme.TinyIconSize;
			_viewerButtonPanel.AddSubview(_editButton);

			_refreshButton = CreateButton(RefreshAction, EMIcons.Icons().GetRefreshIcon());
			_viewerButtonPanel.AddSubview(_refreshButton);

			_editButtonSeparatorView = CreateToolbarSeparatorView();
			_viewerButtonPanel.AddSubview(_editButtonSeparatorView);
		}

		private CPViewBase CreateToolbarSeparatorView()
		{
			CPViewBase view = new CPViewBase(ContextId);
			view.SetBackgroundColor(CurrentTheme.ForegroundColor.Native);
			return view;
		}

		/// <summary>
		/// Threshold for showing small screen options
		/// </summary>
		public double SmallSizeLimit
		{
			// This is 500 in density-independent units; a width at or below it uses the
			// small-screen layout.
			get { return NativeUIUtility.Utility().Densify(500.0); }
		}

		/// <summary>
		/// Set whether or not the user can edit the dashboard.
		/// </summary>
		/// <param name="canEdit"></param>
		public void SetCanEdit(bool canEdit)
		{
			_canEdit = canEdit;
			_editButton.IsHidden = !canEdit;
		}

		/// <summary>
		/// Set whether or not to show the refresh button.
		/// </summary>
		/// <param name="showRefresh"></param>
		public void SetShowRefresh(bool showRefresh)
		{
			_showRefresh = showRefresh;
			_refreshButton.IsHidden = !showRefresh;
		}

		/// <summary>
		/// Set whether or not to show the interactions button.
		/// </summary>
		/// <param name="showInteractions"></param>
		public void SetShowInteractions(bool showInteractions)
		{
			_showInteractions = showInteractions;
		}

		/// <summary>
		/// Set whether or not to show the "change theme" button.
		/// </summary>
		/// <param name="showChangeTheme"></param>
		public void SetShowChangeTheme(bool showChangeTheme)
		{
			_showChangeTheme = showChangeTheme;
		}

		/// <summary>
		/// Set whether or not to show the export image button.
		/// </summary>
		/// <param name="showExportImage"></param>
		public void SetShowExportImage(bool showExportImage)
		{
			_showExportImage = showExportImage;
		}

		/// <summary>
		/// Set whether or not to show the export to excel button
		/// </summary>
		/// <param name="showExport"></param>
		public void SetShowExportToExcel(bool showExport)
		{
			_showExportToExcel = showExport;
		}

		/// <summary>
		/// Set whether or not to show the export to PowerPoint button
		/// </summary>
		/// <param name="showExport"></param>
		public void SetShowExportToPowerPoint(bool showExport)
		{
			_showExportPowerPoint = showExport;
		}

		/// <summary>
		/// Set whether or not to show the export to PDF button
		/// </summary>
		/// <param name="showExport"></param>
		public void SetShowExportToPDF(bool showExport)
		{
			_showExportPDF = showExport;
		}

		/// <summary>
		/// Set whether or not to show the export to dashboard button
		/// </summary>
		/// <param name="showExport"></param>
		public void SetShowExportToDashboard(bool showExport)
		{
			_showExportDashboard = showExport;
		}

		/// <summary>
		/// Set whether or not to show the menu button.
		/// </summary>
		/// <param name="showMenu"></param>
		public void SetShowMenu(bool showMenu)
		{
			_showMenu = showMenu;

			_overflowButtonViewerOnly.IsHidden = !showMenu;
		}

		/// <summary>
		/// Set whether or not to allow the user to add visualizations and textboxes.
		/// </summary>
		/// <param name="canAdd"></param>
		public void SetCanAdd(bool canAdd)
		{
			_canAdd = canAdd;

			_addButton.IsHidden = !canAdd;
			_addSplitButton.IsHidden = !canAdd;
		}

		/// <summary>
		/// Set whether or not to allow the user to add external widgets.
		/// </summary>
		/// <param name="canAdd"></param>
		public void SetCanAddExternal(bool canAdd)
		{
			_canAddExternal = canAdd;
		}

		/// <summary>
		/// Get the done button.
		/// </summary>
		/// <returns></returns>
		public CPIconButton GetDoneButton()
		{
			return _doneButton;
		}

		/// <summary>
		/// Dashboard changed.
		/// </summary>
		protected override void DashboardChanged()
		{
			base.DashboardChanged();
			SetTitleAndDescription(Dashboard.Title, Dashboard.DescriptionText);
		}

		/// <summary>
		/// Is editing changed.
		/// </summary>
		protected override void IsEditingChanged()
		{
			base.IsEditingChanged();

			// Switching edit mode changes which panels and title views are visible and whether the
			// small-screen toolbar row is added, so the cached height must be recomputed.
			MarkLayoutNeeded();

			_title.IsHidden = _isEditing;
			_titleTextBox.IsHidden = !_isEditing;
			_title.CanEdit(_isEditing);

			// Both panels stay unhidden in either mode; visibility is controlled by the opacity
			// passed to MeasureView in LayoutViews, 1 for the active panel and 0 for the other.
			_editButtonPanel.IsHidden = false;
			_viewerButtonPanel.IsHidden = false;
		}

		/// <summary>
		/// Whether or not description is editable.
		/// </summary>
		/// <returns></returns>
		protected virtual bool IsEditableDescription()
		{
			return false;
		}

		/// <summary>
		/// Refresh the title.
		/// </summary>
		public override void RefreshTitle()
		{
			SetTitleAndDescription(Dashboard.Title, Dashboard.DescriptionText);
		}

		/// <summary>
		/// Set the title and description.
		/// </summary>
		/// <param name="title"></param>
		/// <param name="descriptionText"></param>
		public virtual void SetTitleAndDescription(String title, String descriptionText)
		{
			var showDescription = IsEditableDescription();
			_title.Title = title;
			_title.EditDescription = showDescription;

			if (showDescription)
			{
				var tempDash = RVUtility.Utility(ContextId).CreateNewDashboard();
				tempDash.Title = title;
				tempDash.DescriptionText = descriptionText;
				_title.Dashboard = tempDash;
			}
			else
			{
				_title.Dashboard = null;
			}

			_titleTextBox.SetText(title);

			MarkLayoutNeeded();
			UpdateHeaderButtons();
		}
		void TitleUpdated()
		{
			EditDashboardTitle(_titleTextBox.GetText());
		}

		void EditDashboardTitle(String newTitle)
		{
			if (_delegate != null)
			{
				_delegate.HeaderTitleChanged(newTitle, Dashboard.DescriptionText);
			}
		}

		private void EditDashboardTitleAndDescription(IDashboardDocument d)
		{
			if (_delegate != null)
			{
				_delegate.HeaderTitleChanged(d.Title, d.DescriptionText);
			}
		}
		
		/// <summary>
		/// Called when the user finishes editing the title and description
		/// </summary>
		protected void EditDashboardTitleAndDescription(String newTitle, String newDescription)
		{
			if (_delegate != null)
			{
				_delegate.HeaderTitleChanged(newTitle, newDescription);
			}
		}

		/// <summary>
		/// Called when the selected theme changes.
		/// </summary>
		/// <param name="theme"></param>
		public override void ApplyTheme(DashboardTheme theme)
		{
			base.ApplyTheme(theme);
			_title.SetBackgroundColor(ColorUtility.ConvertToNative(theme.WidgetBackgroundColor));
			_title.SetTextColor(ColorUtility.ConvertToNative(theme.ForegroundColor));
			_titleTextBox.SetBackgroundColor(ColorUtility.ConvertToNative(theme.WidgetBackgroundColor));
			_titleTextBox.SetColor(new CPThemeColorSet(theme.ForegroundColor));
			_overflowButtonViewerOnly.SetColor(ColorUtility.ConvertToNative(theme.ForegroundColor));
			_overflowButtonViewerOnly.SetBackgroundColor(ColorUtility.ConvertToNative(theme.WidgetBackgroundColor));
			_refreshButton.SetColor(ColorUtility.ConvertToNative(theme.ForegroundColor));
			_undoButton.SetColor(ColorUtility.ConvertToNative(theme.ForegroundColor));
			// Calling Disable again reapplies the disabled look over the new theme color, which
			// SetColor would otherwise override.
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
			_doneButton.SetColor(ColorUtility.ConvertToNative(theme.ForegroundColor));
			_doneButton.SetBackgroundColor(ColorUtility.ConvertToNative(theme.WidgetBackgroundColor));
			_closeButton.SetColor(ColorUtility.ConvertToNative(theme.ForegroundColor));
			_pasteButton.SetColor(ColorUtility.ConvertToNative(theme.ForegroundColor));
		}

		private void MarkLayoutNeeded()
		{
			_calcForWidth = -1;
		}

		/// <summary>
		/// Calculates the size given the width.
		/// </summary>
		/// <param name="width">Width to calculate.</param>
		/// <returns>Calculated height.</returns>
		public override double CalculateHeightForWidth(double width)
		{
			// The height is cached per width, so repeated measure passes at the same width skip
			// the layout. MarkLayoutNeeded sets the cached width to -1 so the next call always
			// recomputes, because no real width is -1.
			if (_calcForWidth == width)
			{
				return _calcHeight;
			}

			_calcForWidth = width;
			_calcHeight = LayoutViews(width, 0, false);
			return _calcHeight;
		}

		/// <summary>
		/// Dashboard size changed.
		/// </summary>
		/// <param name="w"></param>
		/// <param name="h"></param>
		public override void SizeChanged(double w, double h)
		{
			LayoutViews(w, h, true);
		}

		/// <summary>
		/// The small-screen plus button and the wide-screen split button are mutually exclusive;
		/// both are hidden when adding is not allowed.
		/// </summary>
		private double LayoutAddButton(double x, int editOpacity)
		{
			// This visibility is recomputed on every render pass, which overrides what SetCanAdd
			// and StripToolsForExport set, except through _canAdd.
			_addButton.IsHidden = !_isSmallScreen || !_canAdd;
			_addSplitButton.IsHidden = _isSmallScreen || !_canAdd;
			if (_isSmallScreen)
			{
				return LayoutButtonForEdit(_addButton, x, editOpacity);
			}
			else if(!_addSplitButton.IsHidden)
			{
				var calcHeight = _addSplitButton.GetCalculatedHeight();
				var calcWidth = _addSplitButton.GetCalculatedWidth();
				// The split button is wider than an icon slot, so it is shifted left by the extra
				// width. That keeps its right edge where a plain button would end.
				var extraSpace = calcWidth - _addButton.SizingGuide.Size + _splitPadding;
				_editButtonPanel.MeasureView(_addSplitButton, x - extraSpace,
								(_toolbarHeight - calcHeight) / 2f, calcWidth, calcHeight, editOpacity);
				return calcWidth + _splitPadding * 2 + _toolbarPadding;
			}
			return 0;
		}

		private double LayoutButtonForEdit(CPIconButton button, double x, int editOpacity)
		{
			if (!button.IsHidden)
			{
				double viewSize = _iconSize;
				_editButtonPanel.MeasureView(button, x, _toolbarHeight / 2 - viewSize / 2, viewSize, viewSize, editOpacity);
				return button.SizingGuide.Size + _toolbarPadding;
			}
			return 0;
		}

		/// <summary>
		/// Layout and size the item depending on whether or not it is hidden
		/// </summary>
		/// <param name="button">The item to layout</param>
		/// <param name="x">Current x offset</param>
		/// <param name="editOpacity">Layer opacity</param>
		/// <returns>Whether or not space only of the button size is being added to x</returns>
		protected double LayoutButtonForView(CPIconButton button, double x, int editOpacity)
		{
			if (!button.IsHidden)
			{
				double viewSize = _iconSize;
				_viewerButtonPanel.MeasureView(button, x, _toolbarHeight / 2 - viewSize / 2, viewSize, viewSize, editOpacity);
				return button.SizingGuide.Size + _toolbarPadding;
			}
			return 0;
		}

		/// <summary>Does the logic for laying out all subviews necessary to render on the screen</summary>
		/// <param name="w">The width of the header control</param>
		/// <param name="h">The height of the header control</param>
		/// <param name="render"></param>
		/// <returns>the height of the header control</returns>
		protected virtual double LayoutViews(double w, double h, bool render)
		{
			// LayoutViews can run before LoadSubviews has created the title, for example through
			// CalculateHeightForWidth or SizeChanged; returning 0 then avoids touching subviews
			// that do not exist yet.
			if (_title == null)
			{
				return 0d;
			}

			_isSmallScreen = w <= SmallSizeLimit;

			double defaultItemSize = CurrentTheme.MediumHitSize;
			_toolbarPadding = CurrentTheme.Padding3;
			_iconSize = CurrentTheme.SmallHitSize;
			// The edit and view opacities are complementary, so exactly one of the two button
			// panels is drawn at a time.
			int editOpacity = _isEditing ? 1 : 0;
			int viewOpacity = _isEditing ? 0 : 1;

			double editAreaWidth = defaultItemSize + _toolbarPadding;

			int numbVisibleToolbarItemsSmallView = 6;

			// On small screens the edit panel spans the full width, because its buttons are placed
			// on their own row.
			double editButtonWidth = w;
			if (!_isSmallScreen)
			{
				_addSplitButton.CalculateSizeToFit();
				_splitPadding = CurrentTheme.Padding3;
				var splitToolbarPadding = CurrentTheme.Padding5;
				// On wide screens the edit panel width fits five icon slots plus the split button
				// and its padding. For example, with item size 40, padding 3, a split button of
				// 100, split padding 3 and split toolbar padding 5: 43 * 5 + 100 + 6 + 6 + 5 =
				// 332.
				editButtonWidth = (defaultItemSize + _toolbarPadding) * (numbVisibleToolbarItemsSmallView - 1) +
				   _addSplitButton.GetCalculatedWidth() + _splitPadding * 2 + _toolbarPadding * 2 + splitToolbarPadding;
			}
			if (render)
			{
				///The toolbars are measured and rendered here
				if (IsEditing)
				{
					// The edit panel is right-aligned, and its buttons are placed from right to
					// left. Each call returns the width it used, and that width is added to
					// editAreaWidth, so the next button lands further left.
					MeasureView(_editButtonPanel, w - editButtonWidth, 0, editButtonWidth, _toolbarHeight, editOpacity);

					///empty state only renders close button and paste button if applicable
					_doneButton.IsHidden = _isEmptyState;
					_overflowButton.IsHidden = _isEmptyState;
					_redoButton.IsHidden = _isEmptyState;
					_undoButton.IsHidden = _isEmptyState;
					_closeButton.IsHidden = false;
					_closeButtonSeparatorView.IsHidden = false;
					if (_isEmptyState)
					{
						// In the empty state the paste button is placed only when a widget has
						// been copied. Close and add are then laid out after it, so that their
						// order from right to left stays paste, close, separator, add.
						_pasteButton.IsHidden = false;
						if (InternalClipboard.Instance.GetValue(InternalClipboard.COPIED_WIDGET) != null)
						{
							_pasteButton.IsHidden = false;
							editAreaWidth += LayoutButtonForEdit(_pasteButton, editButtonWidth - editAreaWidth, editOpacity);
						}
						editAreaWidth += LayoutButtonForEdit(_closeButton, editButtonWidth - editAreaWidth, editOpacity);
                        // Adding _iconSize shifts the separator right, into the slot just taken by
                        // the close button, so that it sits between close and the next button
                        // instead of leaving a full icon gap.
                        editAreaWidth += LayoutToolbarSeparatorView(_editButtonPanel, _closeButtonSeparatorView, editButtonWidth - editAreaWidth + _iconSize);
                        editAreaWidth += LayoutAddButton(editButtonWidth - editAreaWidth, editOpacity);
					}
					else
					{
						editAreaWidth += LayoutButtonForEdit(_doneButton, editButtonWidth - editAreaWidth, editOpacity);
						editAreaWidth += LayoutButtonForEdit(_closeButton, editButtonWidth - editAreaWidth, editOpacity);
                        editAreaWidth += LayoutToolbarSeparatorView(_editButtonPanel, _closeButtonSeparatorView, editButtonWidth - editAreaWidth + _iconSize);
                        editAreaWidth += LayoutButtonForEdit(_overflowButton, editButtonWidth - editAreaWidth, editOpacity);
						editAreaWidth += LayoutAddButton(editButtonWidth - editAreaWidth, editOpacity);

						if (!_isSmallScreen)
						{
							editAreaWidth += LayoutButtonForEdit(_redoButton, editButtonWidth - editAreaWidth, editOpacity);
							// Undo is placed last, and its width is not added, because
							// editAreaWidth is later used as the title's right margin and the undo
							// slot is already covered by editButtonWidth.
							LayoutButtonForEdit(_undoButton, editButtonWidth - editAreaWidth, editOpacity);
						}
						else
						{
							// On small screens undo and redo are left-aligned on the extra toolbar
							// row, instead of being added to the right-to-left sequence.
							var undoWidth = LayoutButtonForEdit(_undoButton, CurrentTheme.ToolbarButtonSpacing, editOpacity);
							LayoutButtonForEdit(_redoButton, CurrentTheme.ToolbarButtonSpacing + undoWidth, editOpacity);
						}

						if (!_pasteButton.IsHidden)
						{
							// Outside the empty state the paste action is offered only through the
							// overflow menu, so the toolbar button is hidden.
							_pasteButton.IsHidden = true;
						}
					}
				}
				else
				{
					_closeButton.IsHidden = true;
					_closeButtonSeparatorView.IsHidden = true;
					if (_isSmallScreen)
					{
						// When not editing, the edit panel is moved offscreen: above the top on
						// small screens, past the right edge on wide screens. Its buttons then
						// cannot be hit, even though the panel is not hidden.
						MeasureView(_editButtonPanel, 0, -defaultItemSize, CurrentWidth, defaultItemSize, viewOpacity);
					}
					else
					{
						MeasureView(_editButtonPanel, w, 0, editButtonWidth, defaultItemSize, viewOpacity);
					}
				}
			}

			// On small screens in edit mode the title moves down one toolbar row, because the edit
			// buttons take up the first row.
			double yOffset = _isSmallScreen && _isEditing ? _toolbarHeight : 0;

			int nActions = 0;
			nActions += _overflowButtonViewerOnly.IsHidden ? 0 : 1;
			nActions += _editButton.IsHidden ? 0 : 1;
			nActions += _refreshButton.IsHidden ? 0 : 1;
			// With no visible viewer buttons, nActions is 0 and this gives -_toolbarPadding, which
			// widens the title slightly. For example, with 3 buttons of 40 and padding 3, the
			// width is 120 + 6 = 126.
			double viewerButtonWidth = defaultItemSize * nActions + (nActions - 1) * _toolbarPadding;

			if (render)
			{
				if (!_isSmallScreen && _isEditing)
				{
					// While editing on a wide screen, the viewer panel is placed beyond the right
					// edge, so it cannot overlap the edit panel.
					MeasureView(_viewerButtonPanel, w + editButtonWidth + viewerButtonWidth, 0, viewerButtonWidth, _toolbarHeight, viewOpacity);
				}
				else
				{
					MeasureView(_viewerButtonPanel, w - viewerButtonWidth, 0, viewerButtonWidth, _toolbarHeight, viewOpacity);
				}
			}

			double viewerLeft = 0;
			if (render)
			{
				// Viewer buttons are laid out left to right inside their own panel, starting at 0.
				viewerLeft += LayoutViewerButtons(viewerLeft, viewOpacity);
			}

			double leftEdgePadding = CurrentTheme.Padding10;
			double left = 0;

			left = CurrentTheme.Padding5;

			_title.SetPadding(leftEdgePadding);
			left = LayoutLeftArea(left, yOffset, _toolbarHeight, render);

			double titleRightSpace = _isEditing ? editAreaWidth : viewerButtonWidth;
			var availableTitleWidth = _isSmallScreen && IsEditing ? w - left - CurrentTheme.Padding5 : w - titleRightSpace - left;
			// A dry run of the right-area hook, with render off, reserves its width before the
			// title is measured. With the base implementation this subtracts 0.
			availableTitleWidth -= LayoutTitleRightArea(0, 0, _toolbarHeight, false);
			var labelHeight = _title.CalculateSize(availableTitleWidth);

			double titleWidth;
			if (IsEditing)
			{
				titleWidth = availableTitleWidth;
				if (render)
				{
					MeasureView(_titleTextBox, left, yOffset + (_toolbarHeight - labelHeight) / 2, availableTitleWidth, labelHeight, 1);
				}
			}
			else
			{
				// In view mode the title shrinks to fit its text, so anything in the right area
				// follows the text directly. In edit mode the text box always takes all of the
				// available width.
				titleWidth = Math.Min(availableTitleWidth, _title.GetCalculatedWidth());
				if (render)
				{
					MeasureView(_title, left, yOffset + (_toolbarHeight - labelHeight) / 2, titleWidth, labelHeight, 1);
				}
			}

			// The original row top is kept so the right-area marks line up with the title row, not
			// with any subtitle below it.
			var yy = yOffset;
			yOffset += (_toolbarHeight - labelHeight) / 2 + labelHeight;

			yOffset += LayoutSubtitle(left, yOffset, titleWidth, availableTitleWidth, labelHeight, render);

			left += titleWidth;
			left = LayoutTitleRightArea(left, yy, _toolbarHeight, render);

			// The header is never shorter than one toolbar height.
			if (yOffset < _toolbarHeight)
			{
				yOffset = _toolbarHeight;
			}

			return yOffset;
		}

		/// <summary>
		/// Used to lay out marks below title and description
		/// </summary>
		/// <param name="x"></param>
		/// <param name="y"></param>
		/// <param name="width"></param>
		/// <param name="totalWidth"></param>
		/// <param name="labelHeigth"></param>
		/// <param name="render"></param>
		/// <returns></returns>
		protected virtual double LayoutSubtitle(double x, double y, double width, double totalWidth, double labelHeigth, bool render)
		{
			return 0;
		}

		/// <summary>
		/// Used to lay out marks to the upper left of the title, e.g. the slider
		/// </summary>
		/// <param name="x"></param>
		/// <param name="y"></param>
		/// <param name="height"></param>
		/// <param name="render"></param>
		/// <returns></returns>
		protected virtual double LayoutLeftArea(double x, double y, double height, bool render)
		{
			return x;
		}


		/// <summary>
		/// Used to lay out marks to the upper-right of title
		/// </summary>
		/// <param name="x"></param>
		/// <param name="y"></param>
		/// <param name="height"></param>
		/// <param name="render"></param>
		/// <returns></returns>
		protected virtual double LayoutTitleRightArea(double x, double y, double height, bool render)
		{
			return x;
		}

		/// <summary>
		/// Laysout the button or buttons at the top right of the header
		/// </summary>
		/// <param name="viewerLeft">The left offset to start at</param>
		/// <param name="viewOpacity">Whether or not these views are shown</param>
		/// <returns>The space assigned to the buttons</returns>
		protected virtual double LayoutViewerButtons(double viewerLeft, int viewOpacity)
		{
			double left = viewerLeft;
			left += LayoutButtonForView(_refreshButton, left, viewOpacity);

			left += LayoutButtonForView(_overflowButtonViewerOnly, left, viewOpacity);

			left += LayoutToolbarSeparatorView(_viewerButtonPanel, _editButtonSeparatorView, left);
			left += LayoutButtonForView(_editButton, left, viewOpacity);

			return left;
		}

		private double LayoutToolbarSeparatorView(CPViewBase parentView, CPViewBase separatorView, double x)
		{
			// The separator is one density-scaled pixel wide and vertically centered in the
			// toolbar row; the returned width includes its right padding.
			double width = NativeUIUtility.Utility().Densify(1);
			double separatorHeight = CurrentTheme.Padding20;
			double rightPadding = CurrentTheme.Padding3;
			parentView.MeasureView(separatorView, x, _toolbarHeight / 2 - separatorHeight / 2, width, separatorHeight, CurrentTheme.DividerOpacity);
			return width + rightPadding;
		}

		/// <summary>
		/// Create button that handles toggling edit mode or showing more options.
		/// </summary>
		/// <param name="action">action to perform on button click</param>
		/// <param name="icon">the icon of the button</param>
		/// <returns>The newly created and laid out button</returns>
		protected CPIconButton CreateButton(String action, PathIcon icon)
		{
			return CreateButton(action, icon, CPIconButtonStyle.Default);
		}

		/// <summary>
		/// Create button that handles toggling edit mode or showing more options.
		/// </summary>
		/// <param name="action">action to perform on button click</param>
		/// <param name="icon">the icon of the button</param>
		/// <param name="style">the button style (Default,Accent,...)</param>
		/// <returns>The newly created and laid out button</returns>
		protected CPIconButton CreateButton(String action, PathIcon icon, CPIconButtonStyle style)
		{
			CPIconButton button = new CPIconButton(ContextId, CPTheme.ButtonGuideStyleMedium, style);
			button.SetAccessibilityName("button_DashboardEditor_" + action);
			button.SetIcon(icon);
			button.AddClickHandler((x, y) =>
			{
				///Call the persons action handler on click
				ActionInvoked(action);
			});
			return button;
		}

		/// <summary>
		/// Override to handle additional actions
		/// </summary>
		/// <param name="action">The string identifier of the action</param>
		protected virtual void ActionInvoked(String action)
		{
			// The plain add button opens the add menu, which includes the visualization entry; it
			// is not forwarded to the delegate.
			if (action == AddAction)
			{
				ShowAddWidgetMenu(true);
			}
			else
			{
				ActionInvoked(action, null);
			}
		}

		private void ActionInvoked(String action, CPPopupListViewCellBase cell)
		{
			///Hide the tooltip if present since the view is going away
			if (_overflowButton != null)
			{
				_overflowButton.HideTooltip();
			}

			// The overflow actions open a menu locally and are never forwarded to the delegate.
			if (action.Equals(OverflowAction) || action.Equals(OverflowEditModeAction))
			{
				ShowOverflow(action);
				return;
			}

			if (action == ToggleEditAction)
			{
				// Leaving or entering edit mode clears keyboard focus, so that a focused element
				// does not stay active in a panel that is about to be moved offscreen.
				CPKeyboardEventManager.Manager(ContextId).GetCurrentFocusManager().SetCurrentActiveElement(null);
			}

			if (Delegate != null)
			{
				Delegate.HeaderActionInvoked(action, cell);
			}
			// The delegate's handling may change state such as the edit mode or the empty state,
			// so the header is laid out again afterwards.
			UpdateHeaderButtons();
		}

		private void ShowOverflow(String action)
		{
			CPIconButton button = action.Equals(OverflowEditModeAction) ? _overflowButton : _overflowButtonViewerOnly;
			CPList items = GetOverflowItems(action.Equals(OverflowEditModeAction), button);
			_popupId = CPPopupManager.ShowList(button, button, items, CPPopupPosition.BottomLeft);
		}

		/// <summary>
		/// Gets list of views to show on overview
		/// </summary>
		/// <param name="editMode">whether or not the widutility is in edit mode</param>
		/// <param name="button">The button to get positioning info from</param>
		/// <returns>The collection of items</returns>
		protected virtual CPList GetOverflowItems(bool editMode, CPIconButton button)
		{
			CPList items = new CPList();
			CPPopupListItem export = new CPPopupListDrillItem(ContextId,
			NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportTitle), EMIcons.Icons().GetExportIcon(),
			NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Export), null, (o) =>
			{
				ShowExportOptions((CPPopupListViewCellBase) o);
				return false;
			});
			export.ReturnCellInCallback = true;

			if (editMode)
			{
				if (_showRefresh)
				{
					items.Add(new CPPopupListItem(ContextId,
						EMIcons.Icons().GetRefreshIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Refresh), null, (o) =>
					{
						ActionInvoked(RefreshAction);
						return true;
					}));
				}

				if (_showChangeTheme)
				{
					items.Add(new CPPopupListDrillItem(ContextId,
						NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DashboardThemes),
						EMIcons.Icons().GetThemeIcon(),
						NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Theme), null, (o) =>
						{
							ShowThemePicker((CPPopupListViewCellBase)o);
							return false;
						}));
				}

				// Paste stays in the menu but is disabled when nothing has been copied, so the
				// menu layout does not change.
				if (InternalClipboard.Instance.GetValue(InternalClipboard.COPIED_WIDGET) != null)
				{
					items.Add(new CPPopupListItem(ContextId,
						EMIcons.Icons().GetCopyIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Paste), null, (o) =>
						{
							ActionInvoked(PasteWidgetAction);
							return true;
						}));
				}
				else
				{
					items.Add(new DisabledPopupListItem(ContextId,
						EMIcons.Icons().GetCopyIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Paste), null, null));
				}

				items.Add(new CPPopupSwitchItem(ContextId,
					Dashboard.UseAutoLayout, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AutoLayout), EMIcons.Icons().GetAutoLayoutIcon(), null,
					(o) =>
					{
						ActionInvoked(AutoLayoutAction);
						return true;
					}));
				// The Export entry appears when at least one of the image, Excel, PowerPoint or
				// PDF flags is set. Dashboard export alone does not show it, even though
				// GetExportOptions would list it.
				if (_showExportImage || _showExportToExcel || _showExportPowerPoint || _showExportPDF)
				{
					items.Add(export);
				}

				if (_canSaveAs)
				{
					items.Add(new CPPopupListItem(ContextId,
						EMIcons.Icons().GetSaveAsIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SaveAs), null, (o) =>
						{
							ActionInvoked(SaveAsAction);
							return true;
						}));
				}
			}
			else
			{
				if (_canEdit)
				{
					items.Add(new CPPopupListOpenItem(ContextId,
						EMIcons.Icons().GetEditIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Edit), null, (o) =>
						{
							ActionInvoked(ToggleEditAction);
							CPPopupManager.Manager(ContextId).ClosePopup(_popupId);
							CPKeyboardEventManager.Manager(ContextId).GetCurrentFocusManager().SetCurrentActiveElement(null);
							// Returning false leaves popup closing to the explicit ClosePopup call
							// above, which runs after the edit toggle.
							return false;
						}));
					items.Add(new CPPopupListItemSpacer(ContextId));
				}
				if (_showRefresh)
				{
					items.Add(new CPPopupListItem(ContextId,
						EMIcons.Icons().GetRefreshIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Refresh), null, (o) =>
						{
							ActionInvoked(RefreshAction);
							return true;
						}));
				}

				if (_showExportImage || _showExportToExcel || _showExportPowerPoint || _showExportPDF)
				{
					items.Add(export);
				}

				AddSaveActions(button, items);
			}

			return items;
		}

		/// <summary>
		/// Overridable to perform additional actions. Be sure to call superclass.
		/// </summary>
		/// <param name="button">the new dashboard button</param>
		/// <param name="items">the new dashboard menu</param>
		protected virtual void AddSaveActions(CPIconButton button, CPList items)
		{
			if (_canSaveAs)
			{
				items.Add(new CPPopupListItem(ContextId,
					EMIcons.Icons().GetSaveAsIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SaveAs), null, (o) =>
					{
						ActionInvoked(SaveAsAction);
						return true;
					}));
			}
		}

		public void SetCanSaveAs(bool v)
		{
			_canSaveAs = v;
		}

		private void ShowExportOptions(CPPopupListViewCellBase cell)
		{
			CPList items = GetExportOptions(cell);
			_exportPopupId = CPPopupManager.ShowList(cell, cell, items, CPPopupPosition.RightTop);
		}

		private void ShowThemePicker(CPPopupListViewCellBase cell)
		{
			CPList themeIds = DashboardThemeManager.Manager(ContextId).GetThemeIds();
			// The stored theme id is normalized to a known theme before the grid is built, so
			// exactly one thumbnail can be marked as selected.
			_dashboard.ThemeId = DashboardThemeManager.Manager(ContextId).GetMatchingThemeId(_dashboard.ThemeId);
			CPList thumbnails = new CPList();
			for (int index = 0, count = themeIds.Count; index < count; index++)
			{
				var themeId = (string)themeIds[index];
				thumbnails.Add(new DashboardThemeThumbnailPopupListItem(ContextId, null, _dashboard, themeId,
					themeId == _dashboard.ThemeId, (o) =>
					{
						string closeThemeId = (string)o;
						// This uses Delegate without a null check, unlike the other delegate calls
						// in this class.
						Delegate.HeaderThemeChanged(closeThemeId);
						return true;
					}));
			}
			CPPopupManager.ShowGrid(cell, cell, thumbnails, 2, CPPopupPosition.BottomLeft, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DashboardThemes));
		}

		/// <summary>
		/// Overridable to customize the export options
		/// </summary>
		/// <param name="cell">the cell for the export button</param>
		/// <returns>the list of export options</returns>
		protected virtual CPList GetExportOptions(CPPopupListViewCellBase cell)
		{
			CPList exportOptions = new CPList();
			if (_showExportImage)
			{
				exportOptions.Add(new CPPopupListItem(ContextId,
						EMContentIcons.Icons().GetImageIcon(),
						NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ImageExport), null, GetExportImageObjectBlock(cell)));
			}
			if (_showExportPowerPoint)
			{
				exportOptions.Add(new CPPopupListItem(ContextId,
						EMContentIcons.Icons().GetPowerPointIcon(),
						NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PowerPointExport), null, GetExportObjectBlock(cell, ExportDashboardPowerPointAction)));
			}

			if (_showExportPDF)
			{
				exportOptions.Add(new CPPopupListItem(ContextId,
						EMContentIcons.Icons().GetPdfIcon(),
						NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PDFExport), null, GetExportObjectBlock(cell, ExportDashboardPDFAction)));
			}

			if (_showExportToExcel)
			{
				exportOptions.Add(new CPPopupListItem(ContextId,
						EMDataSourceIcons.Icons().GetExcelIcon(),
						NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExcelExport), null, GetExportObjectBlock(cell, ExportDashboardExcelAction)));
			}

			if (_showExportDashboard)
			{
				exportOptions.Add(new CPPopupListItem(ContextId,
						EMIcons.Icons().GetVisualizationsIcon(),
						NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Dashboard), null, GetExportObjectBlock(cell, ExportDashboardAction)));
			}

			return exportOptions;
		}

		private CancellableObjectBlock GetExportImageObjectBlock(CPPopupListViewCellBase cell)
		{
			return (o) =>
			{
				CPPopupManager.Manager(ContextId).ClosePopup(_exportPopupId);
				CPPopupManager.Manager(ContextId).ClosePopup(_popupId);

				// Both popups are closed first, and the export action is queued on the main thread
				// so it runs after the close has been processed.
				NativeThreadUtility.ExecuteOnMainThread(() =>
				{
					ActionInvoked(ExportImageAction);
				});

				return false;
			};
		}

		private CancellableObjectBlock GetExportObjectBlock(CPPopupListViewCellBase cell, string action)
		{
			return (o) =>
			{
				bool animate = true;
				// Only the popup that owns this export cell is closed here, with animation.
				CPPopupManager.Manager(ContextId).ClosePopup(cell.Popup.PopupId, animate);
				ActionInvoked(action);
				return true;
			};
		}

		/// <summary>
		/// Handles the click on the secondary part of the add split button.
		/// </summary>
		/// <param name="view">The split button secondary view</param>
		private void AddSplitButtonSecondaryActionClicked(CPViewBase view)
		{
			_splitButtonSecondaryView = view;
			ShowAddWidgetMenu(true);
		}

		private void ShowAddWidgetMenu(bool includeAddWidget)
		{
			CPList items = new CPList();
			if (includeAddWidget)
			{
				items.Add(new CPPopupListItem(ContextId,
					EMIcons.Icons().GetWidgetIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Visualization), null, (o) =>
					{
						ActionInvoked(AddWidgetAction);
						return true;
					}));
			}
			items.Add(new CPPopupListItem(ContextId,
				EMIcons.Icons().GetTextboxIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Textbox), null, (o) =>
				{
					ActionInvoked(AddTextBoxAction);
					return true;
				}));

			if (_canAddExternal)
			{
				items.Add(new CPPopupListItem(ContextId,
					EMIcons.Icons().GetWidgetIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExternalVisualization), null, (o) =>
				{
					ActionInvoked(AddExternalWidgetAction);
					return true;
				}));
			}
			CPViewBase button = GetAddButton();
			CPPopupManager.ShowList(button, button, items, CPPopupPosition.BottomLeft);
		}

		/// <summary>
		/// Provides the appropriate button button for the add action. Either the canonical add button on small screens or the split button secondary view on larger screens.
		/// </summary>
		/// <returns></returns>
		private CPViewBase GetAddButton()
		{
			if (_isSmallScreen)
			{
				return _addButton;
			}
			else
			{
				// On wide screens the add menu is anchored to the split button's secondary view.
				// That view is recorded only when the secondary part is clicked, so it is null
				// until then.
				return _splitButtonSecondaryView;
			}
		}

		/// <summary>
		/// Toggle the state of the undo/redo buttons.
		/// </summary>
		/// <param name="canUndo">can undo.</param>
		/// <param name="canRedo">can redo</param>
		public void UpdateUndoRedoButtons(bool canUndo, bool canRedo)
		{
			if (canUndo)
			{
				_undoButton.Enable();
			}
			else
			{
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
		/// Update header buttons.
		/// </summary>
		public override void UpdateHeaderButtons()
		{
			// Re-layout is skipped until the header has a nonzero size, because laying out against
			// a zero size would be meaningless.
			if (CurrentHeight > 0 && CurrentWidth > 0)
			{
				SizeChanged(CurrentWidth, CurrentHeight);
			}
		}

		/// <summary>
		/// Hide/show items for export
		/// </summary>
		/// <param name="hide">whether or not to hide the tools</param>
		public virtual void StripToolsForExport(bool hide)
		{
			// Every tool is hidden while exporting. When tools are restored, each one falls back
			// to its own permission flag.
			_undoButton.IsHidden = hide;
			_redoButton.IsHidden = hide;
			_doneButton.IsHidden = hide;
			_pasteButton.IsHidden = hide;
			// Close and its separator stay hidden outside edit mode even when tools are not
			// stripped.
			_closeButton.IsHidden = hide || !IsEditing;
			_closeButtonSeparatorView.IsHidden = hide || !IsEditing;
			_addButton.IsHidden = !_canAdd || hide;
			_addSplitButton.IsHidden = !_canAdd || hide;
			_overflowButton.IsHidden = hide || !_showMenu;
			_overflowButtonViewerOnly.IsHidden = hide || !_showMenu;
			_editButton.IsHidden = hide || !_canEdit;
			_refreshButton.IsHidden = hide || !_showRefresh;
			UpdateHeaderButtons();
        }
	}
}
