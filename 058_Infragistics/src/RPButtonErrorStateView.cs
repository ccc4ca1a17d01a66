using System;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.IO;
using Infragistics.ReportPlus.Model;
using Infragistics.ReportPlus.Resources;
using System.Linq;
using Infragistics.ReportPlus.Data;
#if __ANDROID__
using Android.Text.Style;
#elif __IOS__
using UIKit;
#endif

namespace Infragistics
{
    public class RPButtonErrorStateView : CPInteractionView, CPContentPopupDynamicSizingViewDelegate
    {
        CPLabel _shortTitleLabel;
        CPLabel _subTitleLabel;
        PathIconView _icon;
        InteractiveLabel _titleLabel;
        CPList _triggers;
        CPIconLabelButton _actionButton1;
        CPIconLabelButton _actionButton2;
        PathIcon _iconToShow;
        PathIcon _actionIcon1;
        PathIcon _actionIcon2;
        ObjectBlock _actionBlock1;
        ObjectBlock _actionBlock2;
        string _shortTextKey;
        string _titleText;
        string _subtitleText;
        string _actionText1;
        string _actionText2;

        string _popupId;
        bool _hasSecondaryAction;
        bool _inTooltipMode;
        bool _verticalLayoutInButtons;
        DashboardTheme _theme;

        double _padding;
        double _buttonH;

        double _calcW, _calcH, _availW, _availH;

        CPPopupPosition _tootipPosition;

        public RPButtonErrorStateView(string contextId, CPPopupPosition tootipPosition) : base(contextId)
        {
            _padding = CurrentTheme.Padding10;
            _tootipPosition = tootipPosition;
            _popupId = null;
            _icon = new PathIconView(ContextId);
            _icon.OutlineOnly = false;
            AddSubview(_icon);

            _shortTitleLabel = new CPLabel(ContextId);
            _shortTitleLabel.SetTextAlignment(CPLabel.CPLabelTextAlignment.Center);
            _shortTitleLabel.IsHidden = true;
            AddSubview(_shortTitleLabel);

            _titleLabel = new InteractiveLabel(ContextId);
            _titleLabel.SetTextWrapping(true);
            AddSubview(_titleLabel);

            _subTitleLabel = new CPLabel(ContextId);
            _subTitleLabel.SetTextAlignment(CPLabel.CPLabelTextAlignment.Center);
            _subTitleLabel.IsHidden = true;
            _subTitleLabel.SetTextClipping(true);
            AddSubview(_subTitleLabel);

            _actionButton1 = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleSmall, CPIconButtonStyle.FillOutline);
            AddSubview(_actionButton1);

            _actionButton2 = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleSmall, CPIconButtonStyle.FillOutline);
            _buttonH = _actionButton1.SizingGuide.Size;

