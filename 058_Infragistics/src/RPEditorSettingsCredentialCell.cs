/*
 * A settings row that shows which account a data source uses: a right-aligned label, an optional
 * sub label, and a chevron. DataSet fills the labels from the item's Account, else from
 * DisplayString, else with a localized prompt. For an empty account, it asks the provider's
 * metadata client asynchronously whether Windows current-user authentication is supported, and
 * fills the labels in the callback. DisplayDropDown switches between a chevron-right in the right
 * content area and a chevron-down placed right after the labels. TextLabelAreaChanged right-aligns
 * the labels and returns the width left for the cell's text label.
 */
using System;
using System.Windows;

using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public class RPEditorSettingsCredentialCell : RPEditorSettingsBaseCell
    {
        private CPOverflowLabel _providerLabel;
        private CPOverflowLabel _providerSubLabel;
        private PathIconView _triggerIcon;
        /// <summary>
        /// Copied from the item's DisplayDropDown in DataSet. It drives layout, the right content
        /// area and the chevron icon.
        /// </summary>
        private bool _isDropDown;

        public RPEditorSettingsCredentialCell(String contextId, String cellId) : base(contextId, cellId)
        {
            this._providerLabel = new CPOverflowLabel(this.ContextId);
            this._providerLabel.SetFont((float)this.CurrentTheme.FontSizeBody, this.CurrentTheme.RegularFont);
            UIUtility.SetAccessibilityName(this._providerLabel, "cell_Credential_Credentials");
            this.ContentContainer.AddSubview(this._providerLabel);

            this._providerSubLabel = new CPOverflowLabel(this.ContextId);
            this._providerSubLabel.SetFont((float)this.CurrentTheme.FontSizeSecondary, this.CurrentTheme.RegularFont);
            UIUtility.SetAccessibilityName(this._providerLabel, "cell_Credential_ChooseAccount");
            this.ContentContainer.AddSubview(this._providerSubLabel);

            this._triggerIcon = new PathIconView(this.ContextId);
            this._triggerIcon.IconColor = this.CurrentTheme.ForegroundColor.Native;
            this._triggerIcon.SetIcon(UIPathIcons.Icons().GetChevronRightIcon());
            UIUtility.SetAccessibilityName(this._triggerIcon, "cell_Credential_DisclosureIcon");
            this.ContentContainer.AddSubview(this._triggerIcon);
        }

        public PathIconView TriggerIconView => this._triggerIcon;

        /// <summary>
        /// In drop-down mode the chevron is laid out next to the labels, so the row has no right
        /// content.
        /// </summary>
        public override bool HasRightContent => !this._isDropDown;

        protected override void LayoutRightContentArea(int index, double x, CPItemLayoutGuide guide)
        {
            base.LayoutRightContentArea(index, x, guide);
            if (!this._isDropDown)
            {
                this.LayoutIcon(this._triggerIcon, 0, index, x, guide);
            }
        }

        protected override double TextLabelAreaChanged(double x, double y, double w, double h)
        {
            base.TextLabelAreaChanged(x, y, w, h);

            this._providerLabel.CalculateSize(w);
            double calculatedWidth = this._providerLabel.GetCalculatedWidth();
            double calculatedHeight = this._providerLabel.GetCalculatedHeight();
            double origY = h / 2 - (calculatedHeight / 2);
            // Drop-down mode reserves the button guide's DropDownSize at the right for the
            // chevron.
            double maxWidthAvailable = w - (this._isDropDown ? this.SizingGuide.ButtonGuide.DropDownSize : 0);

            // Labels are right-aligned. For example, w = 300, DropDownSize 20 and a label 100 wide
            // give maxWidthAvailable 280, the label at 180, and 180 returned.
            double labelXPos = maxWidthAvailable - calculatedWidth;
            double labelWidth = calculatedWidth;
            if (!this._providerSubLabel.IsHidden)
            {
                this._providerSubLabel.CalculateSize(w);
                double subCalculatedWidth = this._providerSubLabel.GetCalculatedWidth();
                double subCalculatedHeight = this._providerSubLabel.GetCalculatedHeight();
                // With a sub label, the two labels are stacked and centered as a pair. Both align
                // on the wider one's left edge.
                origY = h / 2 - (calculatedHeight + subCalculatedHeight) / 2;
                labelWidth = Math.Max(calculatedWidth, subCalculatedWidth);
                labelXPos = maxWidthAvailable - labelWidth;
                this.ContentContainer.MeasureView(this._providerSubLabel, x + labelXPos, origY + calculatedHeight, subCalculatedWidth, subCalculatedHeight, this.ResolveOpacity(this.RestOpacity, true));
            }
            this.ContentContainer.MeasureView(this._providerLabel, x + labelXPos, origY, calculatedWidth, calculatedHeight, this.ResolveOpacity(this.RestOpacity, true));
            if (this._isDropDown)
            {
                double dropWidth = this.SizingGuide.ButtonGuide.DropDownSize;
                // The chevron sits right after the labels and is measured on the cell itself,
                // centered on its current height.
                this.MeasureView(this._triggerIcon, x + labelXPos + labelWidth, this.CurrentHeight / 2 - dropWidth / 2, dropWidth, dropWidth, this.ResolveOpacity(this.RestOpacity, true));
            }

            return maxWidthAvailable - labelWidth;
        }

        protected override void DataSet()
        {
            base.DataSet();
            RPEditorSettingsInfo info = (RPEditorSettingsInfo)this.Data;
            this._isDropDown = info.DisplayDropDown;
            // The sub label is reset first, so a reused cell shows no old sub text unless one of
            // the branches below sets it.
            this._providerSubLabel.SetText("");
            if (info.Account != null)
            {
                AccountMetadata accountMetadata = info.Account;
                if (accountMetadata is EmptyAccountMetadata)
				{
					// This request is asynchronous: the labels are set when the callback returns.
					// If the request fails, the labels are left as they were.
					MetadataProviderNativeClientFactory.MetadataProviderNativeClient(ContextId, info.AccountProvider, false).GetProviderMetadata(r =>
					{
						// Indicates if the given provider supports the expected Windows identity.
						bool isCurrentUserSupported = ((ProviderMetadata)r).IsWindowsCurrentUserAuthenticationSupported;

						//If the data provider doesn't have an account but supports Windows user authentication, then 
						//display the Windows account 
						this._providerLabel.SetText(isCurrentUserSupported ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.WindowsCredentials) : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NoAccount));
						// Windows-supported providers show no sub text. Otherwise the account
						// description appears under the no-account text.
						this._providerSubLabel.SetText(isCurrentUserSupported ? "" : accountMetadata.GetAccountDescription());
					}, e =>
       				{
					});
                }
                else
                {
                    this._providerLabel.SetText(accountMetadata.Name);
                    this._providerSubLabel.SetText(accountMetadata.GetAccountDescription());
                }
            }
            else if (!CPStringUtility.IsNullOrEmpty(info.DisplayString))
            {
                this._providerLabel.SetText(info.DisplayString);
                // The sub string is shown only when it differs from the main string, so the same
                // text is not repeated.
                if (info.DisplayString != info.DisplaySubString)
                {
                    this._providerSubLabel.SetText(info.DisplaySubString);
                }
            }
            else 
            { 
                // With nothing to show, the label prompts for a choice; the wording depends on
                // drop-down mode.
                this._providerLabel.SetText(this._isDropDown ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Choose) : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ChooseAccount));
            }

            String subLabelText = this._providerSubLabel.GetText();
            // A null or empty sub text hides the sub label, which switches TextLabelAreaChanged to
            // the single-label layout.
            this._providerSubLabel.IsHidden = subLabelText == null || subLabelText.Equals("");
            if (this._isDropDown)
            {
                // Drop-down mode swaps the chevron to point down.
                this._triggerIcon.SetIcon(UIPathIcons.Icons().GetChevronDownIcon());
            }
        }
    }
}
