/*
 * Shows a captured image so the user can retitle, annotate or revert it, then save or share it as
 * a PNG or copy it to the clipboard. The constructor keeps two references to the image: the
 * working one that is shown and exported, and the original. Annotating replaces the working image
 * and revealing the revert button; revert puts the original back. ViewDidLoad creates every
 * subview and wires its handlers, so LayoutSubviews and ExportImage, which dereference those
 * views, depend on it having run first. Subclasses can override exporting, how the annotation
 * editor is shown and which root view popups attach to.
 */
using System.Windows.Media.Imaging;

namespace Infragistics
{
	public class RPExportImageViewController : ViewControllerBase
    {
		private CPGridViewItemTextBoxCell _exportLabelName;
		private CPScrollView _scrollView;
		private CPView _scrollViewContent;
		private CPImageView _imageView;
        private CPIconButton _annotateButton;
        private CPIconButton _revertButton;

        private CPButtonAreaView _buttonArea;
        private CPIconLabelButton _exportButton;
        private CPIconLabelButton _copyToClipboardButton;

		/// <summary>
		/// Image currently displayed, annotated, copied and exported; it is replaced by annotation
		/// and restored by revert.
		/// </summary>
		protected BitmapSource _exportImage;
		/// <summary>
		/// Kept unchanged from construction so revert can always return to the image the screen
		/// opened with, however many annotations were applied.
		/// </summary>
		private BitmapSource _originalExportImage;
		/// <summary>
		/// Caller-supplied size used only for the aspect ratio in LayoutSubviews; it is not updated
		/// when annotation replaces _exportImage.
		/// </summary>
		private double _imageWidth;
		private double _imageHeight;
		private string _exportScreenTitle;

		/// <summary>
		/// Fixed once in the constructor: when true the editable title box exists, takes layout
		/// space and supplies the export title.
		/// </summary>
		bool _showExportLabelButton;

		/// <summary>
		/// Id returned by ShowAnnotationEditor; the editor's cancel and done callbacks use it to
		/// close that popup.
		/// </summary>
		string _popupId;

		public RPExportImageViewController(string contextId, BitmapSource image, string title, double imageWidth, double imageHeight) : base(contextId)
        {
			_exportImage = image;
			_exportScreenTitle = title;
			_imageWidth = imageWidth;
			_imageHeight = imageHeight;
			_originalExportImage = _exportImage;
			// The title box is shown only outside SDK-embedded use; embedded hosts export with the
			// title passed in.
			_showExportLabelButton = !global::Reveal.Sdk.SdkUtility.IsEmbedded();
        }

