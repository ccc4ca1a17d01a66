/*
 * Specializes the element bridge for XamButton. It adds a Clicked event relay, maps a set of
 * neutral built-in properties onto button properties in both directions, and sends content
 * alignment to the button's Implementation object instead of the button itself. AddHandler and
 * RemoveHandler call the base first, so the four pointer and focus events keep working, and then
 * handle Clicked with the same one-slot pattern. The Template property keeps the last written
 * value in _content, so reading it returns what was set rather than the button's current Content.
 * ExportVisualData delegates to the button's own visual-model export.
 */
using Infragistics.Reveal.Controls.Theming.Implementation;
using System.Windows;
using System.Windows.Controls.Primitives;

namespace Infragistics.Reveal.Controls.Inputs
{
    internal class XamButtonBridge : NativeUIElementBridge
    {
        /// <summary>
        /// For Clicked, the base call falls to its default case and does nothing, and the target is
        /// then cast to XamButton. A second AddHandler for Clicked replaces the stored handler and
        /// component.
        /// </summary>
        public override void AddHandler(object target, NativeUIComponent component, NativeUIBuiltInEvents ev, object handler)
        {
            base.AddHandler(target, component, ev, handler);
            switch (ev)
            {
                case NativeUIBuiltInEvents.Clicked:
                    {
                        var btn = (XamButton)target;
                        btn.Clicked += this.XamButtonBridge_Clicked;
                        this._clickedHandler = (NativeUIButtonClickedEventHandler)handler;
                        this._clickedHandlerTarget = component;
                    }

                    break;
                default:
                    break;
            }
        }

        /// <summary>
        /// The button's ButtonClickEventArgs are not forwarded. The stored component is the sender,
        /// and the neutral args are a new, empty object.
        /// </summary>
        private void XamButtonBridge_Clicked(object sender, ButtonClickEventArgs args)
        {
            if (this._clickedHandler != null)
            {
                var evArgs = new NativeUIButtonClickedEventArgs();
                this._clickedHandler(this._clickedHandlerTarget, evArgs);
            }
        }

        /// <summary>
        /// Single slot for the neutral Clicked handler, set by AddHandler and nulled by
        /// RemoveHandler.
        /// </summary>
        private NativeUIButtonClickedEventHandler _clickedHandler;
        /// <summary>
        /// Each case casts the target to XamButton on its own. Properties with no case, including
        /// FontInfo, which SetValue writes, read back as null.
        /// </summary>
        public override object GetValue(object target, NativeUIBuiltInProperties property)
        {
            switch (property)
            {
                case NativeUIBuiltInProperties.Content:
                    return ((XamButton)target).Content;
                case NativeUIBuiltInProperties.DisplayDensity:
                    {
                        var density = ((XamButton)target).Density;
                        // Starts at Compact, so a button density outside the four listed values
                        // reads as Compact. SetValue starts from Normal instead.
                        var nDensity = NativeUIDisplayDensity.Compact;
                        switch (density)
                        {
                            case ControlDisplayDensity.Normal:
                                nDensity = NativeUIDisplayDensity.Normal;
                                break;
                            case ControlDisplayDensity.Compact:
                                nDensity = NativeUIDisplayDensity.Compact;
                                break;
                            case ControlDisplayDensity.Spacious:
                                nDensity = NativeUIDisplayDensity.Spacious;
                                break;
                            case ControlDisplayDensity.Comfortable:
                                nDensity = NativeUIDisplayDensity.Comfortable;
                                break;
                        }

                        return nDensity;
                    }

                case NativeUIBuiltInProperties.BaseTheme:
                    return ((XamButton)target).BaseTheme;
                case NativeUIBuiltInProperties.Template:
                    // Returns the value last stored by SetValue rather than the button's Content.
                    // A NativeUIComponent written as a template comes back as that component, not
                    // as its native element.
                    return this._content;
                case NativeUIBuiltInProperties.DisplayType:
                    {
                        var displayType = ((XamButton)target).DisplayType;
                        switch (displayType)
                        {
                            case ButtonDisplayStyle.Fab:
                                return NativeUIButtonDisplayType.Fab;
                            case ButtonDisplayStyle.Flat:
                                return NativeUIButtonDisplayType.Flat;
                            case ButtonDisplayStyle.Icon:
                                return NativeUIButtonDisplayType.Icon;
                            case ButtonDisplayStyle.Outlined:
                                return NativeUIButtonDisplayType.Outlined;
                            case ButtonDisplayStyle.Raised:
                                return NativeUIButtonDisplayType.Raised;
                            // Any display style outside the five listed reads as Raised.
                            default:
                                return NativeUIButtonDisplayType.Raised;
                        }
                    }

                case NativeUIBuiltInProperties.DisableRipple:
                    return ((XamButton)target).DisableRipple;
                case NativeUIBuiltInProperties.IsDisabled:
                    return ((XamButton)target).IsDisabled;
                // DisableFocus is backed by the button's DisableHover property, here and in
                // SetValue alike.
                case NativeUIBuiltInProperties.DisableFocus:
                    return ((XamButton)target).DisableHover;
                case NativeUIBuiltInProperties.EnableFocus:
                    // The value maps directly, so EnableFocus reads true when the focus style is
                    // turned on. SetValue maps it the same way, so a value written and read back
                    // comes out the same.
                    return ((XamButton)target).IsFocusStyleEnabled;
                case NativeUIBuiltInProperties.HoverBackgroundColor:
                    return ((XamButton)target).HoverBackgroundColor;
                case NativeUIBuiltInProperties.Padding:
                    // Packs the four content-padding properties into a Thickness in left, top,
                    // right, bottom order. For example, paddings of 8, 4, 8 and 4 give
                    // Thickness(8, 4, 8, 4).
                    return new Thickness(((XamButton)target).ContentPaddingLeft,
                        ((XamButton)target).ContentPaddingTop,
                        ((XamButton)target).ContentPaddingRight,
                        ((XamButton)target).ContentPaddingBottom);


                case NativeUIBuiltInProperties.CornerRadius:
                    return ((XamButton)target).CornerRadius;
                case NativeUIBuiltInProperties.MinWidth:
                    return ((XamButton)target).MinWidth;
                default:
                    return null;
            }
        }

