/*
 * Abstract base for a dialog that collects an endpoint URL and a key, and enables its Connect
 * button once both are present and the URL is valid. Subclasses supply the title, the two label
 * localization keys, and the help and connect actions. ViewDidLoad builds a description, a
 * divider, two labeled text cells, optional help buttons and a bottom button area, and
 * LayoutSubviews stacks them from the top. Edits are committed only when a text cell loses focus:
 * the text is trimmed, stored in _urlValue or _pkValue, and the Connect state is re-evaluated.
 * Help buttons appear only outside embedded SDK use.
 */
using Reveal.Sdk;
using System.Collections.Generic;

namespace Infragistics
{
    public abstract class MLModelViewController : RPViewControllerBase
    {

        CPButtonAreaView _buttonArea;
        CPIconLabelButton _connectButton;
        CPIconLabelButton _urlHelpButton;
        CPIconLabelButton _pkHelpButton;
        CPLabel _descriptionLabel;
        CPLabel _urlLabel;
        CPLabel _pkLabel;
        /// <summary>
        /// Thin divider between the description and the input rows, laid out one densified unit
        /// tall.
        /// </summary>
        CPViewBase _sh;
        
        CPGridViewItemTextBoxCell _urlCell;
        CPGridViewItemTextBoxCell _pkCell;

        /// <summary>
        /// Current URL and key values; they are protected, so a subclass can set them before the
        /// view loads, and ViewDidLoad then copies any non-empty value into its text cell and the
        /// Connect state reflects it.
        /// </summary>
        protected string _urlValue;
        protected string _pkValue;

        /// <summary>
        /// Fields passed in by the caller; this class only stores them for subclasses.
        /// </summary>
        protected List<Infragistics.ReportPlus.DashboardModel.Field> _widgetFields;

        protected abstract void SetTitleAndIcon();
        protected abstract void OpenHelp();
        protected abstract string GetUrlLocalizationKey();
        protected abstract string GetPKLocalizationKey();
        protected abstract void OpenURLHelp();
        protected abstract void OpenApiKeyHelp();
        protected abstract void Connect();

        public MLModelViewController(string contextId, List<Infragistics.ReportPlus.DashboardModel.Field> widgetFields) : base(contextId)
        {
            _widgetFields = widgetFields;
        }

        public override void ViewDidLoad()
        {
            base.ViewDidLoad();

            this.View.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);

            // Each subclass sets its own title and icon here, before the nav bar buttons are
            // added.
            SetTitleAndIcon();

            AddRightBarButtonItem(CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetCloseIcon(),
                delegate (double x, double y)
            {
                Close();
            }));