		public override void ViewDidLoad()
		{
			base.ViewDidLoad();

			var strExport = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportImage);
            TitleIcon = EMIcons.Icons().GetExportIcon();
			Title = strExport;
			AddRightBarButtonItem(CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetCloseIcon(), (x,y) => { Close(); }));
			if(!global::Reveal.Sdk.SdkUtility.IsEmbedded())
			{
				AddRightBarButtonItem(CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetHelpIcon(), (x, y) => { OpenHelp(); }));
			}
			
			if (_showExportLabelButton)
			{
				// Created only under this flag, so every other use of _exportLabelName is guarded
				// by the same flag.
				_exportLabelName = new CPGridViewItemTextBoxCell(ContextId, CPTheme.ItemGuideStyleMedium, "exportTb");
				_exportLabelName.ClipToBounds = true;
                _exportLabelName.TextView.SetText(_exportScreenTitle);
				_exportLabelName.TextView.SetFont((float)CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
				_exportLabelName.TextView.SetHintText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EnterTitle));
				_exportLabelName.IsFocusable = true;
				View.AddSubview(_exportLabelName);
			}

            _scrollView = new CPScrollView(ContextId);
			View.AddSubview(_scrollView);

            _scrollViewContent = new CPView(ContextId);
            _scrollView.AddSubview(_scrollViewContent);

			_imageView = new CPImageView(ContextId);
			_imageView.SetImage(_exportImage);
			_imageView.SetImageVerticalAlignment(ImageVerticalAlignment.Top);
            _scrollViewContent.AddSubview(_imageView);

            _annotateButton = new CPIconButton(ContextId, CPTheme.ButtonGuideStyleMediumLarge, CPIconButtonStyle.AccentColorIconNone);
            _annotateButton.SetIcon(EMIcons.Icons().GetEditIcon());
			CurrentTheme.ApplyLevel3Shadow(_annotateButton.ShadowView);
			View.AddSubview(_annotateButton);
            // Reads the current _exportImage, so a second annotation starts from the already
            // annotated image rather than the original.
            _annotateButton.AddClickHandler((double x, double y) =>
			{
				double w = _exportImage.Width;
				double h = _exportImage.Height;
				var data = NativeImageUtility.GetImageData(_exportImage);
				// The first callback only closes the editor; the second converts the editor's
				// result into the new working image, shows it, reveals revert and closes the
				// editor.
				var annotationsEditor = new CPAnnotationView(ContextId, data, w, h, () =>
				{
					CPPopupManager.Manager(ContextId).ClosePopup(_popupId,true);
				}, (result) =>
				{
					_revertButton.IsHidden = false;
					_exportImage = NativeImageUtility.GetImageFromImageData(((BitmapSource)result));
                    _imageView.SetImage(_exportImage);
					CPPopupManager.Manager(ContextId).ClosePopup(_popupId, true);
                });
				// The id is stored after the editor is built, but the callbacks run only after the
				// popup is shown, so they see it.
				_popupId = ShowAnnotationEditor(annotationsEditor);

				RVAnalyticsUtility.Instance(ContextId).LogAnnotatedImage();
			});

            _revertButton = new CPIconButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.AccentColorIconNone);
            _revertButton.SetIcon(EMIcons.Icons().GetRevertIcon());
			_revertButton.SetAccentColor(new CPThemeColorSet(CurrentTheme.ItemBackgroundColor.Color));
			CurrentTheme.ApplyLevel3Shadow(_revertButton.ShadowView);
			// Hidden until an annotation is applied; the revert handler hides it again.
			_revertButton.IsHidden = true;
			View.AddSubview(_revertButton);
            _revertButton.AddClickHandler((double x, double y) =>
            {
            	_exportImage = _originalExportImage;
            	_imageView.SetImage(_exportImage);
            	_revertButton.IsHidden = true;
            });

			_buttonArea = new CPButtonAreaView(ContextId);
			// Layout depends on the button area's measured height, so any size change of that area
			// triggers a full relayout.
			_buttonArea.NotifySizeChangedBlock = () =>
			{
				TriggerLayout();
			};
			View.AddSubview(_buttonArea);

			// With clipboard support, copy sits left and export right; otherwise export is centred
			// alone. _exportButton is set in both branches, _copyToClipboardButton only in the
			// first.
			if (PlatformInfo.SupportsCopyImageToClipboard)
			{
				_copyToClipboardButton = _buttonArea.AddLeftButton(EMIcons.Icons().GetCopyIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CopyToClipboard), (x, y) =>
				{
					CopyImageToClipboard();
				}, CPIconButtonStyle.IconAndLabel);

				_exportButton = _buttonArea.AddRightButton(null, strExport, (x, y) =>
				{
					ExportImage();
				});
			}
			else
			{
				_exportButton = _buttonArea.AddCenterButton(null, strExport, (x, y) =>
				{
					ExportImage();
				});
			}
		}

		private void CopyImageToClipboard() 
		{
			RVUtility.Utility(ContextId).CopyNativeImageToClipboard(_exportImage, View);
		}

        /// <summary>
        /// Stacks the optional title box at the top, the button area at the bottom and the image
        /// between them, fitted to the free space and centred horizontally, with annotate and
        /// revert floating over the image's bottom-right corner.
        /// </summary>
        public override void LayoutSubviews(double w, double h)
		{
			base.LayoutSubviews(w, h);

			double padding = CurrentTheme.DisplayAreaPadding;
			double width = w - padding * 2.0f;
			double padding10 = CurrentTheme.Padding10;
			double padding20 = CurrentTheme.Padding20;
			double largeHit = CurrentTheme.LargeHitSize;
			double smallHit = CurrentTheme.SmallHitSize;

			// Running top edge; advanced past the title box when it is shown.
			double y = padding20;

            // Layout top label and button
			if (_showExportLabelButton)
			{
				View.MeasureView(_exportLabelName, padding, y, width, largeHit);
				y += largeHit + padding20;
			}

	        _exportButton.CalculateSizeToFit();
	        double exportButtonW = _exportButton.GetCalculatedWidth();
	        double exportButtonH = CurrentTheme.SmallHitSize;

	        double buttonAreaHeight = _buttonArea.GetCalculatedHeight(w);
	        View.MeasureView(_buttonArea, 0, (h - buttonAreaHeight), w, buttonAreaHeight);

			// Measure new scrollview and image view
			double availableHeight = h - y - buttonAreaHeight - padding20;
			// Width over height; a zero _imageHeight makes this infinite, or NaN when both are
			// zero.
			double ratio = _imageWidth * 1.0f / _imageHeight;

			// In this method scrollViewHeight holds the horizontal extent and scrollViewWidth the
			// vertical one, as the MeasureView calls below show.
			double scrollViewHeight = _imageWidth;
			double scrollViewWidth = _imageHeight;

			// Wide images fit the width first, then shrink to the height. Example: width 800,
			// availableHeight 300, image 1600x900 (ratio 1.78) gives 800 by 450; 450 exceeds 300,
			// so the result is 533 by 300.
			if (ratio > 1.0f)
			{
				scrollViewHeight = width;
                scrollViewWidth = (double)(width / ratio);

				if (scrollViewWidth > availableHeight)
				{
					scrollViewWidth = availableHeight;
                    scrollViewHeight = (double)(availableHeight * ratio);
				}
			}
			else
			{
				// Tall or square images fit the height first, then shrink to the width. Example:
				// availableHeight 600, width 200, ratio 0.5 gives 300 by 600; 300 exceeds 200, so
				// the result is 200 by 400.
				scrollViewWidth = availableHeight;
                scrollViewHeight = (double)(availableHeight * ratio);

				if (scrollViewHeight > width)
				{
					scrollViewHeight = width;
                    scrollViewWidth = (double)(width / ratio);
				}
			}

			View.MeasureView(_scrollView, ((double)w / 2) - (scrollViewHeight / 2), y, scrollViewHeight, scrollViewWidth);
			// Content size equals the frame, so the fitted image fills the scroll view.
			_scrollView.SetContentSize(scrollViewHeight, scrollViewWidth);
			
			_scrollViewContent.MeasureView(_imageView, 0, 0, scrollViewHeight, scrollViewWidth);

			// Measure annotate button
			double ab_height = System.Math.Min(h - buttonAreaHeight - padding20, y + scrollViewWidth);

			// The buttons anchor to the image's bottom edge (ab_height), capped so they stay above
			// the button area; annotate sits inside the right padding.
			double annotateButtonX = w - padding - padding20 - largeHit;

			// A radius of half the side turns each square button into a circle.
			_annotateButton.SetCornerRadius((double)largeHit / 2.0f);
			_annotateButton.ClipToBounds = true;

			_revertButton.SetCornerRadius((double)smallHit / 2.0f);
			_revertButton.ClipToBounds = true;

			View.MeasureView(_annotateButton, annotateButtonX, ab_height - largeHit - padding10, largeHit, largeHit);
			// Revert sits left of annotate and is vertically centred on it: annotate's centre is
			// ab_height - padding10 - largeHit/2, and revert's top is that centre minus
			// smallHit/2.
			View.MeasureView(_revertButton, annotateButtonX - smallHit - padding10, ab_height - ((double)largeHit / 2.0f) - ((double)smallHit / 2.0f) - padding10, smallHit, smallHit);
		}

        protected override bool CustomNavBarExeperience
        {
            get { return true; }
        }

        protected override bool HasTitleIcon
        {
            get { return true; }
        }

        public override bool HasNavBar
        {
            get { return true; }
        }

        protected override EscapeKeyCloseMode EscapeKeyMode
        {
            // Escape never closes this screen.
            get { return EscapeKeyCloseMode.NeverClose; }
        }

		/// <summary>
		/// Success and failure both hide progress and close the screen before the message; cancel
		/// only hides progress and reports, so the user stays on the screen and can try again.
		/// </summary>
		protected virtual void ExportImage()
		{
			ExecutionBlock success = () =>
			{
				ProgressHelper.HideProgress(View);
				Close();
				CPPopupManager.NotifyPositiveMessage(ResolveRootView(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportSuccess));
            };

			ExecutionBlock failure = () =>
			{
				ProgressHelper.HideProgress(View);
				Close();
				CPPopupManager.NotifyErrorMessage(ResolveRootView(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportFail));
			};

			ExecutionBlock cancel = () =>
			{
				ProgressHelper.HideProgress(View);
				CPPopupManager.NotifyErrorMessage(ResolveRootView(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportCancel));
			};

            ProgressHelper.ShowProgress(View);
			// Uses the typed title when the title box exists, otherwise the title given to the
			// constructor.
			string exportTitle = _showExportLabelButton ? _exportLabelName.TextView.GetText() : _exportScreenTitle;
			NativeUIUtility.Utility().SaveOrShareFile(_exportButton, _exportImage, exportTitle, ".png", ExportUtility.DefaultSdkExportPath, success, failure, cancel);
		}

		/// <summary>
		/// Hook that returns the popup id later used to close the editor.
		/// </summary>
		protected virtual string ShowAnnotationEditor(CPAnnotationView anotationsEditor)
		{
			return anotationsEditor.Show(ResolveRootView());
		}

		protected virtual CPViewBase ResolveRootView()
		{
			return RVUtility.RootView(ContextId);
		}

        private void OpenHelp()
        {
            RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.ExportImage);
        }
    }
}