        /// <summary>
        /// Component passed as sender to the Clicked handler.
        /// </summary>
        private object _clickedHandlerTarget;
        /// <summary>
        /// Last value written to the Template property, kept so GetValue can return it unchanged.
        /// </summary>
        private object _content;

        /// <summary>
        /// The base is called first, so pointer and focus handlers added through this bridge
        /// are detached when they are removed through it.
        /// </summary>
        public override void RemoveHandler(object target, NativeUIComponent component, NativeUIBuiltInEvents ev, object handler)
        {
            base.RemoveHandler(target, component, ev, handler);
            switch (ev)
            {
                case NativeUIBuiltInEvents.Clicked:
                    {
                        var btn = (XamButton)target;
                        btn.Clicked -= this.XamButtonBridge_Clicked;
                        this._clickedHandler = null;
                        this._clickedHandlerTarget = null;
                    }

                    break;
                default:
                    break;
            }
        }

        /// <summary>
        /// Each case casts the value to the type the button property expects. A value of another
        /// type throws InvalidCastException, and a null where a bool, double or enum is unboxed
        /// throws NullReferenceException. Properties with no case are ignored.
        /// </summary>
        public override void SetValue(object target, NativeUIBuiltInProperties property, object value)
        {
            switch (property)
            {
                case NativeUIBuiltInProperties.Content:
                    ((XamButton)target).Content = value;
                    break;
                case NativeUIBuiltInProperties.DisplayDensity:
                    // Starts at Normal, so a neutral density outside the four listed values writes
                    // Normal.
                    var dsnt = ControlDisplayDensity.Normal;
                    var densityValue = (NativeUIDisplayDensity)value;
                    switch (densityValue)
                    {
                        case NativeUIDisplayDensity.Normal:
                            dsnt = ControlDisplayDensity.Normal;
                            break;
                        case NativeUIDisplayDensity.Compact:
                            dsnt = ControlDisplayDensity.Compact;
                            break;
                        case NativeUIDisplayDensity.Spacious:
                            dsnt = ControlDisplayDensity.Spacious;
                            break;
                        case NativeUIDisplayDensity.Comfortable:
                            dsnt = ControlDisplayDensity.Comfortable;
                            break;
                    }
                    ((XamButton)target).Density = dsnt;
                    break;
                case NativeUIBuiltInProperties.BaseTheme:
                    ((XamButton)target).BaseTheme = (BaseControlTheme)value;
                    break;
                case NativeUIBuiltInProperties.Template:
                    {
                        // The raw value is stored before any unwrapping, so GetValue returns
                        // exactly what was passed.
                        this._content = value;
                        // A NativeUIComponent is unwrapped, and its NativeElement goes into
                        // Content so the WPF tree gets a real element. The break inside this block
                        // leaves the switch and skips the plain assignment below.
                        if (value is NativeUIComponent)
                        {
                            ((XamButton)target).Content = ((NativeUIComponent)value).NativeElement;
                            break;
                        }
                        ((XamButton)target).Content = value;
                    }
                    break;
                case NativeUIBuiltInProperties.DisplayType:
                    // A display type outside the five listed leaves the button's DisplayType
                    // unchanged.
                    var displayTypeValue = (NativeUIButtonDisplayType)value;
                    switch (displayTypeValue)
                    {
                        case NativeUIButtonDisplayType.Fab:
                            ((XamButton)target).DisplayType = ButtonDisplayStyle.Fab;
                            break;
                        case NativeUIButtonDisplayType.Flat:
                            ((XamButton)target).DisplayType = ButtonDisplayStyle.Flat;
                            break;
                        case NativeUIButtonDisplayType.Icon:
                            ((XamButton)target).DisplayType = ButtonDisplayStyle.Icon;
                            break;
                        case NativeUIButtonDisplayType.Outlined:
                            ((XamButton)target).DisplayType = ButtonDisplayStyle.Outlined;
                            break;
                        case NativeUIButtonDisplayType.Raised:
                            ((XamButton)target).DisplayType = ButtonDisplayStyle.Raised;
                            break;
                    }
                    break;
                case NativeUIBuiltInProperties.DisableRipple:
                    ((XamButton)target).DisableRipple = (bool)value;
                    break;
                case NativeUIBuiltInProperties.IsDisabled:
                    ((XamButton)target).IsDisabled = (bool)value;
                    break;
                case NativeUIBuiltInProperties.DisableFocus:
                    ((XamButton)target).DisableHover = (bool)value;
                    break;
                case NativeUIBuiltInProperties.EnableFocus:
                    ((XamButton)target).IsFocusStyleEnabled = (bool)value;
                    break;
                case NativeUIBuiltInProperties.HoverBackgroundColor:
                    ((XamButton)target).HoverBackgroundColor = (System.Windows.Media.Brush)value;
                    break;
                // Copies the Thickness onto the four content-padding properties, one side per
                // assignment. For example, Thickness(8, 4, 8, 4) sets left 8, top 4, right 8 and
                // bottom 4.
                case NativeUIBuiltInProperties.Padding:
                    var t = (XamButton)target;
                    var val = (Thickness)value;
                    t.ContentPaddingLeft = val.Left;
                    var t2 = (XamButton)target;
                    val = (Thickness)value;
                    t2.ContentPaddingTop = val.Top;
                    var t3 = (XamButton)target;
                    val = (Thickness)value;
                    t3.ContentPaddingRight = val.Right;
                    var t4 = (XamButton)target;
                    val = (Thickness)value;
                    t4.ContentPaddingBottom = val.Bottom;
                    break;
                case NativeUIBuiltInProperties.CornerRadius:
                    ((XamButton)target).CornerRadius = (CornerRadius)value;
                    break;
                // FontFamily is always assigned, even when it is null. The other four parts are
                // applied only when they have a value, so a FontInfo carrying only FontSize 14
                // changes the size and family and leaves stretch, style and weight as they were.
                case NativeUIBuiltInProperties.FontInfo:
                    var t5 = (XamButton)target;
                    var fontInfo = (FontInfo)value;
                    t5.FontFamily = fontInfo.FontFamily;
                    if (fontInfo.FontSize != null)
                    {
                        t5.FontSize = fontInfo.FontSize.Value;
                    }
                    if (fontInfo.FontStretch != null)
                    {
                        t5.FontStretch = fontInfo.FontStretch.Value;
                    }
                    if (fontInfo.FontStyle != null)
                    {
                        t5.FontStyle = fontInfo.FontStyle.Value;
                    }
                    if (fontInfo.FontWeight != null)
                    {
                        t5.FontWeight = fontInfo.FontWeight.Value;
                    }
                    break;
                // The value must be a boxed double. A boxed int throws InvalidCastException on
                // this unboxing.
                case NativeUIBuiltInProperties.MinWidth:
                    ((XamButton)target).MinWidth = (double)value;
                    break;
                default:
                    break;
            }
        }

