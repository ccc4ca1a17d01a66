/*
 * Draws an empty or error state for a widget area: an icon, a wrapping title that can hold
 * triggers, and a subtitle row that is either faded text or a clickable action button. SetTheme
 * must run before SetEmptyState or SetActionEmptyState, because both read _theme for colors. Each
 * setter stores its content and then lays the view out through SizeChanged. When the content fits,
 * the icon, title and subtitle are stacked and centred vertically. When it does not fit, only the
 * icon and a short title are shown, and clicking the view opens a popup holding a full-size copy
 * built by DuplicateEmptyState from the stored content.
 */
using Infragistics.ReportPlus.DashboardModel;
using System.Windows;
using System.Windows.Media;
using System.Windows.Controls;
using System;

namespace Infragistics
{
    public class RPLabelErrorStateView : CPInteractionView
    {
        CPLabel _shortTitleLabel;
        InteractiveLabel _titleLabel;
        CPGridViewItemCell _subtitleActionButton;
        PathIconView _icon;
        /// <summary>
        /// Callback run by the action button; it is read when the button is clicked, not when the
        /// button is set up.
        /// </summary>
        ExecutionBlock _actionBlock;
        /// <summary>
        /// True after SetActionEmptyState and false after SetEmptyState; it picks the fonts, the
        /// font scale and the fixed icon height in SizeChanged.
        /// </summary>
        bool ShowActionLayout;
        /// <summary>
        /// Decides whether the subtitle/button row is shown and whether it takes space in the
        /// content height.
        /// </summary>
        bool ShowActionButton;
        /// <summary>
        /// _triggers through _iconToShow keep the last content passed to a setter, so that
        /// DuplicateEmptyState can replay it.
        /// </summary>
        CPList _triggers;
        string _shortTextKey;
        string _titleText;
        string _subtitleText;
        /// <summary>
        /// Id of the popup that holds this view when it is a tooltip copy; it is used to close that
        /// popup after the action runs.
        /// </summary>
        string _popupId;
        PathIcon _iconToShow;
        DashboardTheme _theme;

        /// <summary>
        /// Adds the subviews in the order icon, short title, title, subtitle button; the short
        /// title starts hidden until the layout is too small. The default sizing caps the icon at
        /// 100 density units, uses half the smaller side, and leaves IconHeight at 0.
        /// </summary>
        public RPLabelErrorStateView(string contextId) : base(contextId)
        {
            _popupId = null;
            _icon = new PathIconView(ContextId);
            _icon.OutlineOnly = false;
            AddSubview(_icon);

            _shortTitleLabel = new CPLabel(ContextId);
            _shortTitleLabel.SetTextAlignment(TextAlignment.Center);
            _shortTitleLabel.IsHidden = true;
            AddSubview(_shortTitleLabel);

            _titleLabel = new InteractiveLabel(ContextId);
            _titleLabel.SetTextWrapping(true);
            AddSubview(_titleLabel);

            _subtitleActionButton = new CPGridViewItemCell(ContextId, CPTheme.ItemGuideStyleMedium, "x");
            _subtitleActionButton.TextLabel.SetTextAlignment(TextAlignment.Center);
            _subtitleActionButton.SetTextWrapping(true);
            // The subtitle text is wrapped, centred and aligned to the top of its cell so that
            // long text grows downward.
            _subtitleActionButton.AlignTextToTop = true;
            AddSubview(_subtitleActionButton);

            MaximumIconSize = NativeUIUtility.Utility().Densify(100);
            IconSizeFactor = 0.5;
            IconHeight = 0;
        }

        /// <summary>
        /// This serves as a cap in the case of the full screen state so that the icon doesn't grow to unreasonable sizes.
        /// </summary>
        public double MaximumIconSize { get; set; }

        /// <summary>
        /// This is the multiplier applied to the smaller side min(widget width, widget height) when calculating icon size.
        /// </summary>
        public double IconSizeFactor { get; set; }


        /// <summary>
        /// When above 0, SizeChanged reserves this height (scaled) below the icon instead of the
        /// actual icon height; at 0 the drawn icon height is used.
        /// </summary>
        public double IconHeight { get; set; }

        #region public interface overrides

        public void SetPopupId(string popupId)
        {
            _popupId = popupId;
        }

        /// <summary>
        /// A null theme throws at the ResolveNativeColor call. This also resets the button
        /// background, so MakeTransparent must be called after it to take effect.
        /// </summary>
        public void SetTheme(DashboardTheme theme)
        {
            _theme = theme;
            if (_subtitleActionButton != null)
            {
                _subtitleActionButton.SetBackgroundColor(_theme.ResolveNativeColor(_theme.WidgetBackgroundColor));
            }
        }

