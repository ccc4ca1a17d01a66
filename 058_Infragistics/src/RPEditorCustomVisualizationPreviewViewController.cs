/*
 * Shows a modal screen that previews a custom visualization URL in an embedded browser and hands
 * the chosen URL and name back through a callback. The constructor only stores the URL, title,
 * callback and sample flag. ViewDidLoad builds every view and starts loading the URL, and
 * LayoutSubviews stacks the views from top to bottom. When the browser reports an error or a
 * "ready" message, BrowserFinishedLoading moves to the main thread, and FinishedLoading switches
 * the preview from its loading look to its loaded look. In sample mode the title cannot be edited
 * and the refresh button is hidden.
 */
using System;
using System.Linq;
using TorraRix.WPF;
using Infragistics.ReportPlus.DashboardControls.TemplateEditor;
using UI;
using CefSharp;
using CefSharp.Wpf;
using Infragistics.BootstrapReveal;

namespace Infragistics
{
    public class RPEditorCustomVisualizationPreviewViewController : RPViewControllerBase
    {
        private CPIconButton _backButton;

        private CPEditableTitle _vizTitleButton;
        private CPLabel _urlLabel;
        private CPTextView _urlTextBox;
        private CPLabel _mixedContentWarning;
        private CPView _borderBox;
        private CPIconButton _refreshButton;
        /// <summary>
        /// Has the same bounds as the browser container and is added to View after it, so once
        /// shown it sits over the loaded preview.
        /// </summary>
        private CPView _browserMask;
        private CPView _container;
        private CPJSExtensionBrowser _browser;

        private PathIconView _previewIcon;

        private CPView _progressContainer;

        /// <summary>
        /// Invoked with the URL and the visualization name when the load button is clicked, after
        /// the screen has closed.
        /// </summary>
        private DoubleObjectBlock _loadViz;

        private CPButtonAreaView _buttonArea;
        private CPIconLabelButton _loadVisualizationButton;
        private string _vizName;
        /// <summary>
        /// Holds the URL that was last loaded into the browser; only the refresh button replaces it
        /// with the text box contents.
        /// </summary>
        private string _url;
        private bool _isSample;

        /// <summary>
        /// Only stores the inputs; no view exists until ViewDidLoad runs.
        /// </summary>
        public RPEditorCustomVisualizationPreviewViewController(string contextId, string url, string title, DoubleObjectBlock loadViz, bool isSample) : base(contextId)
        {
            _url = url;
            _vizName = title;
            _loadViz = loadViz;
            _isSample = isSample;
        }

        public override void ViewDidLoad()
        {
            base.ViewDidLoad();

            TitleIcon = VizIcons.Icons().GetCustomVisualizationIcon(ContextId);
            Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CustomVisualization);
            
            // add close button to navbar
            AddRightBarButtonItem(CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetCloseIcon(), (x, y) =>
            {
                Close();
            }));

            // add back button
            _backButton = new CPIconButton(ContextId, CPTheme.ButtonGuideStyleMedium);
            _backButton.SetIcon(UIPathIcons.Icons().GetBackButtonArrowIcon());
            _backButton.AddClickHandler((x,y) =>
            {
                // Going back pops this screen without invoking the load callback.
                NavigationController.PopViewController(true);
            });
            View.AddSubview(_backButton);
            