            if (ShouldDisplayHelp())
            {
                AddRightBarButtonItem(CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetHelpIcon(), delegate (double x, double y)
                {
                    OpenHelp();
                }));
            }

            _descriptionLabel = new CPLabel(ContextId);
            _descriptionLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.MachineLearningConfigureModel));
            _descriptionLabel.SetTextWrapping(true);
            _descriptionLabel.SetFont((float)CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);

            View.AddSubview(_descriptionLabel);

            _sh = new CPViewBase(this.ContextId);
            _sh.SetBackgroundColor(CurrentTheme.DividerColor.Native);
            this.View.AddSubview(_sh);

            _urlLabel = new CPLabel(ContextId);
            _urlLabel.SetText(NativeEMLocalizeUtil.Localize(GetUrlLocalizationKey()));
            _urlLabel.ClipToBounds = true;
            _urlLabel.SetTextWrapping(true);
            _urlLabel.SetFont((float)CurrentTheme.FontSizeBody, CurrentTheme.BoldFont);

            View.AddSubview(_urlLabel);

            // Help buttons are created only when ShouldDisplayHelp is true, and LayoutSubviews
            // checks the same condition before measuring them, because the fields stay null
            // otherwise.
            if (ShouldDisplayHelp())
            {
                _urlHelpButton = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleSmall, CPIconButtonStyle.IconLeft);
                _urlHelpButton.SetIcon(EMIcons.Icons().GetHelpIcon());
                _urlHelpButton.AddClickHandler(delegate (double x, double y)
                {
                    OpenURLHelp();
                });
                View.AddSubview(_urlHelpButton);
            }

            _urlCell = new CPGridViewItemTextBoxCell(ContextId, true, CPTheme.ButtonGuideStyleSmall, "urlCell");
            _urlCell.ClipToBounds = true;
            _urlCell.TextView.SetTextColor(CurrentTheme.ForegroundColor.Native);
            _urlCell.TextView.SetFont((float)CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
            _urlCell.TextView.SetHintText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.MachineLearningURLHint));
            _urlCell.IsFocusable = true;
            _urlCell.TextView.TextBoxPadding = CurrentTheme.Padding10;

            if (!CPStringUtility.IsNullOrEmpty(_urlValue))
            {
                _urlCell.TextView.SetText(_urlValue);
            }

            // Validation runs when focus is lost rather than on each keystroke, so the Connect
            // state lags behind typing until the field is left.
            _urlCell.TextView.RegisterLostFocus(delegate ()
            {
                URLChanged();
            });

            UIUtility.SetAccessibilityName(_urlCell, "mlUrlTextBox");
            View.AddSubview(_urlCell);

            _pkLabel = new CPLabel(ContextId);
            _pkLabel.SetText(NativeEMLocalizeUtil.Localize(GetPKLocalizationKey()));
            _pkLabel.SetTextWrapping(true);
            _pkLabel.SetFont((float)CurrentTheme.FontSizeBody, CurrentTheme.BoldFont);

            View.AddSubview(_pkLabel);

            _pkCell = new CPGridViewItemTextBoxCell(ContextId, true, CPTheme.ButtonGuideStyleSmall, "urlCell");
            _pkCell.ClipToBounds = true;
            _pkCell.TextView.SetFont((float)CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
            _pkCell.TextView.SetHintText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.MachineLearningPKHint));
            _pkCell.IsFocusable = true;
            _pkCell.TextView.TextBoxPadding = CurrentTheme.Padding10;

            if (!CPStringUtility.IsNullOrEmpty(_pkValue))
            {
                _pkCell.TextView.SetText(_pkValue);
            }

            _pkCell.TextView.RegisterLostFocus(delegate ()
            {
                PKChanged();
            });

            UIUtility.SetAccessibilityName(_pkCell, "mlPkTextBox");
            View.AddSubview(_pkCell);

            if (ShouldDisplayHelp())
            {
                _pkHelpButton = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleSmall, CPIconButtonStyle.IconLeft);
                _pkHelpButton.SetIcon(EMIcons.Icons().GetHelpIcon());
                _pkHelpButton.AddClickHandler(delegate (double x, double y)
                {
                    OpenApiKeyHelp();
                });
                View.AddSubview(_pkHelpButton);
            }

            // When the button area changes size, the whole layout is rerun, because its height
            // decides where it sits at the bottom.
            _buttonArea = new CPButtonAreaView(ContextId);
            _buttonArea.NotifySizeChangedBlock = delegate ()
            {
                TriggerLayout();
            };
            View.AddSubview(_buttonArea);

            _connectButton = _buttonArea.AddCenterButton(null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Connect), delegate (double x, double y)
            {
                Connect();
            }, CPIconButtonStyle.Solid);

            // This must run after _connectButton exists; it sets the initial enabled state from
            // any preset values.
            ToggleConnectButton();
        }

        /// <summary>
        /// Reads the cell text, trims it and writes it back. If the trimmed text is not a valid
        /// URL, the cell is flagged with an error that has a null message; empty text clears any
        /// error. The value is stored even when it is invalid, and ToggleConnectButton then keeps
        /// Connect disabled.
        /// </summary>
        protected virtual void URLChanged()
        {
            var url = _urlCell.TextView.GetText();

            if (!CPStringUtility.IsNullOrEmpty(url))
            {
                url = NativeStringUtility.Trim(url);
                _urlCell.TextView.SetText(url);

                if (!NativeStringUtility.IsValidUrl(url))
                {
                    _urlCell.SetError(null);
                }
                else
                {
                    _urlCell.ClearError();
                }
            }
            else
            {
                _urlCell.ClearError();
            }

            _urlValue = url;
            
            ToggleConnectButton();
        }

        /// <summary>
        /// Uses the same trim-and-store step as URLChanged but checks no format, so any non-blank
        /// key is accepted.
        /// </summary>
        protected virtual void PKChanged()
        {
            var pk = _pkCell.TextView.GetText();

            if (!CPStringUtility.IsNullOrEmpty(pk))
            {
                pk = NativeStringUtility.Trim(pk);
                _pkCell.TextView.SetText(pk);
            }

            _pkValue = pk;

            ToggleConnectButton();
        }

        /// <summary>
        /// Connect is enabled only when both values are non-blank and the URL passes the URL check.
        /// For example, a valid URL with an empty key leaves it disabled.
        /// </summary>
        private void ToggleConnectButton()
        {
            if (CPStringUtility.IsBlank(_urlValue) || CPStringUtility.IsBlank(_pkValue) || !NativeStringUtility.IsValidUrl(_urlValue))
            {
                _connectButton.Disable();
            }
            else
            {
                _connectButton.Enable();
            }
        }

        /// <summary>
        /// Stacks rows from the top using a running y: description, divider, URL label row, URL
        /// cell, key label row, key cell. The button area is pinned to the bottom separately.
        /// </summary>
        public override void LayoutSubviews(double w, double h)
        {
            base.LayoutSubviews(w, h);

            bool isSmallArea = CurrentTheme.IsSmallArea(w);
            double padding = CurrentTheme.Padding10;

            double y = 0d;

            double x = CurrentTheme.DisplayAreaPadding;
            double width = w - 2d * x;

            _descriptionLabel.CalculateSizeToFit(width);
            double height = _descriptionLabel.GetCalculatedHeight();
            // The description is drawn at y = padding, but y advances by its height plus two
            // paddings, leaving one padding below it. For example, padding 10 and height 40 put
            // the divider at 60.
            View.MeasureView(_descriptionLabel, x, padding, width, height, CurrentTheme.RestOpacity);
            y += height + padding * 2d;

            View.MeasureView(_sh, x, y, width, NativeUIUtility.Utility().Densify(1d));
            y += NativeUIUtility.Utility().Densify(1d);

            double guide = CurrentTheme.ResolveItemGuide(CPTheme.ButtonGuideStyleSmall).Height;
            // Reserves room for a square help button of side guide, with one padding on each side
            // of it. This width is reserved even when help is hidden.
            double labelWidth = width - guide - 2d * padding;

            _urlLabel.CalculateSizeToFit(labelWidth);
            height = _urlLabel.GetCalculatedHeight();
            // The row is as tall as the taller of the label and the button, and each is centered
            // within it. For example, a label of 20 and a guide of 32 put the label 6 below the
            // row top.
            double largestButtonHeight = System.Math.Max(height, guide);

            View.MeasureView(_urlLabel, x,
                y + (largestButtonHeight - height) / 2d, labelWidth, height, CurrentTheme.RestOpacity);

            if (ShouldDisplayHelp())
            {
                View.MeasureView(_urlHelpButton, x + labelWidth + padding,
                    y + (largestButtonHeight - guide) / 2d, guide, guide);
            }

            y += largestButtonHeight;

            // Text cells use the large item guide on small areas and the extra large guide
            // otherwise; the key cell reuses this height.
            double urlHeight = CurrentTheme.ResolveItemGuide(isSmallArea ? CPTheme.ItemGuideStyleLarge : CPTheme.ItemGuideStyleExtraLarge).Height;
            View.MeasureView(_urlCell, x, y, width, urlHeight);
            y += urlHeight;

            _pkLabel.CalculateSizeToFit(labelWidth);
            height = _pkLabel.GetCalculatedHeight();
            largestButtonHeight = System.Math.Max(height, guide);

            View.MeasureView(_pkLabel, x,
                y + (largestButtonHeight - height) / 2d, labelWidth, height, CurrentTheme.RestOpacity);

            if (ShouldDisplayHelp())
            {
                View.MeasureView(_pkHelpButton, x + labelWidth + padding,
                    y + (largestButtonHeight - guide) / 2d, guide, guide);
            }

            y += largestButtonHeight;

            View.MeasureView(_pkCell, x, y, width, urlHeight);

            // Measured with the full view width rather than the padded width, because the button
            // area spans edge to edge.
            double bah = _buttonArea.GetCalculatedHeight(w);

            View.MeasureView(_buttonArea, 0d, h - bah, w, bah, 1d);
        }

        protected override bool CustomNavBarExeperience => true;
        protected override bool HasTitleIcon => true;
        /// <summary>
        /// Escape closes this dialog without confirmation, unlike the editor controllers, which ask
        /// first.
        /// </summary>
        protected override EscapeKeyCloseMode EscapeKeyMode => EscapeKeyCloseMode.CloseImmediately;

        /// <summary>
        /// Help is hidden when running embedded in the SDK; the check is evaluated again on each
        /// call.
        /// </summary>
        private static bool ShouldDisplayHelp()
        {
            return !global::Reveal.Sdk.SdkUtility.IsEmbedded();
        }
    }
}
