/*
 * Builds the shared screen for customizing a dashboard export: a nav bar with close and, when not
 * embedded, help buttons, a header row with the dashboard title and an edit-title button, two
 * separators, and a bottom button area holding the export button. ViewDidLoad creates these views
 * once. LayoutSubviews then places the header, calls the subclass hooks LayoutRightHeaderContent
 * and LayoutContent, and pins the button area to the bottom. Layout state such as _top,
 * _resolvedWidth, _bah and _titleIconY is kept in fields so subclass hooks continue from where the
 * base layout stopped. Pressing the export button calls the subclass ExportDashboardData.
 */
using System;

namespace Infragistics
{
	using System.Windows.Controls;
	using Infragistics.ReportPlus.DataLayer;
	using global::Reveal.Sdk;
	public abstract class RPExportCustomizationViewController : ViewControllerBase
	{
		/// <summary>
		/// Export request shared with subclasses; EditTitle writes an edited title back into it.
		/// </summary>
		protected RPExportDashboardObject _dashboardData;
        /// <summary>
        /// Both separators are created and colored here, but their placement is left to subclasses.
        /// </summary>
        protected CPViewBase _separatorV;
        protected CPViewBase _separatorH;

		protected CPButtonAreaView _buttonArea;
        protected CPIconLabelButton _exportButton;

		protected CPIconLabelButton _editTitleIcon;
        CPOverflowLabel _mainTitle;

		protected string _popupId;

		protected bool _isSmallScreen;
		/// <summary>
		/// Theme sizes are copied once in the constructor.
		/// </summary>
		protected double _smallPadding;
		protected double _mediumPadding;
		protected double _resolvedWidth;
		protected double _extraLargeCellHeight;
		protected double _largeCellHeight;
		protected double _smallCellHeight;

		/// <summary>
		/// Running vertical cursor. LayoutSubviews resets it to 0 and moves it past the header, and
		/// subclass hooks keep advancing it as they stack content.
		/// </summary>
		protected double _top;
		protected double _sh;
		/// <summary>
		/// Calculated height of the button area, kept so subclasses can subtract it when sizing
		/// body content.
		/// </summary>
		protected double _bah;
		protected double _titleIconY;
		protected double _editTitleIconSize;
		
		protected abstract void OpenHelp ();
		/// <summary>
		/// Called from LayoutSubviews only when the small-area state flips, not on every layout
		/// pass.
		/// </summary>
		protected abstract void ApplyLayoutForScreenSize (bool isSmallScreen);
		protected abstract void LayoutRightHeaderContent (double w, double h);
		protected abstract double GetRightHeaderContentWidth ();
		protected abstract void LayoutContent (double w, double h);

		protected abstract void ExportDashboardData ();
		protected abstract string DoneButtonText { get; }

		/* INIT
		   ------------------------------------------------------------------------------- */

		public RPExportCustomizationViewController (string contextId, RPExportDashboardObject dashboardData): base (contextId)
		{
			_dashboardData = dashboardData;
			_smallPadding = CurrentTheme.Padding10;
			_mediumPadding = CurrentTheme.Padding20;
			_largeCellHeight = CurrentTheme.LargeHitSize;
			_extraLargeCellHeight = CurrentTheme.ExtraLargeHitSize;
			_smallCellHeight = CurrentTheme.SmallHitSize;
			// _sh is the separator thickness used by subclasses, computed from 1.0 through
			// Densify.
			_sh = NativeUIUtility.Utility().Densify(1.0);
		}

		public override void ViewDidLoad ()
		{
			base.ViewDidLoad();

			TitleIcon = EMIcons.Icons().GetExportIcon();
			Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportDashboard);

			//add title bar buttons
			AddRightBarButtonItem(CurrentTheme.CreateNavBarButton (null, EMIcons.Icons().GetCloseIcon(), (double x, double y) =>
			{ 
				this.Close();
			}));

			// The help button is added only when SdkUtility.IsEmbedded returns false.
			if (!SdkUtility.IsEmbedded())
			{
				AddRightBarButtonItem(CurrentTheme.CreateNavBarButton (null, EMIcons.Icons().GetHelpIcon(), (double x, double y) =>
				{ 
					this.OpenHelp();
				}));
			}

			_editTitleIcon = new CPIconLabelButton (ContextId, CPTheme.ItemGuideStyleSmall, CPIconButtonStyle.Fit);
			_editTitleIcon.SetIcon (EMIcons.Icons ().GetEditIcon ());
			_editTitleIcon.ClipToBounds = true;
			_editTitleIcon.AddClickHandler (delegate(double x, double y)
			{ 
				this.EditTitle ();
			});

			UIUtility.SetAccessibilityName(_editTitleIcon, "button_ExportSettingsViewController_EditTitle");

			View.AddSubview (_editTitleIcon);

			_mainTitle = new CPOverflowLabel (ContextId);
			_mainTitle.ClipToBounds = true;
			// The label starts with the current dashboard title; GetDocumentTitle reads the text
			// back from this label, not from _dashboardData.
			_mainTitle.SetText (_dashboardData.Title);
			_mainTitle.SetTextColor (CurrentTheme.ForegroundColor.Native);
			_mainTitle.SetBackgroundColor (CurrentTheme.MainBackgroundColor.Native);
			View.AddSubview(_mainTitle);

			_separatorV = new CPViewBase (ContextId);
			_separatorV.SetBackgroundColor (CurrentTheme.DividerColor.Native);
			AddSubview (_separatorV);

			_separatorH = new CPViewBase (ContextId);
			_separatorH.SetBackgroundColor (CurrentTheme.DividerColor.Native);
			AddSubview (_separatorH);

