/*
 * Base class for modal screens. Each screen has a header, an optional plus button in the header, a
 * Continue button area at the bottom that starts hidden, and an inner view that subclasses fill.
 * Presenters drive a screen through delegate properties: WhenReady fires from ViewDidLoad after
 * the close button is added, WhenDidAppear fires from ViewDidAppear, and HeaderButtonClicked and
 * DoneButtonClicked fire from button taps. Layout stacks the header, the inner view and, when
 * visible, the button area from top to bottom.
 */
namespace Infragistics
{
    public abstract class RPHeaderViewControllerBase : RPViewControllerBase
    {
        public RPHeaderViewControllerBase(string contextId) : base(contextId)
        {
        }
        private CPModalHeaderLabel _navigationHeader;
        public string Subtitle
        {
            set
            {
                // Writes to the header label, so it is usable only after LoadSubviews has created
                // the header.
                _navigationHeader.TextLabel.SetText(value);
            }
        }
        private CPIconLabelButton _headerRightButton;
        public CPViewBase HeaderButton
        {
            get
            {
                return _headerRightButton;
            }
        }
        private CPViewBase _innerView;
        public CPViewBase InnerView
        {
            get
            {
                return _innerView;
            }
        }
        public override void ViewDidLoad()
        {
            base.ViewDidLoad();

            // The close icon on the nav bar closes the screen directly, bypassing any presenter
            // callback.
            var closeButton = base.CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetCloseIcon(), (x, y) =>
            {
                Close();
            });
            AddRightBarButtonItem(closeButton);
            // Invoked without a null check, so a presenter must assign WhenReady before the view
            // loads.
            WhenReady();
        }
        private CPIconLabelButton _doneButton;
        private CPButtonAreaView _buttonArea;
        public override void LoadSubviews()
        {
            base.LoadSubviews();

            CPList items = new CPList();

            // The header button is created only if its handler is already set at load time.
            // SetHeaderButtonVisible and HeaderButtonText both use the button, so they work only
            // on screens that set the handler first.
            if (null != HeaderButtonClicked)
            {
                _headerRightButton = new CPIconLabelButton(this.ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.TintedLeft);
                _headerRightButton.SetIcon(EMIcons.Icons().GetPlusIcon());
                _headerRightButton.SetText("");
                // Looks up HeaderButtonClicked at click time, so reassigning the handler later
                // still takes effect.
                _headerRightButton.AddSelfReferenceClickHandler(button => HeaderButtonClicked());

                items.Add(_headerRightButton);
            }


            // "Title" is the initial header text until a presenter sets Title; tapping back routes
            // to BackClicked.
            _navigationHeader = new CPModalHeaderLabel(this.ContextId, "header", "Title", null, (x, y) => BackClicked(), items);
            _navigationHeader.ShowSeparator = true;
            View.AddSubview(_navigationHeader);

            _buttonArea = new CPButtonAreaView(ContextId);
            // When the button area changes size, layout runs again so the inner view's height
            // follows.
            _buttonArea.NotifySizeChangedBlock = () => TriggerLayout();
            View.AddSubview(_buttonArea);
            _doneButton = _buttonArea.AddCenterButton(null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ContinueLabel), (x, y) => DoneButtonClicked(), CPIconButtonStyle.Filled);

            // Continue starts disabled and hidden; presenters reveal and enable it through
            // SetDoneButtonVisible and SetDoneButtonEnabled.
            _doneButton.Disable();
            _buttonArea.IsHidden = true;

            _innerView = new CPViewBase(this.ContextId);
            View.AddSubview(_innerView);
        }
        public override void ViewDidAppear(bool animated)
        {
            base.ViewDidAppear(animated);
            WhenDidAppear?.Invoke();
        }
        public override void LayoutSubviews(double w, double h)
        {
            base.LayoutSubviews(w, h);

            _navigationHeader.CalculateSizeToFit(w);
            var headerH = _navigationHeader.GetCalculatedHeight();
            View.MeasureView(_navigationHeader, 0, 0, w, headerH);

            double buttonH = 0;
            // A hidden button area takes no height. Example: w=400, h=600, header 60, visible area
            // 80, margin 16 puts the inner view at (16, 60) with size 368×460.
            if (_buttonArea.IsHidden == false)
            {
                buttonH = _buttonArea.GetCalculatedHeight(w);
                // The area's top edge is computed from View.CurrentHeight rather than from h.
                View.MeasureView(_buttonArea, 0, View.CurrentHeight - buttonH, w, buttonH);
            }

            var marginLR = CurrentTheme.ResolvePaddingForModalGridContent(w);
            View.MeasureView(_innerView, marginLR, headerH, w - 2 * marginLR, h - headerH - buttonH);
        }
        protected override bool CustomNavBarExeperience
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
        public void SetHeaderButtonVisible(bool value)
        {
            _headerRightButton.IsHidden = !value;
        }
        public void SetDoneButtonVisible(bool value)
        {
            _buttonArea.IsHidden = !value;
            // Triggers layout so the inner view grows or shrinks into the space the button area
            // frees or takes.
            TriggerLayout();
        }
        public void ShowActivityIndicator()
        {
            ProgressHelper.ShowProgress(View);
        }
        public void HideActivityIndicator()
        {
            ProgressHelper.HideProgress(View);
        }
        public ExecutionBlock WhenReady { private get; set; }
        public ExecutionBlock WhenDidAppear { private get; set; }
        public ExecutionBlock HeaderButtonClicked { private get; set; }
        public string HeaderButtonText
        {
            set
            {
                _headerRightButton.SetText(value);
            }
        }

        public void ShowError(string message, bool close)
        {
            // After OK is pressed, the callback closes the whole screen only when close is true;
            // otherwise the user stays on it.
            CPPopupManager.AskRich(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), message, null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, CurrentTheme.ErrorColor.Native, null, (o) =>
                {
                    if (close)
                        Close();
                }, null);
        }

        public void SetDoneButtonEnabled(bool enabled)
        {
            if (enabled)
                _doneButton.Enable();
            else
                _doneButton.Disable();
        }

        public ExecutionBlock DoneButtonClicked { private get; set; }
    }
}