            AddSubview(_actionButton2);

        }

        public void SetPopupId(string popupId)
        {
            _popupId = popupId;
        }

        public void SetTheme(DashboardTheme theme)
        {
            _theme = theme;
            _icon.SetIntColor(_theme.ForegroundColor);
            _icon.Render(false);
            _actionButton1.SetColor(_theme.ResolveNativeColor(_theme.ForegroundColor));
            _actionButton1.SetBorderColor(_theme.ResolveNativeColor(_theme.ForegroundColor));
            _actionButton2.SetColor(_theme.ResolveNativeColor(_theme.ForegroundColor));
            _actionButton2.SetBorderColor(_theme.ResolveNativeColor(_theme.ForegroundColor));
            _shortTitleLabel.SetTextColor(_theme.ResolveNativeColor(_theme.ForegroundColor));
            _titleLabel.SetColors(_theme.ForegroundColor, _theme.ForegroundColor);
            _subTitleLabel.SetTextColor(_theme.ResolveNativeColor(_theme.ForegroundColor));
        }

        void CalculateSizeInternal(double w)
        {
            var availableWidth = w - _padding * 2;
            SetElementsFontSize();

            _verticalLayoutInButtons = false;
            _actionButton1.CalculateSizeToFit();
            var a1 = _actionButton1.GetCalculatedWidth();
            _calcW = a1 + _padding * 2;
            if (_hasSecondaryAction)
            {
                _actionButton2.CalculateSizeToFit();
                var a2 = _actionButton2.GetCalculatedWidth();
                _calcW = a1 + _padding + a2;

                if (_inTooltipMode && _calcW > availableWidth)
                {
                    _calcW = System.Math.Max(a1, a2);
                    _verticalLayoutInButtons = true;
                }
            }
            _calcW = System.Math.Max(availableWidth, _calcW);

            _titleLabel.CalculateSizeToFit(_calcW);
            _subTitleLabel.CalculateSizeToFit(_calcW);

            var titleH = _titleLabel.GetCalculatedHeight();
            var subTitleH = _subTitleLabel.IsHidden ? 0 : _subTitleLabel.GetCalculatedHeight();
            var iconH = CurrentTheme.Padding40;
            _calcH = iconH + _padding + titleH + subTitleH
                + (subTitleH > 0 ? _padding : 0)
                + 4 * _padding + _buttonH + (_verticalLayoutInButtons ? (_buttonH + _padding) : 0);

        }

        void SetElementsFontSize()
        {
            var fontBody = CurrentTheme.FontSizeBody;
            _shortTitleLabel.SetFont((float)fontBody, CurrentTheme.BoldFont);
            _titleLabel.SetFont((float)fontBody, CurrentTheme.RegularFontName, CurrentTheme.BoldFontName);
            _subTitleLabel.SetFont((float)fontBody, CurrentTheme.RegularFont);
        }

        void ShowFullModeTooltip()
        {
            var tooltip = DuplicateEmptyState();
            tooltip._inTooltipMode = true;
            tooltip.CalculateSizeInternal(_availW);
            var popupId = CPPopupManager.ShowContentPopup(_icon, this, tooltip, tooltip._calcW + _padding * 2, tooltip._calcH, _tootipPosition);

            tooltip.SetPopupId(popupId);
        }

        RPButtonErrorStateView DuplicateEmptyState()
        {
            var result = new RPButtonErrorStateView(ContextId, _tootipPosition);
            result.SetTheme(_theme);
            result.SetPrimaryAction(_actionIcon1, _actionText1, _actionBlock1);
            if (_hasSecondaryAction)
            {
                result.SetSecondaryAction(_actionIcon2, _actionText2, _actionBlock2);
            }
            result.SetParameters(_iconToShow, _shortTextKey, _titleText, _triggers, _subtitleText, !_hasSecondaryAction);

            return result;
        }

        public void SetParameters(PathIcon icon, string shortTextKey, string title, CPList triggers, string subtitle, bool singleAction)
        {
            _icon.SetIcon(icon);
            _icon.Render(true);
            _iconToShow = icon;
            _shortTextKey = shortTextKey;
            _shortTitleLabel.SetText(NativeEMLocalizeUtil.Localize(shortTextKey));
            _titleLabel.SetText(title, triggers);
            _titleLabel.Render(true);
            _titleText = title;
            _triggers = triggers;
            SetSubTitle(subtitle);

            _hasSecondaryAction = !singleAction;

            TriggerSizeChanged();
        }

        public void SetSubTitle(string subtitle)
        {
            _subtitleText = subtitle;
            _subTitleLabel.IsHidden = CPStringUtility.IsNullOrEmpty(_subtitleText);
            _subTitleLabel.SetText(_subtitleText);
        }

        public void SetPrimaryAction(PathIcon icon, string text, ObjectBlock action)
        {
            _actionIcon1 = icon;
            _actionButton1.SetIcon(icon);
            _actionText1 = text;
            _actionButton1.IsHidden = false;
            _actionButton1.SetText(text);
            _actionBlock1 = action;

            _actionButton1.SetAccessibilityName("buttonPrimary_", text);
            _actionButton1.AddClickHandler((x, y) => {
                _actionBlock1?.Invoke(this);
                if (_popupId != null)
                {
                    CPPopupManager.Manager(ContextId).ClosePopup(_popupId, keepModal: false);
                }
            });
            _actionButton1.IconView.Render(true);
        }

        public void SetSecondaryAction(PathIcon icon, string text, ObjectBlock action)
        {
            _actionIcon2 = icon;
            _actionButton2.SetIcon(icon);
            _actionText2 = text;
            _hasSecondaryAction = true;
            _actionButton2.SetText(text);
            _actionBlock2 = action;

            _actionButton2.SetAccessibilityName("buttonSecondary_", text);
            if (action != null)
            {
                _actionButton2.AddClickHandler((x, y) => {
                    _actionBlock2?.Invoke(this);
                    if (_popupId != null)
                    {
                        CPPopupManager.Manager(ContextId).ClosePopup(_popupId, keepModal: false);
                    }
                });
            }

            _actionButton2.IconView.Render(true);
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            SetElementsFontSize();

            CalculateSizeInternal(w);

            var switchToModeTooltip = (_calcH > h || (_calcW + 2 * _padding > w)) && !_inTooltipMode;

            var titleH = _titleLabel.GetCalculatedHeight();
            var subTitleH = _subTitleLabel.IsHidden ? 0 : _subTitleLabel.GetCalculatedHeight();
            var iconH = CurrentTheme.Padding40;
            double y = (int)((h - _calcH) / 2d);
            y = y <= 0 ? _padding : y;

            _shortTitleLabel.IsHidden = !(switchToModeTooltip);
            _titleLabel.IsHidden = switchToModeTooltip;
            _subTitleLabel.IsHidden = switchToModeTooltip;
            _actionButton1.IsHidden = switchToModeTooltip;
            _actionButton2.IsHidden = switchToModeTooltip;

            if (switchToModeTooltip)
            {
                var availableW = w - _padding * 2;

                AddClickHandler((x, y2) => ShowFullModeTooltip());

                _shortTitleLabel.CalculateSizeToFit(availableW);
                var titleW = _shortTitleLabel.GetCalculatedHeight();
                var p3 = CurrentTheme.Padding3;
                y = (h - (iconH + titleW + p3)) / 2;
                MeasureView(_icon, w / 2 - iconH / 2, y, iconH, iconH, 1);
                y += iconH + p3;
                MeasureView(_shortTitleLabel, _padding, y, availableW, titleW, CurrentTheme.DisabledOpacity);
            }
            else
            {
                AddClickHandler(null);
                MeasureView(_icon, w / 2 - iconH / 2, y, iconH, iconH, 1);
                y += iconH + _padding;
                MeasureView(_titleLabel, (w - _titleLabel.GetCalculatedWidth()) / 2, y, _calcW, titleH, 1);
                y += titleH + _padding;
                if (!_subTitleLabel.IsHidden)
                {
                    var subW = _subTitleLabel.GetCalculatedWidth();
                    MeasureView(_subTitleLabel, (w - subW) / 2, y, subW, subTitleH, 1);
                    y += subTitleH + _padding;
                }

                var a1 = _actionButton1.GetCalculatedWidth();
                if (_hasSecondaryAction)
                {
                    var a2 = _actionButton2.GetCalculatedWidth();
                    if (_verticalLayoutInButtons)
                    {
                        var buttonW = System.Math.Max(a1, a2);
                        var x = (w - buttonW) / 2;
                        MeasureView(_actionButton1, x, y, buttonW, _buttonH, 1);
                        y = y + _buttonH + _padding;
                        MeasureView(_actionButton2, x, y, buttonW, _buttonH, 1);
                    }
                    else
                    {
                        var x = (w - (a1 + _padding + a2)) / 2;
                        MeasureView(_actionButton1, x, y, a1, _buttonH, 1);
                        x += a1 + _padding;
                        MeasureView(_actionButton2, x, y, a2, _buttonH, 1);
                    }
                }
                else
                {
                    MeasureView(_actionButton1, (w - a1) / 2, y, a1, _buttonH, 1);
                }

                _titleLabel.Render(true);
            }

        }

        public void Refresh()
        {
            TriggerSizeChanged();
        }

        public virtual void ApplyTheme(DashboardTheme theme)
        {
            SetTheme(theme);
        }

        public void ContentPopupContainerSizeChanged(double w, double h)
        {
            _availW = w;
            _availH = h;
        }

        public CPPopupPosition ForcedPopupPosition => CPPopupPosition.Containing;

        public bool CanContentPopupBeFullScreen()
        {
            return false;
        }
    }
}