            // add editable title, which allows user to name visualization
            _vizTitleButton = new CPEditableTitle(
                ContextId, 
                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.VisualizationName), 
                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.VisualizationName), 
                new ObjectBlock((newTitle) => 
                    {
                        // Keeps the edited name so that the load button passes it on.
                        _vizName = (string)newTitle;
                    }),
                    EMIcons.Icons().GetEditIcon(), 
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NameField), 
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Done), 
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Cancel), 
                    EMIcons.Icons().GetDoneColorlessIcon());

            _vizTitleButton.Title = _vizName;
            _vizTitleButton.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);

            // Sample visualizations keep their given name.
            _vizTitleButton.CanEdit(!_isSample);

            View.AddSubview(_vizTitleButton);            

            _borderBox = new CPView(ContextId);
            _borderBox.SetBorderWidth(CurrentTheme.BorderWidth1);
            _borderBox.SetBorderColor(CurrentTheme.DividerColor.Native);
            _borderBox.ClipToBounds = true;
            View.AddSubview(_borderBox);
            
            // add URL label
            _urlLabel = new CPLabel(ContextId);
            _urlLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.URL));
            _urlLabel.SetFont((float)CurrentTheme.FontSizeH4, CurrentTheme.MediumFont);
            View.AddSubview(_urlLabel);
            
            // add URL text box
            _urlTextBox = new CPTextView(ContextId);
            _urlTextBox.SetFont((float)CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
            _urlTextBox.SetHintText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CustomVizUrlHintText));
            _urlTextBox.SetTextColor(CurrentTheme.ForegroundColor.Native);
            _urlTextBox.SetHintTextColor(CurrentTheme.HintTextColor.Native);
            _urlTextBox.SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
            _urlTextBox.TextBoxPadding = CurrentTheme.Padding20;
            _urlTextBox.SetText(_url);
            
            // add warning label about mixed content
            _mixedContentWarning = new CPLabel(ContextId);
            _mixedContentWarning.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.MixedContentWarningMessage));
            _mixedContentWarning.SetFont((float)CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
            View.AddSubview(_mixedContentWarning);
            
            // update the UI if the URL text field changes
            _urlTextBox.RegisterTextChanged(() => {
                // An empty URL disables both load and refresh. The handler uses buttons that are
                // created later in this method, so it must not run before they exist.
                if (_urlTextBox.GetText().Equals("")) 
                {
                    _loadVisualizationButton.Disable();
                    _refreshButton.Disable();
                } 
                else 
                {
                    _loadVisualizationButton.Enable();
                    _refreshButton.Enable();
                }
                LayoutSubviews(View.CurrentWidth, View.CurrentHeight);
            });
            
            _borderBox.AddSubview(_urlTextBox);
            
            // add refresh button which loads the url typed into the box above
            _refreshButton = new CPIconButton(ContextId, CPTheme.ButtonGuideStyleMedium);
            _refreshButton.SetIcon(EMIcons.Icons().GetRefreshIcon());
            // When the button is hidden, LayoutSubviews gives its width to the URL box.
            _refreshButton.IsHidden = _isSample;
            _refreshButton.AddClickHandler((x,y) => {
                // Typing alone does not change _url; the new text only becomes the loaded and
                // returned URL once refresh is clicked.
                _url = _urlTextBox.GetText();
                _browser.LoadUrl(_url);
                LayoutSubviews(View.CurrentWidth, View.CurrentHeight);
            });

            View.AddSubview(_refreshButton);
            
            // container around custom visualization browser view
            _container = new CPView(ContextId);
            _container.SetBorderWidth(CurrentTheme.BorderWidth1);
            _container.SetBorderColor(CurrentTheme.DividerColor.Native);
            _container.SetCornerRadius((float)CurrentTheme.ItemCornerRadius);
            _container.ClipToBounds = true;
            View.AddSubview(_container);
            
            // set up browser view to display custom visualization
            _browser = new CPJSExtensionBrowser(ContextId);
            // An error also ends the loading state, so the spinner never stays up after a failed
            // load.
            _browser.MessageError = new ObjectBlock( (response) =>
            {
                BrowserFinishedLoading();
            });
            _browser.MessageReceived = new ObjectBlock( (response) =>
            {
                // handle custom visualization onMessage calls here
                CPJSONObject obj = CPJSONObject.CreateFromString((string)response);
                // Each message arrives as a JSON string, and only a "ready" message is acted on.
                string message = obj.ResolveStringForKey("message");
                if (message == "ready") {
                    if (obj.ContainsKey("formatting")) {
                        obj.ResolveBoolForKey("formatting");
                    }
                    // provide mock data to custom viz preview so the visualization has a chance to drawn against actual data
                    string mockData = "{\"metadata\":{},\"data\":[[0.0]]}";
                    _browser.SendData(mockData);
                    BrowserFinishedLoading();
                }
                
            });
            // Loading starts while the view is still being built; the progress indicator shown at
            // the end of this method covers the wait.
            _browser.LoadUrl(_url);
            _container.AddSubview(_browser);
            
            // add preview icon
            _previewIcon = new PathIconView(ContextId);
            _previewIcon.SetIcon(VizIcons.Icons().GetCustomVisualizationIcon(ContextId));
            _container.AddSubview(_previewIcon);
            
            // progress indicator
            _progressContainer = new CPView(ContextId);
            _container.AddSubview(_progressContainer);
            
            // add a mask around the preview viz which becomes visible once you've drawn a viz
            // this is to prevent users from clicking on potentially nefarious preview viz
            _browserMask = new CPView(ContextId);
            // Stays hidden until FinishedLoading, so it covers only a preview that has already
            // drawn.
            _browserMask.IsHidden = true;
            View.AddSubview(_browserMask);
            
            _buttonArea = new CPButtonAreaView(ContextId);
            // The button area's height decides how much room is left for the preview, so a size
            // change needs a fresh layout.
            _buttonArea.NotifySizeChangedBlock = () =>
            {
                TriggerLayout();
            };
            View.AddSubview(_buttonArea);


            string buttonText = null;
            // Samples get "Load". Otherwise an empty or null name means a new visualization
            // ("Create"), and any existing name means "Update".
            if (_isSample) 
            {
                buttonText = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LoadVisualization);    
            } 
            else if (_vizName == null || _vizName.Equals(""))
            {
                buttonText = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CreateVisualization);
            }
            else
            {
                buttonText = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.UpdateVisualization);
            }
            
            _loadVisualizationButton =_buttonArea.AddCenterButton(null, buttonText, delegate(double x, double y)
            {
                // The screen closes before the callback runs. The callback receives _url, the last
                // refreshed or initial URL, rather than any unrefreshed text in the box.
                Close();
                if (_loadViz != null)
                {
                    _loadViz(_url, _vizName);
                }
            }, CPIconButtonStyle.Default);

            // The callback given here hides the same progress container; FinishedLoading also
            // hides it once the browser responds.
            ProgressHelper.ShowProgress(_progressContainer, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LoadingPreview), () =>
            {
                ProgressHelper.HideProgress(_progressContainer);
            });
        }
        
        public override void LayoutSubviews(double w, double h)
        {
            base.LayoutSubviews(w, h);

            // Horizontal inset that depends on the available width; the URL row, warning and
            // preview are kept inside it.
            var modalPadding = CurrentTheme.ResolvePaddingForModal(w);

            double backButtonHeight = _backButton.GetCalculatedHeight();
            
            double iconPadding = CurrentTheme.Padding10;
            double padding = CurrentTheme.Padding20;
            
            double y = iconPadding;

            // Width offered to the editable title when measuring its height; the measured height
            // also centers the back button.
            double titleWidth = w - (modalPadding * 2) + iconPadding + backButtonHeight;
            var vizTitleHeight = _vizTitleButton.CalculateSize(titleWidth);

            double x = iconPadding;            
            // The back button is square, sized by its own height, and vertically centered on the
            // title row.
            View.MeasureView(_backButton, x, y + vizTitleHeight / 2 - backButtonHeight / 2, backButtonHeight, backButtonHeight);

            x += backButtonHeight + iconPadding;
            View.MeasureView(_vizTitleButton, x, y, _vizTitleButton.GetCalculatedWidth(), vizTitleHeight);

            y += padding + vizTitleHeight;
            
            _urlLabel.CalculateSizeToFit();
            var urlLabelHeight = _urlLabel.GetCalculatedHeight();
            View.MeasureView(_urlLabel, modalPadding + padding, y, _urlLabel.GetCalculatedWidth(), urlLabelHeight, CurrentTheme.RestOpacity);

            y += urlLabelHeight + padding;
            
            // A visible refresh button reserves its width plus Padding5 at the right of the URL
            // row; a hidden one reserves nothing, and the URL box takes the full row.
            double refreshButtonSpace = !_refreshButton.IsHidden ? backButtonHeight + CurrentTheme.Padding5 : 0;
            View.MeasureView(_refreshButton, w - modalPadding - backButtonHeight, y, backButtonHeight, backButtonHeight);
            View.MeasureView(_borderBox, modalPadding, y, w - (modalPadding * 2) - refreshButtonSpace, backButtonHeight);
            _borderBox.MeasureView(_urlTextBox, 0, 0, w - (modalPadding * 2) - refreshButtonSpace, backButtonHeight);

            y += backButtonHeight + iconPadding;

            _mixedContentWarning.CalculateSizeToFit(w - (modalPadding * 2));
            
            var warningLabelWidth = _mixedContentWarning.GetCalculatedWidth();

            // From here the variable holds the height of the mixed content warning.
            urlLabelHeight = _mixedContentWarning.GetCalculatedHeight();
            View.MeasureView(_mixedContentWarning, modalPadding + padding, y, warningLabelWidth, urlLabelHeight, CurrentTheme.RestOpacity);

            y += urlLabelHeight + padding;
            var buttonAreaCalculatedHeight = _buttonArea.GetCalculatedHeight(w);
            var spaceAvailable = h - y - buttonAreaCalculatedHeight - padding;

            // keep square aspect ratio, but don't let browser view get too big
            double size = Math.Min(NativeUIUtility.Utility().Densify(300), Math.Min(w - (modalPadding * 2), spaceAvailable));
            View.MeasureView(_browserMask, w / 2 - size / 2, y, size, size);
            View.MeasureView(_container, w / 2 - size / 2, y, size, size);
            _container.MeasureView(_browser, 0, 0, size, size);
            // The placeholder icon is half the preview's size, centered horizontally, and placed
            // one sixth down: at size 300 it spans 75 to 225 across and 50 to 200 down.
            _container.MeasureView(_previewIcon, size / 4, size / 6, size / 2, size / 2);
            // The progress strip runs along the bottom edge of the preview and is
            // ExtraLargeHitSize tall.
            _container.MeasureView(_progressContainer, 0, size - CurrentTheme.ExtraLargeHitSize, size, CurrentTheme.ExtraLargeHitSize);

            // The button area is pinned to the bottom at full width; its height was already
            // subtracted from spaceAvailable.
            View.MeasureView(_buttonArea, 0, h - buttonAreaCalculatedHeight ,w, buttonAreaCalculatedHeight);
        }

        /// <summary>
        /// Escape always closes this screen, and Backspace pops it.
        /// </summary>
        protected override EscapeKeyCloseMode EscapeKeyMode => EscapeKeyCloseMode.Always;

        protected override bool BackspaceCausesPop => true;
        
        private void BrowserFinishedLoading() 
        {
            // Browser callbacks are routed through ExecuteOnMainThread so that FinishedLoading
            // changes views on the main thread.
            NativeThreadUtility.ExecuteOnMainThread(() => {
                FinishedLoading();
            });
        }

        private void FinishedLoading() 
        {
            // Switches to the loaded look: the placeholder icon goes away, the mask covers the
            // preview, and the container turns transparent so the drawn visualization shows
            // through.
            _previewIcon.IsHidden = true;
            _browserMask.IsHidden = false;
            _container.SetBackgroundColor(ColorUtility.CreateNativeColor(0, 0, 0, 0));
            ProgressHelper.HideProgress(_progressContainer);
            LayoutSubviews(View.CurrentWidth, View.CurrentHeight);
        }

        protected override bool CustomNavBarExeperience => true;

        public override bool HasNavBar => true;

        protected override bool HasTitleIcon => true;

        protected override bool HideCustomBackButton => true;
    }
}
