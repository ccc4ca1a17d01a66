/*
 * Fills a popup list row from a CPPopupListItem and decides which areas get laid out. ProcessItem
 * either sets up the custom icon view when the item has a badge or the standard icon otherwise,
 * then applies the name, styled text, description and enabled state. The Has* overrides and the
 * two layout overrides read that state. When the row has no text, the icon is centred in the
 * center content area instead of sitting on the left.
 */
namespace Infragistics
{
    public class CPPopupListViewCell : CPPopupListViewCellBase
    {
        private bool _hasText = false;
        private bool _hasStyledText = false;
        private CPList _styledText;

        public CPPopupListViewCell(string contextId, string identifier) : base(contextId, identifier)
        {
        }

        protected override void ProcessItem(CPPopupListItemBase item)
        {
            base.ProcessItem(item);
            // The cast throws if the item is any other CPPopupListItemBase type.
            var actualItem = (CPPopupListItem)item;

            _hasText = actualItem.Name != null && actualItem.Name.Length > 0;
            // _styledText is set only by SetStyledText, so it must be called before ProcessItem
            // for styled text to count. It keeps its value until SetStyledText is called again.
            _hasStyledText = _styledText != null && _styledText.Count > 0;

            if (actualItem.WrapDescription)
            {
                this.SubTextLabel.SetTextWrapping(true);
            }

            // A badge moves the icon into the custom icon view, and the standard IconView is
            // hidden so only one icon shows.
            if (actualItem.IconBadge != null)
            {
                SetCustomIcon(null, actualItem.Icon, actualItem.IconBadge, null);

                var iconView = this.CustomIconView.IconView;
                this.CustomIconView.IsHidden = false;
                iconView.OutlineOnly = actualItem.OutlineOnly;

                // In this branch a matching text colour means the icon takes the cell's foreground
                // colour.
                if (actualItem.TextColorMatchesIcon)
                    iconView.IconColor = this.ForegroundColor.Native;
                else
                    iconView.IconColor = ColorUtility.ConvertToNative(actualItem.IconColor);

                // A value of zero means no adjustment. If both lighten and darken are nonzero,
                // both are applied, lighten first.
                if (actualItem.IconDesaturatePercent != 0)
                {
                    iconView.DesaturatePercent = actualItem.IconDesaturatePercent;
                }
                if (actualItem.LightenIconColorByPercentage != 0)
                {
                    iconView.LightenOrDarkenIconColorByPercentage(true, actualItem.LightenIconColorByPercentage);
                }
                if (actualItem.DarkenIconColorByPercentage != 0)
                {
                    iconView.LightenOrDarkenIconColorByPercentage(false, actualItem.DarkenIconColorByPercentage);
                }

                // Render is called after every setting above so the drawn icon reflects them.
                iconView.Render(false);

                if (IconView != null)
                {
                    IconView.IsHidden = true;
                }
            }
            else
            {
                SetIconOutline(actualItem.OutlineOnly);
                SetIcon(actualItem.Icon);
                if (actualItem.AlwaysAnimateIcon)
                {
                    this.StartIconAnimation();
                }
                IconView.IsHidden = false;

                if (CustomIconView != null)
                {
                    CustomIconView.IsHidden = true;
                }

                // Here the relation is reversed: the item's icon colour becomes the whole cell's
                // colour through SetColor.
                if (actualItem.TextColorMatchesIcon)
                    this.SetColor(new CPThemeColor(actualItem.IconColor));
                else
                    this.SetIconColor(actualItem.IconColor);

                if (actualItem.IconDesaturatePercent != 0)
                {
                    this.SetIconDesaturatePercent(actualItem.IconDesaturatePercent);
                }
                if (actualItem.LightenIconColorByPercentage != 0)
                {
                    this.LightenOrDarkenIconColorByPercentage(true, actualItem.LightenIconColorByPercentage);
                }
                if (actualItem.DarkenIconColorByPercentage != 0)
                {
                    this.LightenOrDarkenIconColorByPercentage(false, actualItem.DarkenIconColorByPercentage);
                }

                this.RefreshIcon();
            }

            if (this.HasText)
            {
                TextLabel.SetTextAlignment(actualItem.TextAlignment);
                this.TextLabel.SetFont(actualItem.FontSize, actualItem.Font);
                // A name and styled text can both be applied; the styled text is set second and
                // also turns on wrapping.
                if (_hasText)
                {
                    TextLabel.SetText(actualItem.Name);
                }
                if (_hasStyledText)
                {
                    this.TextLabel.SetStyledText(_styledText);
                    this.TextLabel.SetTextWrapping(true);
                }
            }
            if (actualItem.Description != null && actualItem.Description.Length > 0)
            {
                SubTextLabel.SetText(actualItem.Description);
                SubTextLabel.SetTextAlignment(actualItem.TextAlignment);
            }
            else
            {
                // Setting null clears the label so no earlier description stays on it.
                SubTextLabel.SetText(null);
            }

            if (actualItem.IsDisabled)
            {
                Disable();
            }
            else
            {
                Enable();
            }
        }

        public void SetStyledText(CPList styledText)
        {
            _styledText = styledText;
        }

        private bool HasText
        {
            get
            {
                return _hasText || _hasStyledText;
            }
        }

        public override bool HasTextArea
        {
            get
            {
                return HasText;
            }
        }

        public override bool HasCenterContentArea
        {
            get
            {
                // A custom icon view that exists still counts here even while it is hidden.
                return base.HasCenterContentArea || HasIcon || CustomIconView != null;
            }
        }

        public override bool HasLeftContent
        {
            get
            {
                // Left content appears only when the row has text; a row without text places its
                // icon in the center area instead.
                return (base.HasLeftContent || HasCustomIcon) && this.HasText;
            }
        }

        protected override void LayoutLeftContentArea(int index, double x, CPItemLayoutGuide guide)
        {
            if(HasCustomIcon)
            {
                LayoutIcon(CustomIconView, IconLayoutIndex, index, x, guide);
            }
            base.LayoutLeftContentArea(index, x, guide);
        }

        protected override void LayoutCenterContentArea(double x, double w, double h, CPItemLayoutGuide guide)
        {
            if(HasText)
            {
                base.LayoutCenterContentArea(x, w, h, guide);
            }
            else
            {
                var iconView = ResolveIconView();
                if (iconView != null)
                {
                    // The icon's left edge is (x + w) / 2 minus half the button size. For example,
                    // x 0, w 200 and size 40 give 80.
                    this.LayoutIcon(iconView, 0, 0, (x + w) / 2 - guide.ButtonGuide.Size / 2, guide);
                }
            }
        }
    }
}
