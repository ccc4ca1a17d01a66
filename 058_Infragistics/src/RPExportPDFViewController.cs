/*
 * Adds PDF-only controls to the slides export screen: an orientation picker and a data-language
 * picker in the header, also reachable through the overflow menu. Choices are written straight
 * into the shared _dashboardData. The orientation popup gets this controller as its
 * OrientationStateDelegate and reports back through OrientationChanged. The header width and
 * layout overrides reuse the branding and overflow buttons and the paddings inherited from the
 * base class, and they rely on ViewDidLoad having created the buttons.
 */
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
    public class RPExportPDFViewController : RPExportSlidesViewController, OrientationStateDelegate
    {
		CPIconLabelButton _orientationButton;
		CPIconLabelButton _moreButton;
		bool _isLandscape;

        public RPExportPDFViewController(string contextId, RPExportDashboardObject dashboardData, string workspaceId) : base(contextId, dashboardData, workspaceId)
        {
            // Falls back to the user language when no data language is set, so the language list
            // has a current value to match against.
            _isLandscape = _dashboardData.IsLandscape;
            if (dashboardData.DataLanguage == null)
            {
                dashboardData.DataLanguage = dashboardData.UserLanguage;
            }
        }

        protected override string DoneButtonText
        {
            get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportPDF); }
        }

        protected override void OpenHelp()
        {
			 RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.ExportPDF);
        }

        protected override string SelectedSlideText
        {
            get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Page); }
        }

		protected override CPGridViewItemCell CreateSlidesHeaderCell(CPGridView grid) 
		{
            // The header cell is built once and cached; its counter text, such as "3/5", is set
            // only when the cell is created.
            if (_headerSlidesCell == null)
			{
				_headerSlidesCell = new SlideSectionHeaderCell(ContextId, "s", false);
				_headerSlidesCell.SetupHeader();
				_headerSlidesCell.SetSlideCounter(_includedSlides + "/" + _totalSlides);
			}

			return _headerSlidesCell;
		}

		public override void ViewDidLoad()
		{
			base.ViewDidLoad();

			_orientationButton = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.IconNoHighlight, true);
			_orientationButton.SetIcon(_isLandscape ? UIPathIcons.Icons().GetLandscapeIcon() : UIPathIcons.Icons().GetPortraitIcon());
			_orientationButton.SetText(NativeEMLocalizeUtil.Localize(_isLandscape ? EMLocalizationKeys.Landscape : EMLocalizationKeys.Portrait));
			_orientationButton.SetColor(CurrentTheme.ForegroundColor.Native);
			_orientationButton.AddClickHandler((x, y) =>
			{
				ShowOrientationOptions(_orientationButton);
			});
			View.AddSubview(_orientationButton);

			_moreButton = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleMedium);
			_moreButton.SetIcon(UIPathIcons.Icons().GetOverflowIcon());
			_moreButton.SetColor(CurrentTheme.ForegroundColor.Native);
			_moreButton.AddClickHandler((x, y) =>
			{
				ShowLanguageOptions(_moreButton);
			});
			View.AddSubview(_moreButton);

		}

		/// <summary>
		/// With branding visible, returns branding + orientation + more plus two small paddings;
		/// otherwise only the overflow button's width.
		/// </summary>
		protected override double GetRightHeaderContentWidth()
		{
			_moreButton.CalculateSizeToFit();
			_orientationButton.CalculateSizeToFit();
			_brandingButton.CalculateSizeToFit();
			_overflowButton.CalculateSizeToFit();
			if (!_brandingButton.IsHidden) 
			{
				return _brandingButton.GetCalculatedWidth() + _smallPadding + _orientationButton.GetCalculatedWidth() + _smallPadding + _moreButton.GetCalculatedWidth();
			} 
			else 
			{
				return _overflowButton.GetCalculatedWidth();
			}
		}

		/// <summary>
		/// Lays the buttons out from the right edge leftward: more, then orientation, then
		/// branding. The overflow button takes the same right-edge slot as more.
		/// </summary>
		protected override void LayoutRightHeaderContent(double w, double h)
		{
			// Measure More Options button
			_moreButton.CalculateSizeToFit();
			double calculatedWidth = _moreButton.GetCalculatedWidth();
			double x = w - calculatedWidth - _mediumPadding;
			View.MeasureView(_moreButton, x, _titleIconY, calculatedWidth, _editTitleIconSize);
			
			// Measure Format Button
			_orientationButton.CalculateSizeToFit();
			double cw = _orientationButton.GetCalculatedWidth();
			x = x - cw - _smallPadding;
			View.MeasureView(_orientationButton, x, _titleIconY, cw, _editTitleIconSize);

			// Measure Branding button
			_brandingButton.CalculateSizeToFit();
			cw = _brandingButton.GetCalculatedWidth();
			x = x - cw - _smallPadding;
			View.MeasureView(_brandingButton, x, _titleIconY, cw, _editTitleIconSize);
			// The branding icon is retinted with the dashboard colour on every layout.
			_brandingButton.SetIconColor(ColorUtility.ConvertToNative(_dashboardData.Color));

			// Measure Overflow Button
			_overflowButton.CalculateSizeToFit();
			View.MeasureView(_overflowButton, w - _overflowButton.GetCalculatedWidth() - _mediumPadding, _titleIconY, _overflowButton.GetCalculatedWidth(), _editTitleIconSize);
		}

        // Called in OrientationSelector - used for PDF Orientation
        public void OrientationChanged(bool isLandscape)
        {
            // Stored both locally and on the dashboard data, which is what the export reads.
            _isLandscape = isLandscape;
            _dashboardData.IsLandscape = _isLandscape;

            _orientationButton.SetIcon(_isLandscape ? UIPathIcons.Icons().GetLandscapeIcon() : UIPathIcons.Icons().GetPortraitIcon());

			_orientationButton.SetText(NativeEMLocalizeUtil.Localize(_isLandscape ? EMLocalizationKeys.Landscape : EMLocalizationKeys.Portrait));
			// Refreshes the label and reports the size change, since the landscape and portrait
			// labels can differ in width, then relayouts the header.
			_orientationButton.Update();
			_orientationButton.TriggerSizeChanged();
            TriggerLayout();

            Close(false);
        }

        protected override void ApplyLayoutForScreenSize(bool isSmallScreen)
        {
            base.ApplyLayoutForScreenSize(isSmallScreen);

            // Null checks allow this to run before ViewDidLoad has created the buttons; on small
            // screens both are hidden.
            if (_moreButton != null)
            {
                _moreButton.IsHidden = isSmallScreen;
            }
            if (_orientationButton != null)
            {
                _orientationButton.IsHidden = isSmallScreen;
            }
        }

        protected override void OverflowClickAction()
        {
			// Offers the same three choices, each anchored to the overflow button.
			var data = new CPList();
			data.Add(new CPPopupListItem(ContextId, null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Branding), null, o => { ShowBrandingOptions(_overflowButton); return true; }));
            data.Add(new CPPopupListItem(ContextId, null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Orientation), null, o => { ShowOrientationOptions(_overflowButton); return true; }));
            data.Add(new CPPopupListItem(ContextId, null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DataLanguage), null, o => { ShowLanguageOptions(_overflowButton); return true; }));

			CPPopupManager.ShowList(_overflowButton,_overflowButton, data);
        }

        void ShowOrientationOptions(CPViewBase relativeView)
        {
            var os = new OrientationSelector(ContextId, this, _isLandscape);

			// Popup size is a fixed 100 by 280, scaled by screen density.
			double w = NativeUIUtility.Utility().Densify(100);
			double h = NativeUIUtility.Utility().Densify(280);
			var displayTitle = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Orientation).ToUpper();

			CPPopupManager.ShowContentPopup(relativeView, null, os, w, h, htitle: displayTitle);
        }

        void ShowLanguageOptions(CPViewBase relativeView)
        {
			var list = new CPList();

			var locals = GetSupportedLocales();  
           
            for(int i=0; i < locals.Count;i++)
            {
                string locale = (string)locals[i];
                string currentLanguage = _dashboardData.DataLanguage;

                // A locale is checked on an exact match or when it equals the part before the
                // first hyphen; for example, "pt-BR" checks "pt".
                bool selected =  (currentLanguage == locale) || (NativeStringUtility.Split(currentLanguage, "-")[0] == locale);
				list.Add(new CPPopupListItem(ContextId, null, CPPopupListCheckLocation.Right, NativeEMLocalizeUtil.Localize("Language_" + locale), selected, locale, o => 
					{
						// The locale code was attached to the item as its data, so the click
						// stores the code itself.
						_dashboardData.DataLanguage = (string)o;
						return true;
					}, true));
			}

			CPPopupManager.ShowList(relativeView, relativeView, list, CPPopupPosition.Top, title: NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DataLanguage));
        }

        CPList GetSupportedLocales()
        {
            // A fixed list of ten codes; each code's display name comes from the "Language_" +
            // code localization key.
            CPList langs = new CPList();

            langs.Add("en");
            langs.Add("de");
            langs.Add("es");
            langs.Add("fr");
            langs.Add("it");
            langs.Add("ja");
            langs.Add("ms");
            langs.Add("nl");
            langs.Add("pt");
			langs.Add("ru");

            return langs;
        }
	}
}