        #endregion // public interface overrides

        #region private implementation

        /// <summary>
        /// Shows a full copy of this state in a 300 by 200 density-scaled popup to the left of the
        /// view, then gives the copy the popup id so that its action can close the popup.
        /// </summary>
        void ShowFullModeTooltip(double w, double h)
        {
            RPLabelErrorStateView tooltipView = DuplicateEmptyState();
            string popupId = CPPopupManager.ShowContentPopup(this, this, tooltipView, NativeUIUtility.Utility().Densify(300), NativeUIUtility.Utility().Densify(200), CPPopupPosition.LEFT, null, null);
            tooltipView.SetPopupId(popupId);
        }
        /// <summary>
        /// The copy gets only the theme and the content; MaximumIconSize, IconSizeFactor and
        /// IconHeight stay at the constructor defaults.
        /// </summary>
        RPLabelErrorStateView DuplicateEmptyState()
        {
            RPLabelErrorStateView eview = new RPLabelErrorStateView(ContextId);
            eview.SetTheme(_theme);
            if (ShowActionLayout)
            {
                // Full screen w/ button version
                eview.SetActionEmptyState(_iconToShow, _shortTextKey, _titleText, _subtitleText, _triggers, _actionBlock);
            }
            else
            {
                // Full screen w/out button version
                eview.SetEmptyState(_iconToShow, _shortTextKey, _titleText, _subtitleText, _triggers);
            }
            return eview;
        }

        #endregion // private implementation
        #region public setters

        /// <summary>
        /// Sets up the widget-editor empty state with larger fixed sizing: 0.8 of the smaller side,
        /// capped at 333 density units, with 200 reserved below the icon. It then clears the click
        /// handler and disables the whole view.
        /// </summary>
        public void SetEmptyState()
        {
        // Initiate icon size and label positions for adding a widget
        // Since window height will vary depending on user configuration of application,
        // layout may fluctuate if not set initially.
        IconSizeFactor = 0.8;
        MaximumIconSize = NativeUIUtility.Utility().Densify(333);
        IconHeight = NativeUIUtility.Utility().Densify(200);

        string title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.WidgetEditorEmptyStateTitle);
        // The localized title is passed as both the short text key and the title, so the short
        // label shows the result of localizing it again.
        SetEmptyState(VizIcons.Icons().GetEditorEmptyStateIcon(ContextId), title, title, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.WidgetEditorEmptyStateSubtitle), null);