        /// <summary>
        /// Writes to the button's Implementation object rather than the button. Unlike the base
        /// version, it casts directly, so a non-XamButton target throws instead of being ignored.
        /// </summary>
        public override void SetHorizontalContentAlignment(object target, NativeUIComponentHorizontalAlignment value)
        {
            switch (value)
            {
                case NativeUIComponentHorizontalAlignment.Center:
                    ((XamButton)target).Implementation.HorizontalContentAlignment = HorizontalAlignment.Center;
                    break;
                case NativeUIComponentHorizontalAlignment.Left:
                    ((XamButton)target).Implementation.HorizontalContentAlignment = HorizontalAlignment.Left;
                    break;
                case NativeUIComponentHorizontalAlignment.Right:
                    ((XamButton)target).Implementation.HorizontalContentAlignment = HorizontalAlignment.Right;
                    break;
                case NativeUIComponentHorizontalAlignment.Stretch:
                    ((XamButton)target).Implementation.HorizontalContentAlignment = HorizontalAlignment.Stretch;
                    break;
                default:
                    break;
            }
        }

        /// <summary>
        /// Reads from the button's Implementation object, with Stretch as the answer for any value
        /// outside Center, Left and Right.
        /// </summary>
        public override NativeUIComponentHorizontalAlignment GetHorizontalContentAlignment(object target)
        {
            switch(((XamButton)target).Implementation.HorizontalContentAlignment)
            {
                case HorizontalAlignment.Center:
                    return NativeUIComponentHorizontalAlignment.Center;
                case HorizontalAlignment.Left:
                    return NativeUIComponentHorizontalAlignment.Left;
                case HorizontalAlignment.Right:
                    return NativeUIComponentHorizontalAlignment.Right;
                default:
                    return NativeUIComponentHorizontalAlignment.Stretch;
            }
        }