			_buttonArea = new CPButtonAreaView (ContextId);
            // When the button area changes size, a relayout re-measures it and the content above
            // it.
            _buttonArea.NotifySizeChangedBlock = () =>
			{ 
				this.TriggerLayout();
			};
			View.AddSubview (_buttonArea);

			// ExportButtonLocationRight is read only here at load, so the button's position is
			// fixed once the view is built.
			if (ExportButtonLocationRight)
			{
				_exportButton = _buttonArea.AddRightButton (null, DoneButtonText, delegate(double x, double y)
				{
					this.ExportDashboardData();
				}, CPIconButtonStyle.Filled);
			}
			else
			{
				_exportButton = _buttonArea.AddCenterButton (null, DoneButtonText, delegate(double x, double y)
				{
					this.ExportDashboardData();
				}, CPIconButtonStyle.Filled);
			}


			UIUtility.SetAccessibilityName(_exportButton, "doneButton");
			// Starting at false means the first LayoutSubviews calls ApplyLayoutForScreenSize only
			// if the width already counts as a small area.
			_isSmallScreen = false;
		}

        protected string GetDocumentTitle()
		{
			return _mainTitle.GetText ();
		}

		protected virtual bool ExportButtonLocationRight
		{
			get
			{
				return false;
            }
        }

		protected virtual bool HasHeaderContent
		{
			get
			{
				return true;
            }
        }
        public override void LayoutSubviews (double w, double h)
        {
            base.LayoutSubviews (w, h);

			// Comparing before assigning makes ApplyLayoutForScreenSize run only on transitions.
			if (_isSmallScreen != CurrentTheme.IsSmallArea (w))
			{
				_isSmallScreen = CurrentTheme.IsSmallArea (w);
				ApplyLayoutForScreenSize (_isSmallScreen);
			}

			// Content width inside a medium padding on each side, e.g. w 400 with _mediumPadding
			// 20 gives 360.
			_resolvedWidth = w - _mediumPadding * 2;
			_top = 0;

			if (HasHeaderContent)
			{
				_editTitleIcon.SetColor (ColorUtility.ConvertToNative (ColorUtility.LightenOrDarkenColor (CurrentTheme.ForegroundColor.Color, 0.2)));
				_editTitleIcon.CalculateSizeToFit ();
				_editTitleIconSize = _editTitleIcon.GetCalculatedWidth ();

				_mainTitle.SetBackgroundColor (CurrentTheme.MainBackgroundColor.Native);
				_mainTitle.SetTextColor (CurrentTheme.ForegroundColor.Native);

				_mainTitle.SetFont ((float)CurrentTheme.FontSizeH4, CurrentTheme.MediumFont);
				// Title width budget, e.g. _resolvedWidth 360, icon 24, _smallPadding 10 and right
				// content 0 leave 326.
				double maxTextWidth = _resolvedWidth - _editTitleIconSize - _smallPadding - GetRightHeaderContentWidth ();
				_mainTitle.CalculateSize (maxTextWidth);

				// Shrinking to the measured text width places the edit icon right after the text
				// instead of at the end of the budget.
				maxTextWidth = System.Math.Min (maxTextWidth, _mainTitle.GetCalculatedWidth ());

				double titleHeight = _mainTitle.GetCalculatedHeight();
				// Title and icon are both centered vertically in a row of _smallCellHeight that
				// starts at _top.
				double titleY = _top + _smallCellHeight/2 - titleHeight/2;
				_titleIconY = _top + _smallCellHeight/2 - _editTitleIconSize/2;

				base.View.MeasureView (_mainTitle, _mediumPadding, titleY, maxTextWidth, titleHeight, 1);
				base.View.MeasureView (_editTitleIcon, _mediumPadding + maxTextWidth + _smallPadding, _titleIconY, _editTitleIconSize, _editTitleIconSize, 1);


				LayoutRightHeaderContent (w, h);
				// The header row takes one _smallCellHeight on top of anything
				// LayoutRightHeaderContent already added to _top.
				_top += _smallCellHeight;
			}

			// The export button is sized first so the button area's height reflects its current
			// text.
			_exportButton.CalculateSizeToFit ();
			_bah = _buttonArea.GetCalculatedHeight (w);
			base.View.MeasureView (_buttonArea, 0, h - _bah, w, _bah, 1);

			// LayoutContent runs last so it sees the final _top and _bah.
			LayoutContent (w, h);
        }

		public void EditTitle ()
		{
			CPPopupManager.ShowTextEditorPopup (_mainTitle, _dashboardData.Title, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EditVisualizationTitle), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Done), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Cancel), EMIcons.Icons().GetEditIcon(), delegate (string title)
			{
				// An empty result leaves the title unchanged. A layout is triggered either way so
				// the header widths are recomputed.
				if (!title.Equals(""))
				{
					_dashboardData.Title = title;
					_mainTitle.SetText (_dashboardData.Title);
				}

				TriggerLayout();
			});
		}

		/* VIEW CONTROLLER BASE
		   ------------------------------------------------------------------------------- */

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

		public override bool HasNavBar
		{
			get
			{
				return true;
            }
        }

        protected override EscapeKeyCloseMode EscapeKeyMode
        {
            get
            {
                return EscapeKeyCloseMode.Immediate;
            }
        }

         /* CELL INTERACTIONS
		   ------------------------------------------------------------------------------- */

		public CPList CellResolveOverflowItems (CPGridViewCellBase cell)
		{
			return null;
        }

		protected virtual string ShowAnnotationEditor (CPAnnotationView anotationsEditor)
		{
			return anotationsEditor.Show (ResolveRootView());
        }

		/* ROOT VIEW
		   ------------------------------------------------------------------------------- */

		protected virtual CPViewBase ResolveRootView ()
		{
			return RVUtility.RootView (ContextId);
		}
    }
}