            AddClickHandler(null);
            Disable();
        }

        /// <summary>
        /// Non-action mode: the subtitle is a disabled cell with faded text. shortTextKey goes
        /// through Localize, while title and subText are shown as given. A null or empty subText
        /// does not clear ShowActionButton here.
        /// </summary>
        public void SetEmptyState(PathIcon icon, string shortTextKey, string title, string subText, CPList triggers)
        {
            ShowActionLayout = false;
            _icon.SetIcon(icon);
            _icon.Render(true);
            _iconToShow = icon;
            _shortTextKey = shortTextKey;
            _shortTitleLabel.SetText(NativeEMLocalizeUtil.Localize(shortTextKey));
            _titleLabel.SetText(title, triggers);
            _titleLabel.Render(true);
            _titleText = title;
            _triggers = triggers;
            _titleLabel.SetColors(_theme.ForegroundColor, _theme.ForegroundColor);
            _subtitleActionButton.TextLabel.SetText(subText);
            _subtitleText = subText;
            _subtitleActionButton.SetBackgroundColor(_theme.ResolveNativeColor(_theme.WidgetBackgroundColor));
            // Gives the subtitle a partially transparent foreground color so that it reads as
            // secondary text.
            _subtitleActionButton.TextLabel.SetTextColor(ColorUtility.ApplyAlphaToNativeColor(200, _theme.ResolveNativeColor(_theme.ForegroundColor)));
            // The cell is disabled so it cannot be clicked. The next two flags stop it from fading
            // further for being disabled or when touched.
            _subtitleActionButton.Disable();
            _subtitleActionButton.IgnoreDisabledOpacity = true;
            _subtitleActionButton.SupportsInteractionOpacity = false;
            if (!CPStringUtility.IsNullOrEmpty(subText))
            {
                ShowActionButton = true;
            }
            AddClickHandler(null);
            // Lays out again only when the view already has a positive size; before its first size
            // pass, SizeChanged will run later anyway.
            if( CurrentWidth > 0 && CurrentHeight > 0 )
            {
                SizeChanged(CurrentWidth, CurrentHeight);
            }
        }

        /// <summary>
        /// Action mode: blank actionText hides the button row. Non-blank text with an action shows
        /// accent-colored, clickable text. Non-blank text without an action shows plain foreground
        /// text and clears the handler. It always ends with a layout pass.
        /// </summary>
        public void SetActionEmptyState(PathIcon icon, string shortTextKey, string title, string actionText, CPList triggers, ExecutionBlock action)
        {
            ShowActionLayout = true;
            _actionBlock = action;
            _icon.SetIcon(icon);
            _icon.Render(true);
            _iconToShow = icon;
            _shortTextKey = shortTextKey;
            _shortTitleLabel.SetText(NativeEMLocalizeUtil.Localize(shortTextKey));
            _titleLabel.SetText(title, triggers);
            _titleLabel.Render(true);
            _titleText = title;
            _triggers = triggers;
            _titleLabel.SetColors(_theme.ForegroundColor, _theme.ForegroundColor);
            _subtitleText = actionText;

            if (CPStringUtility.IsBlank(actionText))
            {
                _subtitleActionButton.IsHidden = true;
                ShowActionButton = false;
                _subtitleActionButton.TextLabel.SetTextColor(_theme.ResolveNativeColor(_theme.ForegroundColor));
            }
            else
            {
                _subtitleActionButton.IsHidden = false;
                ShowActionButton = true;
                _subtitleActionButton.TextLabel.SetText(actionText);
                if (action != null)
                {
                    _subtitleActionButton.TextLabel.SetTextColor(CurrentTheme.AccentColorTextOnly.Native);
                    // The click runs the stored action and then closes the host popup, if this
                    // view sits in one, so the tooltip copy goes away after use.
                    _subtitleActionButton.AddClickHandler((x, y) => {
                        _actionBlock();
                        if (_popupId != null)
                        {
					        CPPopupManager.Manager(ContextId).ClosePopup(_popupId, false);
                        }
                    });
                    _subtitleActionButton.SetCursor(CPCursors.Hand);
                }
                else
                {
                    _subtitleActionButton.TextLabel.SetTextColor(_theme.ResolveNativeColor(_theme.ForegroundColor));
                    _subtitleActionButton.AddClickHandler(null);
                }
            }
            TriggerSizeChanged();
        }

        /// <summary>
        /// Computes every child frame from the width and height given. For example, with w=400,
        /// h=300, a factor of 0.5 and a cap of 100 at density 1, the icon is min(150,100)=100. In
        /// non-action mode the font is max(100*0.07=7, 18)=18 and the button font is
        /// (int)(18*0.75)=13.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            double padding = CurrentTheme.Padding10;
            double iconContainerWidth = w - (padding * 2);
            // The icon size is the smaller side times IconSizeFactor, truncated to a whole number
            // and then capped by MaximumIconSize.
            double iconHeight = (int)(Math.Min(w, h) * IconSizeFactor);
            iconHeight = Math.Min(iconHeight, MaximumIconSize);
            double iconHeightDip = Math.Min(iconHeight, NativeUIUtility.Utility().Densify(250));
            // Font size grows with the icon up to a 250-unit icon, with a floor of 13 in action
            // mode and 18 otherwise.
            int fontHeight = Math.Max((int)(NativeUIUtility.Utility().Dedensify(iconHeightDip) * (ShowActionLayout ? 0.04 : 0.07)), ShowActionLayout ? 13 : 18);
            _shortTitleLabel.SetFont(fontHeight, CurrentTheme.BoldFont);
            _titleLabel.SetFont(fontHeight, ShowActionLayout ? CurrentTheme.RegularFontName : CurrentTheme.BoldFontName, CurrentTheme.BoldFontName);         
            _subtitleActionButton.Font = ShowActionLayout ? CurrentTheme.BoldFont: CurrentTheme.RegularFont;
            _subtitleActionButton.OverrideFontSize = (float)(int)(fontHeight * (ShowActionLayout ? 1.0 : 0.75));
            
            _titleLabel.CalculateSizeToFit(iconContainerWidth);
            double titleLabelHeight = _titleLabel.GetCalculatedHeight();

            // For welcome page
            double secondaryPadding = ShowActionButton ? CurrentTheme.Padding10 : CurrentTheme.Padding20;
            double actionLabelHeight = _subtitleActionButton.SizingGuide.Height;

            // for welcome case
            if (ShowActionLayout)
            {
                // In action layout the icon height is fixed to Padding40 whatever the view size.
                iconHeight = CurrentTheme.Padding40;
            }
            // Total height is icon, gap and title, plus either two more gaps and one more title
            // height for the button row, or a single closing gap.
            double contentHeight = iconHeight + secondaryPadding + titleLabelHeight + (ShowActionButton ? (2 * secondaryPadding + titleLabelHeight) : secondaryPadding);
            // start in the middle
            double iconTop = (int)((h - contentHeight) / 2);
            iconTop = iconTop < 0 ? 0 : iconTop;
            // Content taller than the view switches to compact mode. For example, contentHeight
            // 200 with h=120 shows only the icon and the short title.
            bool isExtremelyVertical = contentHeight > h;
            _shortTitleLabel.IsHidden = !isExtremelyVertical;
            _titleLabel.IsHidden = isExtremelyVertical;
            _subtitleActionButton.IsHidden = isExtremelyVertical || !ShowActionButton;
            if (isExtremelyVertical)
            {
                // In compact mode the whole view opens the full version in a popup when clicked.
                AddClickHandler((x, y) => ShowFullModeTooltip(contentHeight, w));
                secondaryPadding = CurrentTheme.Padding10;
                _shortTitleLabel.CalculateSizeToFit(iconContainerWidth);
                double shortTitleLabelHeight = _shortTitleLabel.GetCalculatedHeight();
                double shortTitleLabelSpacing = CurrentTheme.Padding3;
                // Centres the icon and the short title together as one vertical block.
                iconTop = (h - (iconHeight + shortTitleLabelHeight + shortTitleLabelSpacing)) / 2;
                MeasureView(_icon, (w / 2) - (iconHeight / 2), iconTop, iconHeight, iconHeight);
                iconTop += iconHeight + shortTitleLabelSpacing;
                MeasureView(_shortTitleLabel, padding, iconTop, iconContainerWidth, shortTitleLabelHeight);
            }
            else
            {
                // Removes the popup click handler so that the full layout is not clickable.
                AddClickHandler(null);
                MeasureView(_icon, (w / 2) - (iconHeight / 2), iconTop, iconHeight, iconHeight);
                if( IconHeight > 0)
                {
                    double modIconHeight = IconHeight;

                    // When the icon has shrunk below its cap, the reserved height shrinks in the
                    // same ratio. For example, IconHeight 200, iconHeight 166.5 and
                    // MaximumIconSize 333 give 100.
                    if( MaximumIconSize > iconHeight )
                    {
                        modIconHeight = (IconHeight * iconHeight) / MaximumIconSize;
                    }
                    // This gap is added on top of the one added below, so the reserved space gets
                    // two gaps.
                    iconTop += modIconHeight + secondaryPadding;
                }
                else
                {
                    iconTop += (iconHeight);
                }
                iconTop += secondaryPadding;
                // Centres the title using its measured width, while the frame still gets the full
                // container width.
                MeasureView(_titleLabel, secondaryPadding + ((iconContainerWidth - _titleLabel.GetCalculatedWidth()) / 2), iconTop, iconContainerWidth, titleLabelHeight);
                iconTop += titleLabelHeight + secondaryPadding;
                if (!_subtitleActionButton.IsHidden)
                {
                    _subtitleActionButton.CalculateSizeToFit();
                    // The button spans the container width at its sizing-guide height.
                    MeasureView(_subtitleActionButton, secondaryPadding, iconTop, iconContainerWidth, actionLabelHeight);
                }

                _titleLabel.Render(true);
            }
        }

        /// <summary>
        /// Lays the view out again at its current size.
        /// </summary>
        public void RefreshView()
        {
            TriggerSizeChanged();
        }
        /// <summary>
        /// Recolors both labels. The subtitle gets the accent color only in action mode with a
        /// callback, and faded foreground in every other case.
        /// </summary>
        public virtual void ApplyTheme(DashboardTheme theme)
        {
            SetTheme(theme);
            _titleLabel.SetColors(theme.ForegroundColor, theme.ForegroundColor);
            _shortTitleLabel.SetTextColor(theme.ResolveNativeColor(theme.ForegroundColor));
            if (ShowActionLayout && _actionBlock != null)
            {
                _subtitleActionButton.TextLabel.SetTextColor(CurrentTheme.AccentColorTextOnly.Native);
            }
            else
            {
                _subtitleActionButton.TextLabel.SetTextColor(ColorUtility.ApplyAlphaToNativeColor(200, theme.ResolveNativeColor(theme.ForegroundColor)));
            }
        }
        /// <summary>
        /// Uses color integer 0 as a transparent background for the view and the button.
        /// </summary>
        public void MakeTransparent()
        {
            Color transparentColor = NativeColorUtility.ConvertIntToNativeColor(0);
            SetBackgroundColor(transparentColor);
            _subtitleActionButton.SetBackgroundColor(transparentColor);
        }
        #endregion // public setters
    }
}