        /// <summary>
        /// Writes to the button's Implementation object, and an unlisted value leaves it unchanged.
        /// </summary>
        public override void SetVerticalContentAlignment(object target, NativeUIComponentVerticalAlignment value)
        {
            switch (value)
            {
                case NativeUIComponentVerticalAlignment.Bottom:
                    ((XamButton)target).Implementation.VerticalContentAlignment = VerticalAlignment.Bottom;
                    break;
                case NativeUIComponentVerticalAlignment.Center:
                    ((XamButton)target).Implementation.VerticalContentAlignment = VerticalAlignment.Center;
                    break;
                case NativeUIComponentVerticalAlignment.Stretch:
                    ((XamButton)target).Implementation.VerticalContentAlignment = VerticalAlignment.Stretch;
                    break;
                case NativeUIComponentVerticalAlignment.Top:
                    ((XamButton)target).Implementation.VerticalContentAlignment = VerticalAlignment.Top;
                    break;
                default:
                    break;
            }
        }

        /// <summary>
        /// Reads from the button's Implementation object, with Stretch as the answer for any value
        /// outside Bottom, Center and Top.
        /// </summary>
        public override NativeUIComponentVerticalAlignment GetVerticalContentAlignment(object target)
        {
            switch (((XamButton)target).Implementation.VerticalContentAlignment)
            {
                case VerticalAlignment.Bottom:
                    return NativeUIComponentVerticalAlignment.Bottom;
                case VerticalAlignment.Center:
                    return NativeUIComponentVerticalAlignment.Center;
                case VerticalAlignment.Top:
                    return NativeUIComponentVerticalAlignment.Top;
                default:
                    return NativeUIComponentVerticalAlignment.Stretch;
            }
        }

        /// <summary>
        /// Returns whatever the button's ExportVisualModel produces, in place of the base class's
        /// null.
        /// </summary>
        public override object ExportVisualData(object target)
        {
            return ((XamButton)target).ExportVisualModel();
        }
    }
}
