#pragma warning disable 1591
namespace Infragistics.Reveal.Controls.Inputs
{
    #region XamInputGroup

    public partial class XamInputGroup : global::System.Windows.Controls.Control, global::System.Runtime.CompilerServices.IWidgetExternalObject, global::System.ComponentModel.INotifyPropertyChanged
    {
        internal virtual void OnImplementation_PropertyChanged(string propertyName)
        {
            switch(propertyName)
            {
                default:
                {
                    if (string.IsNullOrEmpty(propertyName))
                    {
                        this.SetValue(XamInputGroup.ActualBackgroundColorPropertyKey, this.Implementation.ActualBackgroundColor);
                        this.SetValue(XamInputGroup.ActualBorderColorPropertyKey, this.Implementation.ActualBorderColor);
                        this.SetValue(XamInputGroup.ActualBorderWidthPropertyKey, this.Implementation.ActualBorderWidth);
                        this.SetValue(XamInputGroup.ActualContentPaddingPropertyKey, this.Implementation.ActualContentPadding);
                        this.SetValue(XamInputGroup.ActualCornerRadiusPropertyKey, this.Implementation.ActualCornerRadius);
                        this.SetValue(XamInputGroup.ActualDensityPropertyKey, this.Implementation.ActualDensity);
                        this.SetValue(XamInputGroup.ActualFocusBorderColorPropertyKey, this.Implementation.ActualFocusBorderColor);
                        this.SetValue(XamInputGroup.ActualFocusBorderWidthPropertyKey, this.Implementation.ActualFocusBorderWidth);
                        this.SetValue(XamInputGroup.ActualFocusUnderlineColorPropertyKey, this.Implementation.ActualFocusUnderlineColor);
                        this.SetValue(XamInputGroup.ActualFocusUnderlineOpacityPropertyKey, this.Implementation.ActualFocusUnderlineOpacity);
                        this.SetValue(XamInputGroup.ActualFocusUnderlineRippleOpacityPropertyKey, this.Implementation.ActualFocusUnderlineRippleOpacity);
                        this.SetValue(XamInputGroup.ActualHoverUnderlineColorPropertyKey, this.Implementation.ActualHoverUnderlineColor);
                        this.SetValue(XamInputGroup.ActualHoverUnderlineOpacityPropertyKey, this.Implementation.ActualHoverUnderlineOpacity);
                        this.SetValue(XamInputGroup.ActualHoverUnderlineWidthPropertyKey, this.Implementation.ActualHoverUnderlineWidth);
                        this.SetValue(XamInputGroup.ActualIsExpandedPropertyKey, this.Implementation.ActualIsExpanded);
                        this.SetValue(XamInputGroup.ActualUnderlineColorPropertyKey, this.Implementation.ActualUnderlineColor);
                        this.SetCurrentValue(XamInputGroup.ActualUnderlineOpacityProperty, this.Implementation.ActualUnderlineOpacity);
                        this.SetValue(XamInputGroup.ActualUnderlineRippleColorPropertyKey, this.Implementation.ActualUnderlineRippleColor);
                        this.SetValue(XamInputGroup.ActualUnderlineRippleOpacityPropertyKey, this.Implementation.ActualUnderlineRippleOpacity);
                        this.SetValue(XamInputGroup.ActualUnderlineRippleWidthPropertyKey, this.Implementation.ActualUnderlineRippleWidth);
                        this.SetValue(XamInputGroup.ActualUnderlineWidthPropertyKey, this.Implementation.ActualUnderlineWidth);
                        this.SetCurrentValue(XamInputGroup.BackgroundColorProperty, this.Implementation.BackgroundColor);
                        this.SetCurrentValue(XamInputGroup.BaseThemeProperty, this.Implementation.BaseTheme);
                        this.SetCurrentValue(XamInputGroup.BorderColorProperty, this.Implementation.BorderColor);
                        this.SetCurrentValue(XamInputGroup.BorderTypeBackgroundColorProperty, this.Implementation.BorderTypeBackgroundColor);
                        this.SetCurrentValue(XamInputGroup.BorderTypeBorderColorProperty, this.Implementation.BorderTypeBorderColor);
                        this.SetCurrentValue(XamInputGroup.BorderTypeBorderWidthProperty, this.Implementation.BorderTypeBorderWidth);
                        this.SetCurrentValue(XamInputGroup.BorderTypeContentPaddingProperty, this.Implementation.BorderTypeContentPadding);
                        this.SetCurrentValue(XamInputGroup.BorderTypeCornerRadiusProperty, this.Implementation.BorderTypeCornerRadius);
                        this.SetCurrentValue(XamInputGroup.BorderTypeFocusBorderColorProperty, this.Implementation.BorderTypeFocusBorderColor);
                        this.SetCurrentValue(XamInputGroup.BorderTypeFocusBorderWidthProperty, this.Implementation.BorderTypeFocusBorderWidth);
                        this.SetCurrentValue(XamInputGroup.BorderTypeFocusUnderlineColorProperty, this.Implementation.BorderTypeFocusUnderlineColor);
                        this.SetCurrentValue(XamInputGroup.BorderTypeFocusUnderlineOpacityProperty, this.Implementation.BorderTypeFocusUnderlineOpacity);
                        this.SetCurrentValue(XamInputGroup.BorderTypeFocusUnderlineRippleOpacityProperty, this.Implementation.BorderTypeFocusUnderlineRippleOpacity);
                        this.SetCurrentValue(XamInputGroup.BorderTypeHoverUnderlineColorProperty, this.Implementation.BorderTypeHoverUnderlineColor);
                        this.SetCurrentValue(XamInputGroup.BorderTypeHoverUnderlineOpacityProperty, this.Implementation.BorderTypeHoverUnderlineOpacity);
                        this.SetCurrentValue(XamInputGroup.BorderTypeHoverUnderlineWidthProperty, this.Implementation.BorderTypeHoverUnderlineWidth);
                        this.SetCurrentValue(XamInputGroup.BorderTypeUnderlineColorProperty, this.Implementation.BorderTypeUnderlineColor);
                        this.SetCurrentValue(XamInputGroup.BorderTypeUnderlineOpacityProperty, this.Implementation.BorderTypeUnderlineOpacity);
                        this.SetCurrentValue(XamInputGroup.BorderTypeUnderlineRippleColorProperty, this.Implementation.BorderTypeUnderlineRippleColor);
                        this.SetCurrentValue(XamInputGroup.BorderTypeUnderlineRippleOpacityProperty, this.Implementation.BorderTypeUnderlineRippleOpacity);
                        this.SetCurrentValue(XamInputGroup.BorderTypeUnderlineRippleWidthProperty, this.Implementation.BorderTypeUnderlineRippleWidth);
                        this.SetCurrentValue(XamInputGroup.BorderTypeUnderlineWidthProperty, this.Implementation.BorderTypeUnderlineWidth);
                        this.SetCurrentValue(XamInputGroup.BorderWidthProperty, this.Implementation.BorderWidth);
                        this.SetCurrentValue(XamInputGroup.BoxTypeBackgroundColorProperty, this.Implementation.BoxTypeBackgroundColor);
                        this.SetCurrentValue(XamInputGroup.BoxTypeBorderColorProperty, this.Implementation.BoxTypeBorderColor);
                        this.SetCurrentValue(XamInputGroup.BoxTypeBorderWidthProperty, this.Implementation.BoxTypeBorderWidth);
                        this.SetCurrentValue(XamInputGroup.BoxTypeContentPaddingProperty, this.Implementation.BoxTypeContentPadding);
                        this.SetCurrentValue(XamInputGroup.BoxTypeCornerRadiusProperty, this.Implementation.BoxTypeCornerRadius);
                        this.SetCurrentValue(XamInputGroup.BoxTypeFocusBorderColorProperty, this.Implementation.BoxTypeFocusBorderColor);
                        this.SetCurrentValue(XamInputGroup.BoxTypeFocusBorderWidthProperty, this.Implementation.BoxTypeFocusBorderWidth);
                        this.SetCurrentValue(XamInputGroup.BoxTypeFocusUnderlineColorProperty, this.Implementation.BoxTypeFocusUnderlineColor);
                        this.SetCurrentValue(XamInputGroup.BoxTypeFocusUnderlineOpacityProperty, this.Implementation.BoxTypeFocusUnderlineOpacity);
                        this.SetCurrentValue(XamInputGroup.BoxTypeFocusUnderlineRippleOpacityProperty, this.Implementation.BoxTypeFocusUnderlineRippleOpacity);
                        this.SetCurrentValue(XamInputGroup.BoxTypeHoverUnderlineColorProperty, this.Implementation.BoxTypeHoverUnderlineColor);
                        this.SetCurrentValue(XamInputGroup.BoxTypeHoverUnderlineOpacityProperty, this.Implementation.BoxTypeHoverUnderlineOpacity);
                        this.SetCurrentValue(XamInputGroup.BoxTypeHoverUnderlineWidthProperty, this.Implementation.BoxTypeHoverUnderlineWidth);
                        this.SetCurrentValue(XamInputGroup.BoxTypeUnderlineColorProperty, this.Implementation.BoxTypeUnderlineColor);
                        this.SetCurrentValue(XamInputGroup.BoxTypeUnderlineOpacityProperty, this.Implementation.BoxTypeUnderlineOpacity);
                        this.SetCurrentValue(XamInputGroup.BoxTypeUnderlineRippleColorProperty, this.Implementation.BoxTypeUnderlineRippleColor);
                        this.SetCurrentValue(XamInputGroup.BoxTypeUnderlineRippleOpacityProperty, this.Implementation.BoxTypeUnderlineRippleOpacity);
                        this.SetCurrentValue(XamInputGroup.BoxTypeUnderlineRippleWidthProperty, this.Implementation.BoxTypeUnderlineRippleWidth);
                        this.SetCurrentValue(XamInputGroup.BoxTypeUnderlineWidthProperty, this.Implementation.BoxTypeUnderlineWidth);
                        this.SetCurrentValue(XamInputGroup.ContentPaddingProperty, this.Implementation.ContentPadding);
                        this.SetCurrentValue(XamInputGroup.CornerRadiusProperty, this.Implementation.CornerRadius);
                        this.SetCurrentValue(XamInputGroup.DensityProperty, this.Implementation.Density);
                        this.SetCurrentValue(XamInputGroup.DisplayTypeProperty, (global::Infragistics.Reveal.Controls.Inputs.InputGroupDisplayType)this.Implementation.DisplayType);
                        this.SetCurrentValue(XamInputGroup.FocusBorderColorProperty, this.Implementation.FocusBorderColor);
                        this.SetCurrentValue(XamInputGroup.FocusBorderWidthProperty, this.Implementation.FocusBorderWidth);
                        this.SetCurrentValue(XamInputGroup.FocusUnderlineColorProperty, this.Implementation.FocusUnderlineColor);
                        this.SetCurrentValue(XamInputGroup.FocusUnderlineOpacityProperty, this.Implementation.FocusUnderlineOpacity);
                        this.SetCurrentValue(XamInputGroup.FocusUnderlineRippleOpacityProperty, this.Implementation.FocusUnderlineRippleOpacity);
                        this.SetCurrentValue(XamInputGroup.HoverUnderlineColorProperty, this.Implementation.HoverUnderlineColor);
                        this.SetCurrentValue(XamInputGroup.HoverUnderlineOpacityProperty, this.Implementation.HoverUnderlineOpacity);
                        this.SetCurrentValue(XamInputGroup.HoverUnderlineWidthProperty, this.Implementation.HoverUnderlineWidth);
                        this.SetValue(XamInputGroup.InputHasValuePropertyKey, this.Implementation.InputHasValue);
                        this.SetCurrentValue(XamInputGroup.IsDisabledProperty, this.Implementation.IsDisabled);
                        this.SetCurrentValue(XamInputGroup.IsExpandedProperty, this.Implementation.IsExpanded);
                        this.SetValue(XamInputGroup.IsFocusedPropertyKey, this.Implementation.IsFocused);
                        this.SetValue(XamInputGroup.IsHoveredPropertyKey, this.Implementation.IsHovered);
                        this.SetCurrentValue(XamInputGroup.LineTypeBackgroundColorProperty, this.Implementation.LineTypeBackgroundColor);
                        this.SetCurrentValue(XamInputGroup.LineTypeBorderColorProperty, this.Implementation.LineTypeBorderColor);
                        this.SetCurrentValue(XamInputGroup.LineTypeBorderWidthProperty, this.Implementation.LineTypeBorderWidth);
                        this.SetCurrentValue(XamInputGroup.LineTypeContentPaddingProperty, this.Implementation.LineTypeContentPadding);
                        this.SetCurrentValue(XamInputGroup.LineTypeCornerRadiusProperty, this.Implementation.LineTypeCornerRadius);
                        this.SetCurrentValue(XamInputGroup.LineTypeFocusBorderColorProperty, this.Implementation.LineTypeFocusBorderColor);
                        this.SetCurrentValue(XamInputGroup.LineTypeFocusBorderWidthProperty, this.Implementation.LineTypeFocusBorderWidth);
                        this.SetCurrentValue(XamInputGroup.LineTypeFocusUnderlineColorProperty, this.Implementation.LineTypeFocusUnderlineColor);
                        this.SetCurrentValue(XamInputGroup.LineTypeFocusUnderlineOpacityProperty, this.Implementation.LineTypeFocusUnderlineOpacity);
                        this.SetCurrentValue(XamInputGroup.LineTypeFocusUnderlineRippleOpacityProperty, this.Implementation.LineTypeFocusUnderlineRippleOpacity);
                        this.SetCurrentValue(XamInputGroup.LineTypeHoverUnderlineColorProperty, this.Implementation.LineTypeHoverUnderlineColor);
                        this.SetCurrentValue(XamInputGroup.LineTypeHoverUnderlineOpacityProperty, this.Implementation.LineTypeHoverUnderlineOpacity);
                        this.SetCurrentValue(XamInputGroup.LineTypeHoverUnderlineWidthProperty, this.Implementation.LineTypeHoverUnderlineWidth);
                        this.SetCurrentValue(XamInputGroup.LineTypeUnderlineColorProperty, this.Implementation.LineTypeUnderlineColor);
                        this.SetCurrentValue(XamInputGroup.LineTypeUnderlineOpacityProperty, this.Implementation.LineTypeUnderlineOpacity);
                        this.SetCurrentValue(XamInputGroup.LineTypeUnderlineRippleColorProperty, this.Implementation.LineTypeUnderlineRippleColor);
                        this.SetCurrentValue(XamInputGroup.LineTypeUnderlineRippleOpacityProperty, this.Implementation.LineTypeUnderlineRippleOpacity);
                        this.SetCurrentValue(XamInputGroup.LineTypeUnderlineRippleWidthProperty, this.Implementation.LineTypeUnderlineRippleWidth);
                        this.SetCurrentValue(XamInputGroup.LineTypeUnderlineWidthProperty, this.Implementation.LineTypeUnderlineWidth);
                        this.SetCurrentValue(XamInputGroup.SearchTypeBackgroundColorProperty, this.Implementation.SearchTypeBackgroundColor);
                        this.SetCurrentValue(XamInputGroup.SearchTypeBorderColorProperty, this.Implementation.SearchTypeBorderColor);
                        this.SetCurrentValue(XamInputGroup.SearchTypeBorderWidthProperty, this.Implementation.SearchTypeBorderWidth);
                        this.SetCurrentValue(XamInputGroup.SearchTypeContentPaddingProperty, this.Implementation.SearchTypeContentPadding);
                        this.SetCurrentValue(XamInputGroup.SearchTypeCornerRadiusProperty, this.Implementation.SearchTypeCornerRadius);
                        this.SetCurrentValue(XamInputGroup.SearchTypeFocusBorderColorProperty, this.Implementation.SearchTypeFocusBorderColor);
                        this.SetCurrentValue(XamInputGroup.SearchTypeFocusBorderWidthProperty, this.Implementation.SearchTypeFocusBorderWidth);
                        this.SetCurrentValue(XamInputGroup.SearchTypeFocusUnderlineColorProperty, this.Implementation.SearchTypeFocusUnderlineColor);
                        this.SetCurrentValue(XamInputGroup.SearchTypeFocusUnderlineOpacityProperty, this.Implementation.SearchTypeFocusUnderlineOpacity);
                        this.SetCurrentValue(XamInputGroup.SearchTypeFocusUnderlineRippleOpacityProperty, this.Implementation.SearchTypeFocusUnderlineRippleOpacity);
                        this.SetCurrentValue(XamInputGroup.SearchTypeHoverUnderlineColorProperty, this.Implementation.SearchTypeHoverUnderlineColor);
                        this.SetCurrentValue(XamInputGroup.SearchTypeHoverUnderlineOpacityProperty, this.Implementation.SearchTypeHoverUnderlineOpacity);
                        this.SetCurrentValue(XamInputGroup.SearchTypeHoverUnderlineWidthProperty, this.Implementation.SearchTypeHoverUnderlineWidth);
                        this.SetCurrentValue(XamInputGroup.SearchTypeUnderlineColorProperty, this.Implementation.SearchTypeUnderlineColor);
                        this.SetCurrentValue(XamInputGroup.SearchTypeUnderlineOpacityProperty, this.Implementation.SearchTypeUnderlineOpacity);
                        this.SetCurrentValue(XamInputGroup.SearchTypeUnderlineRippleColorProperty, this.Implementation.SearchTypeUnderlineRippleColor);
                        this.SetCurrentValue(XamInputGroup.SearchTypeUnderlineRippleOpacityProperty, this.Implementation.SearchTypeUnderlineRippleOpacity);
                        this.SetCurrentValue(XamInputGroup.SearchTypeUnderlineRippleWidthProperty, this.Implementation.SearchTypeUnderlineRippleWidth);
                        this.SetCurrentValue(XamInputGroup.SearchTypeUnderlineWidthProperty, this.Implementation.SearchTypeUnderlineWidth);
                        this.SetCurrentValue(XamInputGroup.UnderlineColorProperty, this.Implementation.UnderlineColor);
                        this.SetCurrentValue(XamInputGroup.UnderlineOpacityProperty, this.Implementation.UnderlineOpacity);
                        this.SetCurrentValue(XamInputGroup.UnderlineRippleColorProperty, this.Implementation.UnderlineRippleColor);
                        this.SetCurrentValue(XamInputGroup.UnderlineRippleOpacityProperty, this.Implementation.UnderlineRippleOpacity);
                        this.SetCurrentValue(XamInputGroup.UnderlineRippleWidthProperty, this.Implementation.UnderlineRippleWidth);
                        this.SetCurrentValue(XamInputGroup.UnderlineWidthProperty, this.Implementation.UnderlineWidth);
                        
                        break;
                    }
                    break;
                }
                case "ActualBackgroundColor":
                {
                    this.SetValue(XamInputGroup.ActualBackgroundColorPropertyKey, this.Implementation.ActualBackgroundColor);
                    break;
                }
                case "ActualBorderColor":
                {
                    this.SetValue(XamInputGroup.ActualBorderColorPropertyKey, this.Implementation.ActualBorderColor);
                    break;
                }
                case "ActualBorderWidth":
                {
                    this.SetValue(XamInputGroup.ActualBorderWidthPropertyKey, this.Implementation.ActualBorderWidth);
                    break;
                }
                case "ActualContentPadding":
                {
                    this.SetValue(XamInputGroup.ActualContentPaddingPropertyKey, this.Implementation.ActualContentPadding);
                    break;
                }
                case "ActualCornerRadius":
                {
                    this.SetValue(XamInputGroup.ActualCornerRadiusPropertyKey, this.Implementation.ActualCornerRadius);
                    break;
                }
                case "ActualDensity":
                {
                    this.SetValue(XamInputGroup.ActualDensityPropertyKey, this.Implementation.ActualDensity);
                    break;
                }
                case "ActualFocusBorderColor":
                {
                    this.SetValue(XamInputGroup.ActualFocusBorderColorPropertyKey, this.Implementation.ActualFocusBorderColor);
                    break;
                }
                case "ActualFocusBorderWidth":
                {
                    this.SetValue(XamInputGroup.ActualFocusBorderWidthPropertyKey, this.Implementation.ActualFocusBorderWidth);
                    break;
                }
                case "ActualFocusUnderlineColor":
                {
                    this.SetValue(XamInputGroup.ActualFocusUnderlineColorPropertyKey, this.Implementation.ActualFocusUnderlineColor);
                    break;
                }
                case "ActualFocusUnderlineOpacity":
                {
                    this.SetValue(XamInputGroup.ActualFocusUnderlineOpacityPropertyKey, this.Implementation.ActualFocusUnderlineOpacity);
                    break;
                }
                case "ActualFocusUnderlineRippleOpacity":
                {
                    this.SetValue(XamInputGroup.ActualFocusUnderlineRippleOpacityPropertyKey, this.Implementation.ActualFocusUnderlineRippleOpacity);
                    break;
                }
                case "ActualHoverUnderlineColor":
                {
                    this.SetValue(XamInputGroup.ActualHoverUnderlineColorPropertyKey, this.Implementation.ActualHoverUnderlineColor);
                    break;
                }
                case "ActualHoverUnderlineOpacity":
                {
                    this.SetValue(XamInputGroup.ActualHoverUnderlineOpacityPropertyKey, this.Implementation.ActualHoverUnderlineOpacity);
                    break;
                }
                case "ActualHoverUnderlineWidth":
                {
                    this.SetValue(XamInputGroup.ActualHoverUnderlineWidthPropertyKey, this.Implementation.ActualHoverUnderlineWidth);
                    break;
                }
                case "ActualIsExpanded":
                {
                    this.SetValue(XamInputGroup.ActualIsExpandedPropertyKey, this.Implementation.ActualIsExpanded);
                    break;
                }
                case "ActualUnderlineColor":
                {
                    this.SetValue(XamInputGroup.ActualUnderlineColorPropertyKey, this.Implementation.ActualUnderlineColor);
                    break;
                }
                case "ActualUnderlineOpacity":
                {
                    this.SetCurrentValue(XamInputGroup.ActualUnderlineOpacityProperty, this.Implementation.ActualUnderlineOpacity);
                    break;
                }
                case "ActualUnderlineRippleColor":
                {
                    this.SetValue(XamInputGroup.ActualUnderlineRippleColorPropertyKey, this.Implementation.ActualUnderlineRippleColor);
                    break;
                }
                case "ActualUnderlineRippleOpacity":
                {
                    this.SetValue(XamInputGroup.ActualUnderlineRippleOpacityPropertyKey, this.Implementation.ActualUnderlineRippleOpacity);
                    break;
                }
                case "ActualUnderlineRippleWidth":
                {
                    this.SetValue(XamInputGroup.ActualUnderlineRippleWidthPropertyKey, this.Implementation.ActualUnderlineRippleWidth);
                    break;
                }
                case "ActualUnderlineWidth":
                {
                    this.SetValue(XamInputGroup.ActualUnderlineWidthPropertyKey, this.Implementation.ActualUnderlineWidth);
                    break;
                }
                case "BackgroundColor":
                {
                    this.SetCurrentValue(XamInputGroup.BackgroundColorProperty, this.Implementation.BackgroundColor);
                    break;
                }
                case "BaseTheme":
                {
                    this.SetCurrentValue(XamInputGroup.BaseThemeProperty, this.Implementation.BaseTheme);
                    break;
                }
                case "BorderColor":
                {
                    this.SetCurrentValue(XamInputGroup.BorderColorProperty, this.Implementation.BorderColor);
                    break;
                }
                case "BorderTypeBackgroundColor":
                {
                    this.SetCurrentValue(XamInputGroup.BorderTypeBackgroundColorProperty, this.Implementation.BorderTypeBackgroundColor);
                    break;
                }
                case "BorderTypeBorderColor":
                {
                    this.SetCurrentValue(XamInputGroup.BorderTypeBorderColorProperty, this.Implementation.BorderTypeBorderColor);
                    break;
                }
                case "BorderTypeBorderWidth":
                {
                    this.SetCurrentValue(XamInputGroup.BorderTypeBorderWidthProperty, this.Implementation.BorderTypeBorderWidth);
                    break;
                }
                case "BorderTypeContentPadding":
                {
                    this.SetCurrentValue(XamInputGroup.BorderTypeContentPaddingProperty, this.Implementation.BorderTypeContentPadding);
                    break;
                }
                case "BorderTypeCornerRadius":
                {
                    this.SetCurrentValue(XamInputGroup.BorderTypeCornerRadiusProperty, this.Implementation.BorderTypeCornerRadius);
                    break;
                }
                case "BorderTypeFocusBorderColor":
                {
                    this.SetCurrentValue(XamInputGroup.BorderTypeFocusBorderColorProperty, this.Implementation.BorderTypeFocusBorderColor);
                    break;
                }
                case "BorderTypeFocusBorderWidth":
                {
                    this.SetCurrentValue(XamInputGroup.BorderTypeFocusBorderWidthProperty, this.Implementation.BorderTypeFocusBorderWidth);
                    break;
                }
                case "BorderTypeFocusUnderlineColor":
                {
                    this.SetCurrentValue(XamInputGroup.BorderTypeFocusUnderlineColorProperty, this.Implementation.BorderTypeFocusUnderlineColor);
                    break;
                }
                case "BorderTypeFocusUnderlineOpacity":
                {
                    this.SetCurrentValue(XamInputGroup.BorderTypeFocusUnderlineOpacityProperty, this.Implementation.BorderTypeFocusUnderlineOpacity);
                    break;
                }
                case "BorderTypeFocusUnderlineRippleOpacity":
                {
                    this.SetCurrentValue(XamInputGroup.BorderTypeFocusUnderlineRippleOpacityProperty, this.Implementation.BorderTypeFocusUnderlineRippleOpacity);
                    break;
                }
                case "BorderTypeHoverUnderlineColor":
                {
                    this.SetCurrentValue(XamInputGroup.BorderTypeHoverUnderlineColorProperty, this.Implementation.BorderTypeHoverUnderlineColor);
                    break;
                }
                case "BorderTypeHoverUnderlineOpacity":
                {
                    this.SetCurrentValue(XamInputGroup.BorderTypeHoverUnderlineOpacityProperty, this.Implementation.BorderTypeHoverUnderlineOpacity);
                    break;
                }
                case "BorderTypeHoverUnderlineWidth":
                {
                    this.SetCurrentValue(XamInputGroup.BorderTypeHoverUnderlineWidthProperty, this.Implementation.BorderTypeHoverUnderlineWidth);
                    break;
                }
                case "BorderTypeUnderlineColor":
                {
                    this.SetCurrentValue(XamInputGroup.BorderTypeUnderlineColorProperty, this.Implementation.BorderTypeUnderlineColor);
                    break;
                }
                case "BorderTypeUnderlineOpacity":
                {
                    this.SetCurrentValue(XamInputGroup.BorderTypeUnderlineOpacityProperty, this.Implementation.BorderTypeUnderlineOpacity);
                    break;
                }
                case "BorderTypeUnderlineRippleColor":
                {
                    this.SetCurrentValue(XamInputGroup.BorderTypeUnderlineRippleColorProperty, this.Implementation.BorderTypeUnderlineRippleColor);
                    break;
                }
                case "BorderTypeUnderlineRippleOpacity":
                {
                    this.SetCurrentValue(XamInputGroup.BorderTypeUnderlineRippleOpacityProperty, this.Implementation.BorderTypeUnderlineRippleOpacity);
                    break;
                }
                case "BorderTypeUnderlineRippleWidth":
                {
                    this.SetCurrentValue(XamInputGroup.BorderTypeUnderlineRippleWidthProperty, this.Implementation.BorderTypeUnderlineRippleWidth);
                    break;
                }
                case "BorderTypeUnderlineWidth":
                {
                    this.SetCurrentValue(XamInputGroup.BorderTypeUnderlineWidthProperty, this.Implementation.BorderTypeUnderlineWidth);
                    break;
                }
                case "BorderWidth":
                {
                    this.SetCurrentValue(XamInputGroup.BorderWidthProperty, this.Implementation.BorderWidth);
                    break;
                }
                case "BoxTypeBackgroundColor":
                {
                    this.SetCurrentValue(XamInputGroup.BoxTypeBackgroundColorProperty, this.Implementation.BoxTypeBackgroundColor);
                    break;
                }
                case "BoxTypeBorderColor":
                {
                    this.SetCurrentValue(XamInputGroup.BoxTypeBorderColorProperty, this.Implementation.BoxTypeBorderColor);
                    break;
                }
                case "BoxTypeBorderWidth":
                {
                    this.SetCurrentValue(XamInputGroup.BoxTypeBorderWidthProperty, this.Implementation.BoxTypeBorderWidth);
                    break;
                }
                case "BoxTypeContentPadding":
                {
                    this.SetCurrentValue(XamInputGroup.BoxTypeContentPaddingProperty, this.Implementation.BoxTypeContentPadding);
                    break;
                }
                case "BoxTypeCornerRadius":
                {
                    this.SetCurrentValue(XamInputGroup.BoxTypeCornerRadiusProperty, this.Implementation.BoxTypeCornerRadius);
                    break;
                }
                case "BoxTypeFocusBorderColor":
                {
                    this.SetCurrentValue(XamInputGroup.BoxTypeFocusBorderColorProperty, this.Implementation.BoxTypeFocusBorderColor);
                    break;
                }
                case "BoxTypeFocusBorderWidth":
                {
                    this.SetCurrentValue(XamInputGroup.BoxTypeFocusBorderWidthProperty, this.Implementation.BoxTypeFocusBorderWidth);
                    break;
                }
                case "BoxTypeFocusUnderlineColor":
                {
                    this.SetCurrentValue(XamInputGroup.BoxTypeFocusUnderlineColorProperty, this.Implementation.BoxTypeFocusUnderlineColor);
                    break;
                }
                case "BoxTypeFocusUnderlineOpacity":
                {
                    this.SetCurrentValue(XamInputGroup.BoxTypeFocusUnderlineOpacityProperty, this.Implementation.BoxTypeFocusUnderlineOpacity);
                    break;
                }
                case "BoxTypeFocusUnderlineRippleOpacity":
                {
                    this.SetCurrentValue(XamInputGroup.BoxTypeFocusUnderlineRippleOpacityProperty, this.Implementation.BoxTypeFocusUnderlineRippleOpacity);
                    break;
                }
                case "BoxTypeHoverUnderlineColor":
                {
                    this.SetCurrentValue(XamInputGroup.BoxTypeHoverUnderlineColorProperty, this.Implementation.BoxTypeHoverUnderlineColor);
                    break;
                }
                case "BoxTypeHoverUnderlineOpacity":
                {
                    this.SetCurrentValue(XamInputGroup.BoxTypeHoverUnderlineOpacityProperty, this.Implementation.BoxTypeHoverUnderlineOpacity);
                    break;
                }
                case "BoxTypeHoverUnderlineWidth":
                {
                    this.SetCurrentValue(XamInputGroup.BoxTypeHoverUnderlineWidthProperty, this.Implementation.BoxTypeHoverUnderlineWidth);
                    break;
                }
                case "BoxTypeUnderlineColor":
                {
                    this.SetCurrentValue(XamInputGroup.BoxTypeUnderlineColorProperty, this.Implementation.BoxTypeUnderlineColor);
                    break;
                }
                case "BoxTypeUnderlineOpacity":
                {
                    this.SetCurrentValue(XamInputGroup.BoxTypeUnderlineOpacityProperty, this.Implementation.BoxTypeUnderlineOpacity);
                    break;
                }
                case "BoxTypeUnderlineRippleColor":
                {
                    this.SetCurrentValue(XamInputGroup.BoxTypeUnderlineRippleColorProperty, this.Implementation.BoxTypeUnderlineRippleColor);
                    break;
                }
                case "BoxTypeUnderlineRippleOpacity":
                {
                    this.SetCurrentValue(XamInputGroup.BoxTypeUnderlineRippleOpacityProperty, this.Implementation.BoxTypeUnderlineRippleOpacity);
                    break;
                }
                case "BoxTypeUnderlineRippleWidth":
                {
                    this.SetCurrentValue(XamInputGroup.BoxTypeUnderlineRippleWidthProperty, this.Implementation.BoxTypeUnderlineRippleWidth);
                    break;
                }
                case "BoxTypeUnderlineWidth":
                {
                    this.SetCurrentValue(XamInputGroup.BoxTypeUnderlineWidthProperty, this.Implementation.BoxTypeUnderlineWidth);
                    break;
                }
                case "ContentPadding":
                {
                    this.SetCurrentValue(XamInputGroup.ContentPaddingProperty, this.Implementation.ContentPadding);
                    break;
                }
                case "CornerRadius":
                {
                    this.SetCurrentValue(XamInputGroup.CornerRadiusProperty, this.Implementation.CornerRadius);
                    break;
                }
                case "Density":
                {
                    this.SetCurrentValue(XamInputGroup.DensityProperty, this.Implementation.Density);
                    break;
                }
                case "DisplayType":
                {
                    this.SetCurrentValue(XamInputGroup.DisplayTypeProperty, (global::Infragistics.Reveal.Controls.Inputs.InputGroupDisplayType)this.Implementation.DisplayType);
                    break;
                }
                case "FocusBorderColor":
                {
                    this.SetCurrentValue(XamInputGroup.FocusBorderColorProperty, this.Implementation.FocusBorderColor);
                    break;
                }
                case "FocusBorderWidth":
                {
                    this.SetCurrentValue(XamInputGroup.FocusBorderWidthProperty, this.Implementation.FocusBorderWidth);
                    break;
                }
                case "FocusUnderlineColor":
                {
                    this.SetCurrentValue(XamInputGroup.FocusUnderlineColorProperty, this.Implementation.FocusUnderlineColor);
                    break;
                }
                case "FocusUnderlineOpacity":
                {
                    this.SetCurrentValue(XamInputGroup.FocusUnderlineOpacityProperty, this.Implementation.FocusUnderlineOpacity);
                    break;
                }
                case "FocusUnderlineRippleOpacity":
                {
                    this.SetCurrentValue(XamInputGroup.FocusUnderlineRippleOpacityProperty, this.Implementation.FocusUnderlineRippleOpacity);
                    break;
                }
                case "HoverUnderlineColor":
                {
                    this.SetCurrentValue(XamInputGroup.HoverUnderlineColorProperty, this.Implementation.HoverUnderlineColor);
                    break;
                }
                case "HoverUnderlineOpacity":
                {
                    this.SetCurrentValue(XamInputGroup.HoverUnderlineOpacityProperty, this.Implementation.HoverUnderlineOpacity);
                    break;
                }
                case "HoverUnderlineWidth":
                {
                    this.SetCurrentValue(XamInputGroup.HoverUnderlineWidthProperty, this.Implementation.HoverUnderlineWidth);
                    break;
                }
                case "InputHasValue":
                {
                    this.SetValue(XamInputGroup.InputHasValuePropertyKey, this.Implementation.InputHasValue);
                    break;
                }
                case "IsDisabled":
                {
                    this.SetCurrentValue(XamInputGroup.IsDisabledProperty, this.Implementation.IsDisabled);
                    break;
                }
                case "IsExpanded":
                {
                    this.SetCurrentValue(XamInputGroup.IsExpandedProperty, this.Implementation.IsExpanded);
                    break;
                }
                case "IsFocused":
                {
                    this.SetValue(XamInputGroup.IsFocusedPropertyKey, this.Implementation.IsFocused);
                    break;
                }
                case "IsHovered":
                {
                    this.SetValue(XamInputGroup.IsHoveredPropertyKey, this.Implementation.IsHovered);
                    break;
                }
                case "LineTypeBackgroundColor":
                {
                    this.SetCurrentValue(XamInputGroup.LineTypeBackgroundColorProperty, this.Implementation.LineTypeBackgroundColor);
                    break;
                }
                case "LineTypeBorderColor":
                {
                    this.SetCurrentValue(XamInputGroup.LineTypeBorderColorProperty, this.Implementation.LineTypeBorderColor);
                    break;
                }
                case "LineTypeBorderWidth":
                {
                    this.SetCurrentValue(XamInputGroup.LineTypeBorderWidthProperty, this.Implementation.LineTypeBorderWidth);
                    break;
                }
                case "LineTypeContentPadding":
                {
                    this.SetCurrentValue(XamInputGroup.LineTypeContentPaddingProperty, this.Implementation.LineTypeContentPadding);
                    break;
                }
                case "LineTypeCornerRadius":
                {
                    this.SetCurrentValue(XamInputGroup.LineTypeCornerRadiusProperty, this.Implementation.LineTypeCornerRadius);
                    break;
                }
                case "LineTypeFocusBorderColor":
                {
                    this.SetCurrentValue(XamInputGroup.LineTypeFocusBorderColorProperty, this.Implementation.LineTypeFocusBorderColor);
                    break;
                }
                case "LineTypeFocusBorderWidth":
                {
                    this.SetCurrentValue(XamInputGroup.LineTypeFocusBorderWidthProperty, this.Implementation.LineTypeFocusBorderWidth);
                    break;
                }
                case "LineTypeFocusUnderlineColor":
                {
                    this.SetCurrentValue(XamInputGroup.LineTypeFocusUnderlineColorProperty, this.Implementation.LineTypeFocusUnderlineColor);
                    break;
                }
                case "LineTypeFocusUnderlineOpacity":
                {
                    this.SetCurrentValue(XamInputGroup.LineTypeFocusUnderlineOpacityProperty, this.Implementation.LineTypeFocusUnderlineOpacity);
                    break;
                }
                case "LineTypeFocusUnderlineRippleOpacity":
                {
                    this.SetCurrentValue(XamInputGroup.LineTypeFocusUnderlineRippleOpacityProperty, this.Implementation.LineTypeFocusUnderlineRippleOpacity);
                    break;
                }
                case "LineTypeHoverUnderlineColor":
                {
                    this.SetCurrentValue(XamInputGroup.LineTypeHoverUnderlineColorProperty, this.Implementation.LineTypeHoverUnderlineColor);
                    break;
                }
                case "LineTypeHoverUnderlineOpacity":
                {
                    this.SetCurrentValue(XamInputGroup.LineTypeHoverUnderlineOpacityProperty, this.Implementation.LineTypeHoverUnderlineOpacity);
                    break;
                }
                case "LineTypeHoverUnderlineWidth":
                {
                    this.SetCurrentValue(XamInputGroup.LineTypeHoverUnderlineWidthProperty, this.Implementation.LineTypeHoverUnderlineWidth);
                    break;
                }
                case "LineTypeUnderlineColor":
                {
                    this.SetCurrentValue(XamInputGroup.LineTypeUnderlineColorProperty, this.Implementation.LineTypeUnderlineColor);
                    break;
                }
                case "LineTypeUnderlineOpacity":
                {
                    this.SetCurrentValue(XamInputGroup.LineTypeUnderlineOpacityProperty, this.Implementation.LineTypeUnderlineOpacity);
                    break;
                }
                case "LineTypeUnderlineRippleColor":
                {
                    this.SetCurrentValue(XamInputGroup.LineTypeUnderlineRippleColorProperty, this.Implementation.LineTypeUnderlineRippleColor);
                    break;
                }
                case "LineTypeUnderlineRippleOpacity":
                {
                    this.SetCurrentValue(XamInputGroup.LineTypeUnderlineRippleOpacityProperty, this.Implementation.LineTypeUnderlineRippleOpacity);
                    break;
                }
                case "LineTypeUnderlineRippleWidth":
                {
                    this.SetCurrentValue(XamInputGroup.LineTypeUnderlineRippleWidthProperty, this.Implementation.LineTypeUnderlineRippleWidth);
                    break;
                }
                case "LineTypeUnderlineWidth":
                {
                    this.SetCurrentValue(XamInputGroup.LineTypeUnderlineWidthProperty, this.Implementation.LineTypeUnderlineWidth);
                    break;
                }
                case "SearchTypeBackgroundColor":
                {
                    this.SetCurrentValue(XamInputGroup.SearchTypeBackgroundColorProperty, this.Implementation.SearchTypeBackgroundColor);
                    break;
                }
                case "SearchTypeBorderColor":
                {
                    this.SetCurrentValue(XamInputGroup.SearchTypeBorderColorProperty, this.Implementation.SearchTypeBorderColor);
                    break;
                }
                case "SearchTypeBorderWidth":
                {
                    this.SetCurrentValue(XamInputGroup.SearchTypeBorderWidthProperty, this.Implementation.SearchTypeBorderWidth);
                    break;
                }
                case "SearchTypeContentPadding":
                {
                    this.SetCurrentValue(XamInputGroup.SearchTypeContentPaddingProperty, this.Implementation.SearchTypeContentPadding);
                    break;
                }
                case "SearchTypeCornerRadius":
                {
                    this.SetCurrentValue(XamInputGroup.SearchTypeCornerRadiusProperty, this.Implementation.SearchTypeCornerRadius);
                    break;
                }
                case "SearchTypeFocusBorderColor":
                {
                    this.SetCurrentValue(XamInputGroup.SearchTypeFocusBorderColorProperty, this.Implementation.SearchTypeFocusBorderColor);
                    break;
                }
                case "SearchTypeFocusBorderWidth":
                {
                    this.SetCurrentValue(XamInputGroup.SearchTypeFocusBorderWidthProperty, this.Implementation.SearchTypeFocusBorderWidth);
                    break;
                }
                case "SearchTypeFocusUnderlineColor":
                {
                    this.SetCurrentValue(XamInputGroup.SearchTypeFocusUnderlineColorProperty, this.Implementation.SearchTypeFocusUnderlineColor);
                    break;
                }
                case "SearchTypeFocusUnderlineOpacity":
                {
                    this.SetCurrentValue(XamInputGroup.SearchTypeFocusUnderlineOpacityProperty, this.Implementation.SearchTypeFocusUnderlineOpacity);
                    break;
                }
                case "SearchTypeFocusUnderlineRippleOpacity":
                {
                    this.SetCurrentValue(XamInputGroup.SearchTypeFocusUnderlineRippleOpacityProperty, this.Implementation.SearchTypeFocusUnderlineRippleOpacity);
                    break;
                }
                case "SearchTypeHoverUnderlineColor":
                {
                    this.SetCurrentValue(XamInputGroup.SearchTypeHoverUnderlineColorProperty, this.Implementation.SearchTypeHoverUnderlineColor);
                    break;
                }
                case "SearchTypeHoverUnderlineOpacity":
                {
                    this.SetCurrentValue(XamInputGroup.SearchTypeHoverUnderlineOpacityProperty, this.Implementation.SearchTypeHoverUnderlineOpacity);
                    break;
                }
                case "SearchTypeHoverUnderlineWidth":
                {
                    this.SetCurrentValue(XamInputGroup.SearchTypeHoverUnderlineWidthProperty, this.Implementation.SearchTypeHoverUnderlineWidth);
                    break;
                }
                case "SearchTypeUnderlineColor":
                {
                    this.SetCurrentValue(XamInputGroup.SearchTypeUnderlineColorProperty, this.Implementation.SearchTypeUnderlineColor);
                    break;
                }
                case "SearchTypeUnderlineOpacity":
                {
                    this.SetCurrentValue(XamInputGroup.SearchTypeUnderlineOpacityProperty, this.Implementation.SearchTypeUnderlineOpacity);
                    break;
                }
                case "SearchTypeUnderlineRippleColor":
                {
                    this.SetCurrentValue(XamInputGroup.SearchTypeUnderlineRippleColorProperty, this.Implementation.SearchTypeUnderlineRippleColor);
                    break;
                }
                case "SearchTypeUnderlineRippleOpacity":
                {
                    this.SetCurrentValue(XamInputGroup.SearchTypeUnderlineRippleOpacityProperty, this.Implementation.SearchTypeUnderlineRippleOpacity);
                    break;
                }
                case "SearchTypeUnderlineRippleWidth":
                {
                    this.SetCurrentValue(XamInputGroup.SearchTypeUnderlineRippleWidthProperty, this.Implementation.SearchTypeUnderlineRippleWidth);
                    break;
                }
                case "SearchTypeUnderlineWidth":
                {
                    this.SetCurrentValue(XamInputGroup.SearchTypeUnderlineWidthProperty, this.Implementation.SearchTypeUnderlineWidth);
                    break;
                }
                case "UnderlineColor":
                {
                    this.SetCurrentValue(XamInputGroup.UnderlineColorProperty, this.Implementation.UnderlineColor);
                    break;
                }
                case "UnderlineOpacity":
                {
                    this.SetCurrentValue(XamInputGroup.UnderlineOpacityProperty, this.Implementation.UnderlineOpacity);
                    break;
                }
                case "UnderlineRippleColor":
                {
                    this.SetCurrentValue(XamInputGroup.UnderlineRippleColorProperty, this.Implementation.UnderlineRippleColor);
                    break;
                }
                case "UnderlineRippleOpacity":
                {
                    this.SetCurrentValue(XamInputGroup.UnderlineRippleOpacityProperty, this.Implementation.UnderlineRippleOpacity);
                    break;
                }
                case "UnderlineRippleWidth":
                {
                    this.SetCurrentValue(XamInputGroup.UnderlineRippleWidthProperty, this.Implementation.UnderlineRippleWidth);
                    break;
                }
                case "UnderlineWidth":
                {
                    this.SetCurrentValue(XamInputGroup.UnderlineWidthProperty, this.Implementation.UnderlineWidth);
                    break;
                }
            }
            
            
            
            if (string.IsNullOrEmpty(propertyName))
                this.OnPropertyChanged("");
            else switch(propertyName)
            {
                case "ActualBackgroundColor":
                case "ActualBorderColor":
                case "ActualBorderWidth":
                case "ActualContentPadding":
                case "ActualCornerRadius":
                case "ActualDensity":
                case "ActualFocusBorderColor":
                case "ActualFocusBorderWidth":
                case "ActualFocusUnderlineColor":
                case "ActualFocusUnderlineOpacity":
                case "ActualFocusUnderlineRippleOpacity":
                case "ActualHoverUnderlineColor":
                case "ActualHoverUnderlineOpacity":
                case "ActualHoverUnderlineWidth":
                case "ActualIsExpanded":
                case "ActualUnderlineColor":
                case "ActualUnderlineOpacity":
                case "ActualUnderlineRippleColor":
                case "ActualUnderlineRippleOpacity":
                case "ActualUnderlineRippleWidth":
                case "ActualUnderlineWidth":
                case "BackgroundColor":
                case "BaseTheme":
                case "BorderColor":
                case "BorderTypeBackgroundColor":
                case "BorderTypeBorderColor":
                case "BorderTypeBorderWidth":
                case "BorderTypeContentPadding":
                case "BorderTypeCornerRadius":
                case "BorderTypeFocusBorderColor":
                case "BorderTypeFocusBorderWidth":
                case "BorderTypeFocusUnderlineColor":
                case "BorderTypeFocusUnderlineOpacity":
                case "BorderTypeFocusUnderlineRippleOpacity":
                case "BorderTypeHoverUnderlineColor":
                case "BorderTypeHoverUnderlineOpacity":
                case "BorderTypeHoverUnderlineWidth":
                case "BorderTypeUnderlineColor":
                case "BorderTypeUnderlineOpacity":
                case "BorderTypeUnderlineRippleColor":
                case "BorderTypeUnderlineRippleOpacity":
                case "BorderTypeUnderlineRippleWidth":
                case "BorderTypeUnderlineWidth":
                case "BorderWidth":
                case "BoxTypeBackgroundColor":
                case "BoxTypeBorderColor":
                case "BoxTypeBorderWidth":
                case "BoxTypeContentPadding":
                case "BoxTypeCornerRadius":
                case "BoxTypeFocusBorderColor":
                case "BoxTypeFocusBorderWidth":
                case "BoxTypeFocusUnderlineColor":
                case "BoxTypeFocusUnderlineOpacity":
                case "BoxTypeFocusUnderlineRippleOpacity":
                case "BoxTypeHoverUnderlineColor":
                case "BoxTypeHoverUnderlineOpacity":
                case "BoxTypeHoverUnderlineWidth":
                case "BoxTypeUnderlineColor":
                case "BoxTypeUnderlineOpacity":
                case "BoxTypeUnderlineRippleColor":
                case "BoxTypeUnderlineRippleOpacity":
                case "BoxTypeUnderlineRippleWidth":
                case "BoxTypeUnderlineWidth":
                case "ContentPadding":
                case "CornerRadius":
                case "Density":
                case "DisplayType":
                case "FocusBorderColor":
                case "FocusBorderWidth":
                case "FocusUnderlineColor":
                case "FocusUnderlineOpacity":
                case "FocusUnderlineRippleOpacity":
                case "HoverUnderlineColor":
                case "HoverUnderlineOpacity":
                case "HoverUnderlineWidth":
                case "InputHasValue":
                case "Inputs":
                case "IsDisabled":
                case "IsExpanded":
                case "IsFocused":
                case "IsHovered":
                case "LineTypeBackgroundColor":
                case "LineTypeBorderColor":
                case "LineTypeBorderWidth":
                case "LineTypeContentPadding":
                case "LineTypeCornerRadius":
                case "LineTypeFocusBorderColor":
                case "LineTypeFocusBorderWidth":
                case "LineTypeFocusUnderlineColor":
                case "LineTypeFocusUnderlineOpacity":
                case "LineTypeFocusUnderlineRippleOpacity":
                case "LineTypeHoverUnderlineColor":
                case "LineTypeHoverUnderlineOpacity":
                case "LineTypeHoverUnderlineWidth":
                case "LineTypeUnderlineColor":
                case "LineTypeUnderlineOpacity":
                case "LineTypeUnderlineRippleColor":
                case "LineTypeUnderlineRippleOpacity":
                case "LineTypeUnderlineRippleWidth":
                case "LineTypeUnderlineWidth":
                case "SearchTypeBackgroundColor":
                case "SearchTypeBorderColor":
                case "SearchTypeBorderWidth":
                case "SearchTypeContentPadding":
                case "SearchTypeCornerRadius":
                case "SearchTypeFocusBorderColor":
                case "SearchTypeFocusBorderWidth":
                case "SearchTypeFocusUnderlineColor":
                case "SearchTypeFocusUnderlineOpacity":
                case "SearchTypeFocusUnderlineRippleOpacity":
                case "SearchTypeHoverUnderlineColor":
                case "SearchTypeHoverUnderlineOpacity":
                case "SearchTypeHoverUnderlineWidth":
                case "SearchTypeUnderlineColor":
                case "SearchTypeUnderlineOpacity":
                case "SearchTypeUnderlineRippleColor":
                case "SearchTypeUnderlineRippleOpacity":
                case "SearchTypeUnderlineRippleWidth":
                case "SearchTypeUnderlineWidth":
                case "UnderlineColor":
                case "UnderlineOpacity":
                case "UnderlineRippleColor":
                case "UnderlineRippleOpacity":
                case "UnderlineRippleWidth":
                case "UnderlineWidth":
                {
                    OnPropertyChanged(propertyName);
                    break;
                }
            }
        }
    }
    #endregion //XamInputGroup
}
#pragma warning restore 1591
