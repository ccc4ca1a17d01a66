/*
 * A modal screen that ties one global filter of a target dashboard to a value from the current
 * dashboard. It edits a clone of the given action and hands that clone back on Done. The layout
 * shows a thumbnail of the target dashboard, then an equation: the target filter on the left, an
 * equals sign, and on the right a selectable value with a delete button. Choosing a value replaces
 * or adds the action parameter keyed by the filter id and relays out the screen. In edit mode,
 * loading shows the existing parameter; a new connection first tries to auto-match by field name
 * and otherwise disables Done. Done passes the edited action to the filterConnected callback and
 * pops the screen.
 */
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
	public class RPLinkingFilterEditorViewController : RPViewControllerBase
	{
		private CPScrollView _scrollView;
		private CPInteractionView _scrollViewContainer;
		private CPModalHeaderLabel _headerLabel;

		private DynamicDashboardThumbnail _dynamicThumbnail;
		private CPView _thumbnailContainer;

		private CPLabel _dashTitle;

		/// <summary>
		/// Filter title, used in the header subtitle and the left value cell.
		/// </summary>
		private string _filterName;

		private Infragistics.ReportPlus.DashboardModel.Action _action;
		private GlobalFilter _filter;
		private IDashboardDocument _targetDash;
		private IDashboardDocument _currentDash;
		private CPList _schema;
		private DashboardTheme _dashTheme;

		/// <summary>
		/// Receives the edited action when Done is clicked; when null, Done only pops the screen.
		/// </summary>
		private ObjectBlock _filterConnected;

		private CPViewBase _leftEquationContainer;
		private CPViewBase _rightEquationContainer;


		private CPGridViewItemCell _leftLabelCell;
		private CPGridViewItemCell _rightLabelCell;

		private CPGridViewItemIconCell _leftValueCell;
		private RPSelectedFilterCell _rightValueCell;

		private CPIconButton _equalButton;

		private CPIconButton _deleteConnectionButton;

		private DashboardActionTriggerType _trigger;

		private CPIconLabelButton _doneButton;
		private CPButtonAreaView  _buttonArea;

		/// <summary>
		/// Set by FilterCellClicked; ValueSelected closes the popup with this id once a value is
		/// chosen.
		/// </summary>
		private string _popupId;

		private bool _isEdit;
		/// <summary>
		/// Passed through to CreateActionParameter each time a parameter is built.
		/// </summary>
		private bool _isXmlaPretenderProvider;

		public RPLinkingFilterEditorViewController(string contextId, GlobalFilter filter, IDashboardDocument targetDash, IDashboardDocument currentDash, DashboardActionTriggerType trigger, Action act, CPList schema, bool isEdit, ObjectBlock filterConnected, bool isXmlaPretenderProvider) : base(contextId)
		{
			_filter = filter;
			_filterName = filter.Title;
			_targetDash = targetDash;
			_currentDash = currentDash;
			_trigger = trigger;
			// All edits on this screen go to this clone, which DoneClicked passes to the callback.
			_action = (Infragistics.ReportPlus.DashboardModel.Action )act.Clone();
			_schema = schema;
			_isEdit = isEdit;

			_filterConnected = filterConnected;

			_isXmlaPretenderProvider = isXmlaPretenderProvider;
		}

		public override void LoadSubviews()
		{
			base.LoadSubviews();

			string sub = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectAFilterSubText);
			// The localized subtitle carries a "%P" slot that takes the filter title.
			sub = NativeStringUtility.Replace(sub, "%P", _filterName);

			_headerLabel = new CPModalHeaderLabel(ContextId, "filterHeader", NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectAFilter), sub, new PointExecutionBlock((double x, double y) =>
			{
				HeaderBackClicked();
			}), null);
			_headerLabel.ShowSeparator = true;
			View.AddSubview(_headerLabel);

			// The target dashboard's theme colours the thumbnail background and title text.
			_dashTheme = DashboardThemeManager.Manager(ContextId).GetTheme(_targetDash.ThemeId);

			_scrollView = new CPScrollView(ContextId);
			View.AddSubview(_scrollView);

			_scrollViewContainer = new CPInteractionView(ContextId);
			_scrollViewContainer.IsFocusable = false;
			_scrollView.AddSubview(_scrollViewContainer);

			_thumbnailContainer = new CPView(ContextId);
			_thumbnailContainer.SetBackgroundColor(ColorUtility.ConvertToNative(_dashTheme.DashboardBackgroundColor));
			_thumbnailContainer.SetBorderWidth(CurrentTheme.BorderWidth1);
			_thumbnailContainer.SetBorderColor(CurrentTheme.DividerColor.Native);
			_thumbnailContainer.SetCornerRadius(CurrentTheme.ItemCornerRadius);
			_scrollViewContainer.AddSubview(_thumbnailContainer);

			_dashTitle = new CPLabel(ContextId);
			_dashTitle.SetTextColor(ColorUtility.ConvertToNative(_dashTheme.ForegroundColor));
			_dashTitle.SetText(_targetDash.Title);
			_thumbnailContainer.AddSubview(_dashTitle);

			_dynamicThumbnail = new DynamicDashboardThumbnail(ContextId);
			_dynamicThumbnail.SetModel(null, _targetDash);
			_dynamicThumbnail.HideBorder = true;
			_thumbnailContainer.AddSubview(_dynamicThumbnail);

			_leftEquationContainer = new CPViewBase(ContextId);
			_scrollViewContainer.AddSubview(_leftEquationContainer);

			_leftLabelCell = new CPGridViewItemCell(ContextId, SizingGuide.Name, "leftLabel");
			_leftLabelCell.TextLabel.SetText(_targetDash.Title);
			_leftLabelCell.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
			_leftLabelCell.Font = CurrentTheme.MediumFont;
			// Left-hand cells are disabled because they are display-only; IgnoreDisabledOpacity
			// keeps that from changing their look.
			_leftLabelCell.IgnoreDisabledOpacity = true;
			_leftLabelCell.Disable();
			_leftEquationContainer.AddSubview(_leftLabelCell);

			_leftValueCell = new CPGridViewItemIconCell(ContextId, SizingGuide.Name, "leftValue");
			_leftValueCell.SetIcon(EMIcons.Icons().GetFilterIcon());
			_leftValueCell.SetIconOutline(true);
			_leftValueCell.IsFocusable = false;
			_leftValueCell.IgnoreDisabledOpacity = true;
			_leftValueCell.Disable();
			_leftValueCell.SetBorderWidth(CurrentTheme.BorderWidth1);
			_leftValueCell.SetBorderColor(CurrentTheme.DividerColor.Native);
			_leftValueCell.TextLabel.SetText(_filterName);
			_leftEquationContainer.AddSubview(_leftValueCell);

			// Disabled because it only marks the equals sign between the two sides.
			_equalButton = new CPIconButton(ContextId, SizingGuide.ButtonStyleName, CPIconButtonStyle.Solid);
			_equalButton.Disable();
			_equalButton.SetIcon(EMIcons.Icons().GetEqualsIcon());
			_scrollViewContainer.AddSubview(_equalButton);

			_rightEquationContainer = new CPViewBase(ContextId);
			_scrollViewContainer.AddSubview(_rightEquationContainer);

			_rightLabelCell = new CPGridViewItemCell(ContextId, SizingGuide.Name, "rightLabel");
			_rightLabelCell.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
			_rightLabelCell.TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ThisDashboard));
			_rightLabelCell.Font = CurrentTheme.MediumFont;
			_rightLabelCell.Disable();
			_rightLabelCell.IgnoreDisabledOpacity = true;
			_rightEquationContainer.AddSubview(_rightLabelCell);

			_rightValueCell = new RPSelectedFilterCell(ContextId, SizingGuide.Name);
			_rightValueCell.SetBorderWidth(CurrentTheme.BorderWidth1);
			_rightValueCell.SetBorderColor(CurrentTheme.DividerColor.Native);
			_rightValueCell.TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectValue));
			// Clicking the right-hand value opens the selection popup.
			_rightValueCell.AddClickHandler(new PointExecutionBlock((double x, double y) =>
			{
				FilterCellClicked();
			}));
			_rightEquationContainer.AddSubview(_rightValueCell);

			_deleteConnectionButton = new CPIconButton(ContextId, SizingGuide.ButtonStyleName, CPIconButtonStyle.Solid);
			_deleteConnectionButton.SetIcon(EMIcons.Icons().GetTrashIcon());
			_deleteConnectionButton.AddClickHandler(new PointExecutionBlock((double x, double y) =>
			{
				DeleteConnectionClicked();
			}));
			_rightEquationContainer.AddSubview(_deleteConnectionButton);

			_buttonArea = new CPButtonAreaView(ContextId);
			// Relays out when the button area changes size, because the scroll view's height is
			// derived from it.
			_buttonArea.NotifySizeChangedBlock = new ExecutionBlock(() =>
			{
				TriggerLayout();
			});
			View.AddSubview(_buttonArea);

			_doneButton = _buttonArea.AddCenterButton(null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Done), new PointExecutionBlock((double x, double y) =>
			{
				DoneClicked();
			}), CPIconButtonStyle.Primary);
		}

		/// <summary>
		/// Large item guide; its height and style names size every cell and button here.
		/// </summary>
		private CPItemLayoutGuide SizingGuide
		{
			get
			{
				return CurrentTheme.ResolveItemGuide(CPTheme.ItemGuideStyleLarge);
			}
		}

		public override void ViewDidLoad()
		{
			base.ViewDidLoad();

			Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EditConnection);
			TitleIcon = EMIcons.Icons().GetLinkIcon();

			// Edit mode shows the parameter already tied to this filter, if there is one.
			if (_isEdit)
			{
				ActionParameter param = DashboardLinkingHelper.GetActionParameterByFilterId(_action, _filter.Id);

				if ((object)param != null)
				{
					 _rightValueCell.SetValue(param, _schema, _currentDash);
				}
			}
			else
			{
				// New connection with no auto-match: the delete button is hidden and Done stays
				// disabled until a value is chosen.
				if (!AttemptAutoConnect())
				{
					_deleteConnectionButton.IsHidden = true;
					_doneButton.Disable();
				}
			}

			SetupNavBarButtons();
		}

		protected override bool BackspaceCausesPop 
		{
			get
			{ 
				return true; 
			}
		}

		private void HeaderBackClicked()
		{
			NavigationController.PopViewController(true);
		}

		/// <summary>
		/// Compares the target filter's selected field name case-insensitively, first with the
		/// current dashboard's global filters (cross filters excluded), then, for click triggers
		/// only, with schema column identifiers. The first match is applied through ValueSelected;
		/// a target field "Region" matches a current filter on "region".
		/// </summary>
		private bool AttemptAutoConnect()
		{
			string filterFieldName = DashboardLinkingHelper.GetFilterSelectedFieldName(_filter).ToLower();

			CPList globalFilters = DashboardDocumentUtils.GlobalFiltersExcludingCrossFilters(_currentDash.GlobalFilters);

			for (int i = 0; i < globalFilters.Count; i++)
			{
				GlobalFilter currentFilterObj = (GlobalFilter)globalFilters[i];
				string currentFilterFieldName = DashboardLinkingHelper.GetFilterSelectedFieldName(currentFilterObj).ToLower();

				if (filterFieldName.Equals(currentFilterFieldName))
				{
					ValueSelected(currentFilterObj);
					return true;
				}
			}

			if (_trigger == DashboardActionTriggerType.Click)
			{
				for (int i = 0; i < _schema.Count; i++)
				{
					BaseColumnSpec schemaObj = (BaseColumnSpec)_schema[i];
					string originalName = schemaObj.Identifier.ToLower();

					if (filterFieldName.Equals(originalName))
					{
						ValueSelected(schemaObj);
						return true;
					}
				}
			}

			return false;
		}

		private void DoneClicked()
		{
			if ((object)_filterConnected != null)
			{
				_filterConnected.Invoke(_action);
			}

			NavigationController.PopViewController(true);
		}

		/// <summary>
		/// Clears the right-hand cell and removes this filter's parameter from the clone; Done is
		/// not disabled, so the removal can be saved.
		/// </summary>
		private void DeleteConnectionClicked()
		{
			_rightValueCell.ClearValue();

			DashboardLinkingHelper.DeleteActionParameterByFilterId(_action, _filter.Id);

			_deleteConnectionButton.IsHidden = true;

			UpdateScreen();
		}

		private void FilterCellClicked()
		{
			RPLinkFilterSelectionView view = new RPLinkFilterSelectionView(ContextId, _currentDash, _schema, _trigger, new ObjectBlock((object o) =>
			{
				ValueSelected(o);
			}));

			// The popup is 250 wide; its height is the view's content height capped at maxWidth,
			// so content 700 tall gives a popup 500 tall (both scaled by Densify).
			double defaultWidth = NativeUIUtility.Utility().Densify(250);
			double maxWidth = NativeUIUtility.Utility().Densify(500);

			double viewWidth = defaultWidth;
			double viewHeight = view.GetContentHeight();
			double popupHeight = System.Math.Min(viewHeight, maxWidth);

			_popupId = CPPopupManager.ShowContentPopup(_rightValueCell, _rightValueCell, view, viewWidth, popupHeight, CPPopupPosition.RightDown, null, null);

		}

		private void ValueSelected(object value)
		{
			// Null asks for a fixed value: the list popup closes and a text editor opens.
			// Non-empty text re-enters ValueSelected as a string; empty text is ignored.
			if (value == null)
			{
				CPPopupManager.Manager(ContextId).ClosePopup(_popupId, true);

				CPPopupManager.ShowTextEditorPopup(_rightValueCell, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.TypeAValue), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EnterFixedValue), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Done), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Cancel), EMIcons.Icons().GetEditIcon(), new StringBlock((string s) =>
				{
					string val = s;

					if (!val.Equals(""))
					{
						ValueSelected(val);
					}
				}));
			}
			else
			{
				// Replaces the first parameter whose namespace is this filter's id, or appends
				// one, so picking again swaps the value instead of adding another parameter.
				bool found = false;

				ActionParameter newParam = DashboardLinkingHelper.CreateActionParameter(_filter, value, _isXmlaPretenderProvider);

				for (int i = 0; i < _action.Parameters.Count; i++)
				{
					if (_action.Parameters[i].Namespace.Equals(_filter.Id))
					{
						found = true;
						_action.Parameters[i] = newParam;
						break;
					}
				}

				if (!found)
				{
					_action.Parameters.Add(newParam);
				}

				_deleteConnectionButton.IsHidden = false;

				_doneButton.Enable();

				_rightValueCell.SetValue(newParam, _schema, _currentDash);

				CPPopupManager.Manager(ContextId).ClosePopup(_popupId, true);

				UpdateScreen();
			}
		}

		/// <summary>
		/// Lays out only once the view has a nonzero size; before that, this call does nothing.
		/// </summary>
		private void UpdateScreen()
		{
			if (View.CurrentHeight > 0 && View.CurrentWidth > 0)
			{
				LayoutSubviews(View.CurrentWidth, View.CurrentHeight);
			}
		}

		/// <summary>
		/// Places the header at the top and the button area at the bottom, and gives the scroll
		/// view the space between them; the scroll content stacks thumbnail and equation.
		/// </summary>
		public override void LayoutSubviews(double w, double h)
		{
			base.LayoutSubviews(w, h);

			CurrentTheme.ResolvePaddingForModal(w);
			double padding = CurrentTheme.Padding10;

			_headerLabel.CalculateSizeToFit(w);
			double headerHeight = _headerLabel.GetCalculatedHeight();
			View.MeasureView(_headerLabel, 0, padding, w, headerHeight);

			double possiblyShiftedYmaybe = 0;

			// The thumbnail square is 40% of the smaller side, truncated; a 1000 by 600 view gives
			// 240, placed at x = (1000 - 240) / 2 = 380.
			double thumbnailSize = (int)(System.Math.Min(w, h) * 0.4);

			double prefersWidth = (w - thumbnailSize) / 2;

			double paddingYvalue = CurrentTheme.Padding20;

			possiblyShiftedYmaybe += paddingYvalue;

			_scrollViewContainer.MeasureView(_thumbnailContainer, prefersWidth, possiblyShiftedYmaybe, thumbnailSize, thumbnailSize);


			// The title band is 7.5% of the thumbnail (240 gives 18); font size is 80% of that in
			// dedensified units, kept between 5 and the body size.
			double titleLabelHeight = (int)(thumbnailSize * 0.075);
			
			float titleSize = (float)System.Math.Max(NativeUIUtility.Utility().Dedensify(titleLabelHeight * 0.8), 5);
			titleSize = (float)System.Math.Min(titleSize, CurrentTheme.FontSizeBody);

			_dashTitle.SetFont(titleSize, CurrentTheme.MediumFont);

			_dashTitle.CalculateSizeToFit();
			
			double titleMaxWidth = thumbnailSize - (paddingYvalue * 2);
			_thumbnailContainer.MeasureView(_dashTitle, paddingYvalue, paddingYvalue, titleMaxWidth, titleLabelHeight);

			// The preview sits below the title plus a 5 gap and fills the square down to the
			// bottom padding.
			double thumbnailY = paddingYvalue + titleLabelHeight + CurrentTheme.Padding5;

			_thumbnailContainer.MeasureView(_dynamicThumbnail, paddingYvalue, thumbnailY, titleMaxWidth, thumbnailSize - thumbnailY - paddingYvalue);
			
			possiblyShiftedYmaybe += paddingYvalue + thumbnailSize;

			double itemHeight = SizingGuide.Height;
			double itemWidth = NativeUIUtility.Utility().Densify(200);

			// The equation block is two rows tall; its wide width is two item widths plus one item
			// height for the equals slot.
			double currentHeight = itemHeight * 2;
			double currentWidth = (itemWidth * 2) + itemHeight;

			// Sides go next to each other only if that width plus another item height is under 90%
			// of the view; with items 200 wide and 50 high that is 500 < 0.9w, so w must exceed
			// about 556.
			bool isWide = ((currentWidth + itemHeight) < (w * 0.9));

			double startX = (w - currentWidth) / 2;

			if (isWide)
			{
				_scrollViewContainer.MeasureView(_leftEquationContainer, startX, possiblyShiftedYmaybe, itemWidth, currentHeight);
				startX += itemWidth;
			}
			else
			{
				// Narrow layout stacks left block, equals sign and right block down the page, each
				// block centred by item width.
				_scrollViewContainer.MeasureView(_leftEquationContainer, (w - itemWidth) / 2, possiblyShiftedYmaybe, itemWidth, currentHeight);

				possiblyShiftedYmaybe += (currentHeight + padding);
			}

			_leftEquationContainer.MeasureView(_leftLabelCell, 0, 0, itemWidth, itemHeight);
			_leftEquationContainer.MeasureView(_leftValueCell, 0, itemHeight, itemWidth, itemHeight);

			_equalButton.CalculateSizeToFit();

			double equalHeight = _equalButton.GetCalculatedHeight();

			double equalWidth = _equalButton.GetCalculatedWidth();

			_deleteConnectionButton.CalculateSizeToFit();

			double deleteButtonHeight = _deleteConnectionButton.GetCalculatedHeight();
			double deleteButtonWidth = _deleteConnectionButton.GetCalculatedWidth();

			if (isWide)
			{
				// In wide layout the equals sign is centred on the second row, level with the
				// value cells.
				_scrollViewContainer.MeasureView(_equalButton, startX, possiblyShiftedYmaybe + itemHeight + (itemHeight / 2) - (equalHeight / 2), equalWidth, equalHeight, 1);
				startX += equalWidth;
			}
			else
			{
				_scrollViewContainer.MeasureView(_equalButton, (w - equalWidth) / 2, possiblyShiftedYmaybe, equalWidth, equalHeight, 1);
				possiblyShiftedYmaybe += equalHeight;
			}

			if (isWide)
			{
				// The right block is one item height wider to fit the delete button beside the
				// value cell.
				_scrollViewContainer.MeasureView(_rightEquationContainer, startX, possiblyShiftedYmaybe, itemWidth + itemHeight, currentHeight);
			}
			else
			{
				_scrollViewContainer.MeasureView(_rightEquationContainer, (w - itemWidth) / 2, possiblyShiftedYmaybe, itemWidth + itemHeight, currentHeight);
			}

			// From here possiblyShiftedYmaybe holds the full content height used for scrolling.
			possiblyShiftedYmaybe += (currentHeight + paddingYvalue);

			_rightEquationContainer.MeasureView(_rightLabelCell, 0, 0, itemWidth, itemHeight);
			_rightEquationContainer.MeasureView(_rightValueCell, 0, itemHeight, itemWidth, itemHeight);
			_rightEquationContainer.MeasureView(_deleteConnectionButton, itemWidth + CurrentTheme.Padding5, itemHeight, deleteButtonWidth, deleteButtonHeight, 1);

			double buttonAreaHeight = _buttonArea.GetCalculatedHeight(w);

			View.MeasureView(_buttonArea, 0, h - buttonAreaHeight, w, buttonAreaHeight, 1);

			double scrollHeight = h - headerHeight - buttonAreaHeight;

			View.MeasureView(_scrollView, 0, headerHeight, w, scrollHeight);

			// Content height is never below the visible height, so short content still fills the
			// scroll view.
			_scrollView.SetContentSize(w, System.Math.Max(scrollHeight, possiblyShiftedYmaybe));
		}

		protected override bool CustomNavBarExeperience 
		{
			get
			{
				return true;
			}
		}

		protected override bool HasTitleIcon 
		{
			get
			{
				return true;
			}
		}

		protected override bool HideCustomBackButton 
		{
			get
			{
				return true;
			}
		}
	}
}
