/*
 * Adapts WPF elements to a platform-neutral element interface. It covers bounds and measuring,
 * focus, visual-tree containment, translation between WPF alignment enums and their neutral
 * counterparts, and relaying four WPF events to neutral handlers. AddHandler subscribes a private
 * relay method to the WPF event and stores the neutral handler and component in a field pair kept
 * for each event kind. The relay builds fresh neutral event args and calls the stored handler with
 * the stored component as sender, and RemoveHandler unsubscribes and clears that pair. Here
 * GetValue returns null and SetValue does nothing, while the target-resolution methods return
 * their input unchanged, leaving property mapping to derived bridges.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Input;
using Infragistics;
using Infragistics.Reveal;
using Infragistics.Reveal.Controls;

namespace Infragistics.Reveal.Controls.Inputs
{
    /// <summary>
    /// Most methods cast their object argument straight to FrameworkElement, so a non-element
    /// throws InvalidCastException. The content-alignment methods instead use an as-cast to Control
    /// and quietly fall back when it fails.
    /// </summary>
    internal class NativeUIElementBridge : INativeUIElementBridge
    {
        /// <summary>
        /// Takes the element's own rectangle, from the origin with its ActualWidth and
        /// ActualHeight, and maps it into the coordinate space of the root visual. For example, a
        /// 100 by 30 element placed at offset (20, 40) with no scaling gives Rect(20, 40, 100, 30).
        /// TransformToAncestor requires that root to be an ancestor of the element.
        /// </summary>
        public virtual Rect GetBoundingRect(object nativeElement)
        {
            var element1 = (FrameworkElement)nativeElement;
            var originalVisual = PlatformProxy.GetRootVisual(element1);
            return element1.TransformToAncestor(originalVisual).TransformBounds(new Rect(0.0, 0.0, element1.ActualWidth, element1.ActualHeight));
        }
        /// <summary>
        /// Runs a real WPF measure pass, so calling it updates the element's layout state as a side
        /// effect. Passing an infinite width or height asks for the element's natural size in that
        /// direction.
        /// </summary>
        public virtual Size GetDesiredSize(object nativeElement, Size availableSize)
        {
            var element = (FrameworkElement)nativeElement;
            element.Measure(availableSize);
            return element.DesiredSize;
        }
        /// <summary>
        /// Walks upward from the element's parent, not from the element itself, so Contains(x, x)
        /// is false. A null element also gives false, and an element that is not a DependencyObject
        /// throws on the cast. The comparison is by reference.
        /// </summary>
        public virtual bool Contains(object nativeElement, object element)
        {
            if (element != null)
            {
                for (var parent = System.Windows.Media.VisualTreeHelper.GetParent(((DependencyObject)element)); parent != null; parent = System.Windows.Media.VisualTreeHelper.GetParent(parent))
                {
                    if (parent == nativeElement)
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Moves keyboard focus to the element through the WPF Keyboard class, not just logical
        /// focus.
        /// </summary>
        public virtual void Focus(object nativeElement)
        {
            System.Windows.Input.Keyboard.Focus((FrameworkElement)nativeElement);
        }
        /// <summary>
        /// Identity mapping that derived bridges can override to redirect a call to an inner
        /// object.
        /// </summary>
        public virtual object GetMethodTarget(object target)
        {
            return target;
        }

        /// <summary>
        /// Identity mapping that derived bridges can override to redirect a property to an inner
        /// object.
        /// </summary>
        public virtual object GetTargetForProperty(UIElementPropertyId property, object target)
        {
            return target;
        }
        /// <summary>
        /// Only MouseEnter, MouseExit, GotFocus and LostFocus are wired here. Other event kinds
        /// fall to the default case, so derived bridges call this first and then handle their own.
        /// Each kind has one handler slot, so a later AddHandler for the same kind replaces the
        /// stored handler and component.
        /// </summary>
        public virtual void AddHandler(object target, NativeUIComponent component, NativeUIBuiltInEvents ev, object handler)
        {
            var fel = (FrameworkElement)target;

            switch (ev)
            {
                case NativeUIBuiltInEvents.MouseEnter:
                {
                    // MouseExit on the neutral side maps to the WPF MouseLeave event.
                    fel.MouseEnter += this.OnMouseEnter;
                        this._mouseEnter = (NativeUIMouseEnterEventHandler)handler;
                        this._mouseEnterTarget = component;
                    }

                    break;
                case NativeUIBuiltInEvents.MouseExit:
                    {
                        fel.MouseLeave += this.OnMouseLeave;
                        this._mouseLeave = (NativeUIMouseLeaveEventHandler)handler;
                        this._mouseLeaveTarget = component
                            ;
                    }

                    break;
                case NativeUIBuiltInEvents.GotFocus:
                    {
                        fel.GotFocus += this.OnGotFocus;
                        this._gotFocus = (NativeUIFocusEventHandler)handler;
                        this._gotFocusTarget = component;
                    }

                    break;
                case NativeUIBuiltInEvents.LostFocus:
                    {
                        fel.LostFocus += this.OnLostFocus;
                        this._lostFocus = (NativeUIFocusEventHandler)handler;
                        this._lostFocusTarget = component
                            ;
                    }

                    break;
                default:
                    break;
            }
        }

        private Action _destroyMouseEnterHandler;
        /// <summary>
        /// Neutral handler and the component passed to it as sender. AddHandler sets both and
        /// RemoveHandler nulls both.
        /// </summary>
        private NativeUIMouseEnterEventHandler _mouseEnter;
        private object _mouseEnterTarget;
        /// <summary>
        /// Ignores the WPF sender and args and passes a new, empty neutral args object. The null
        /// check covers an event raised after RemoveHandler has cleared the slot.
        /// </summary>
        private void OnMouseEnter(Object sender, RoutedEventArgs e)
        {
            if (this._mouseEnter != null)
            {
                var evArgs = new NativeUIMouseEventArgs();
                this._mouseEnter(this._mouseEnterTarget, evArgs);
            }
        }
        private Action _destroyMouseLeaveHandler;
        private NativeUIMouseLeaveEventHandler _mouseLeave;
        private object _mouseLeaveTarget;
        private void OnMouseLeave(Object sender, RoutedEventArgs e)
        {
            if (this._mouseLeave != null)
            {
                var evArgs = new NativeUIMouseEventArgs();
                this._mouseLeave(this._mouseLeaveTarget, evArgs);
            }
        }
        private Action _destroyGotFocusHandler;
        private NativeUIFocusEventHandler _gotFocus;
        private object _gotFocusTarget;
        private void OnGotFocus(Object sender, RoutedEventArgs e)
        {
            if (this._gotFocus != null)
            {
                var evArgs = new NativeUIFocusEventArgs();
                this._gotFocus(this._gotFocusTarget, evArgs);
            }
        }
        private Action _destroyLostFocusHandler;
        private NativeUIFocusEventHandler _lostFocus;
        private object _lostFocusTarget;
        /// <summary>
        /// Unlike the other relays, this one fills Target with whatever Keyboard.FocusedElement
        /// holds when LostFocus is raised. That value can be null when focus leaves the window.
        /// </summary>
        private void OnLostFocus(Object sender, RoutedEventArgs e)
        {
            if (this._lostFocus != null)
            {
                var evArgs = new NativeUIFocusEventArgs();
                evArgs.Target = System.Windows.Input.Keyboard.FocusedElement;
                this._lostFocus(this._lostFocusTarget, evArgs);
            }
        }
        /// <summary>
        /// One-to-one map of the four WPF values. The final return makes Stretch the answer for any
        /// value outside them.
        /// </summary>
        public virtual NativeUIComponentHorizontalAlignment GetHorizontalAlignment(object nativeElement)
        {
            var element = (FrameworkElement)nativeElement;
            switch(element.HorizontalAlignment)
            {
                case HorizontalAlignment.Left:
                    return NativeUIComponentHorizontalAlignment.Left;
                case HorizontalAlignment.Center:
                    return NativeUIComponentHorizontalAlignment.Center;
                case HorizontalAlignment.Right:
                    return NativeUIComponentHorizontalAlignment.Right;
                case HorizontalAlignment.Stretch:
                    return NativeUIComponentHorizontalAlignment.Stretch;
            }
            return NativeUIComponentHorizontalAlignment.Stretch;
        }
        
        /// <summary>
        /// Identity mapping that derived bridges can override to redirect an event to an inner
        /// object.
        /// </summary>
        public virtual object GetTargetForBuildInEvent(object ele, NativeUIBuiltInEvents property)
        {
            return ele;
        }
        
        /// <summary>
        /// Identity mapping that derived bridges can override to redirect a property to an inner
        /// object.
        /// </summary>
        public virtual object GetTargetForBuildInProperty(object ele, NativeUIBuiltInProperties property)
        {
            return ele;
        }

        /// <summary>
        /// No built-in properties are readable at this level, so every property reads as null until
        /// a derived bridge overrides it.
        /// </summary>
        public virtual object GetValue(object target, NativeUIBuiltInProperties property)
        {
            return null;
        }

        /// <summary>
        /// One-to-one map of the four WPF vertical values, with Stretch as the answer for anything
        /// else.
        /// </summary>
        public virtual NativeUIComponentVerticalAlignment GetVerticalAlignment(object nativeElement)
        {
            var element = (FrameworkElement)nativeElement;
            switch(element.VerticalAlignment)
            {
                case VerticalAlignment.Top:
                    return NativeUIComponentVerticalAlignment.Top;
                case VerticalAlignment.Center:
                    return NativeUIComponentVerticalAlignment.Center;
                case VerticalAlignment.Bottom:
                    return NativeUIComponentVerticalAlignment.Bottom;
                case VerticalAlignment.Stretch:
                    return NativeUIComponentVerticalAlignment.Stretch;
            }
            return NativeUIComponentVerticalAlignment.Stretch;
        }
        
        /// <summary>
        /// The handler argument is not used. The slot for the given event kind is cleared whatever
        /// handler was stored, and the relay method is unsubscribed from the element.
        /// </summary>
        public virtual void RemoveHandler(object target, NativeUIComponent component, NativeUIBuiltInEvents ev, object handler)
        {
            var fel = (FrameworkElement)target;
            switch (ev)
            {
                case NativeUIBuiltInEvents.MouseEnter:
                    {
                        fel.MouseEnter -= this.OnMouseEnter;
                        this._mouseEnter = null;
                        this._mouseEnterTarget = null;
                    }

                    break;
                case NativeUIBuiltInEvents.MouseExit:
                    {
                        fel.MouseLeave -= this.OnMouseLeave;
                        this._mouseLeave = null;
                        this._mouseLeaveTarget = null;
                    }

                    break;
                case NativeUIBuiltInEvents.GotFocus:
                    {
                        fel.GotFocus -= this.OnGotFocus;
                        this._gotFocus = null;
                        this._gotFocusTarget = null;
                    }

                    break;
                case NativeUIBuiltInEvents.LostFocus:
                    {
                        fel.LostFocus -= this.OnLostFocus;
                        this._lostFocus = null;
                        this._lostFocusTarget = null;
                    }

                    break;
                default:
                    break;
            }
        }
        
        /// <summary>
        /// A value outside the four listed cases leaves the element's alignment unchanged.
        /// </summary>
        public virtual void SetHorizontalAlignment(object nativeElement, NativeUIComponentHorizontalAlignment value)
        {
            var element = (FrameworkElement)nativeElement;
            switch (value)
            {
                case NativeUIComponentHorizontalAlignment.Left:
                    element.HorizontalAlignment = HorizontalAlignment.Left;
                    break;
                case NativeUIComponentHorizontalAlignment.Center:
                    element.HorizontalAlignment = HorizontalAlignment.Center;
                    break;
                case NativeUIComponentHorizontalAlignment.Right:
                    element.HorizontalAlignment = HorizontalAlignment.Right;
                    break;
                case NativeUIComponentHorizontalAlignment.Stretch:
                    element.HorizontalAlignment = HorizontalAlignment.Stretch;
                    break;
            }
        }
        
        /// <summary>
        /// Writes are dropped at this level; derived bridges supply the property mapping.
        /// </summary>
        public virtual void SetValue(object target, NativeUIBuiltInProperties property, object value)
        {
        }

        /// <summary>
        /// Unlike its horizontal counterpart this method is not virtual, so derived bridges cannot
        /// override it.
        /// </summary>
        public void SetVerticalAlignment(object nativeElement, NativeUIComponentVerticalAlignment value)
        {
            var element = (FrameworkElement)nativeElement;
            switch (value)
            {
                case NativeUIComponentVerticalAlignment.Top:
                    element.VerticalAlignment = VerticalAlignment.Top;
                    break;
                case NativeUIComponentVerticalAlignment.Center:
                    element.VerticalAlignment = VerticalAlignment.Center;
                    break;
                case NativeUIComponentVerticalAlignment.Bottom:
                    element.VerticalAlignment = VerticalAlignment.Bottom;
                    break;
                case NativeUIComponentVerticalAlignment.Stretch:
                    element.VerticalAlignment = VerticalAlignment.Stretch;
                    break;
            }
        }

        /// <summary>
        /// Content alignment exists only on Control. Any other element reads as Stretch.
        /// </summary>
        public virtual NativeUIComponentHorizontalAlignment GetHorizontalContentAlignment(object nativeElement)
        {
            
            var tempElem = nativeElement as Control;
            if (tempElem != null)
            {
                switch (tempElem.HorizontalContentAlignment)
                {
                    case HorizontalAlignment.Center:
                        return NativeUIComponentHorizontalAlignment.Center;
                    case HorizontalAlignment.Left:
                        return NativeUIComponentHorizontalAlignment.Left;
                    case HorizontalAlignment.Right:
                        return NativeUIComponentHorizontalAlignment.Right;
                    case HorizontalAlignment.Stretch:
                        return NativeUIComponentHorizontalAlignment.Stretch;
                }
            }
            return NativeUIComponentHorizontalAlignment.Stretch;
        }
        
        /// <summary>
        /// On a non-Control element this does nothing, and a value outside the four cases also
        /// leaves the element unchanged.
        /// </summary>
        public virtual void SetHorizontalContentAlignment(object nativeElement, NativeUIComponentHorizontalAlignment value)
        {
            var tempElem = nativeElement as Control;
            if (tempElem != null)
            {
                switch (value)
                {
                    case NativeUIComponentHorizontalAlignment.Center:
                        tempElem.HorizontalContentAlignment = HorizontalAlignment.Center;
                        break;
                    case NativeUIComponentHorizontalAlignment.Left:
                        tempElem.HorizontalContentAlignment = HorizontalAlignment.Left;
                        break;
                    case NativeUIComponentHorizontalAlignment.Right:
                        tempElem.HorizontalContentAlignment = HorizontalAlignment.Right;
                        break;
                    case NativeUIComponentHorizontalAlignment.Stretch:
                        tempElem.HorizontalContentAlignment = HorizontalAlignment.Stretch;
                        break;
                }
            }
        }

        /// <summary>
        /// Same Control check as the horizontal version. A non-Control element reads as Stretch.
        /// </summary>
        public virtual NativeUIComponentVerticalAlignment GetVerticalContentAlignment(object nativeElement)
        {
            var tempElem = nativeElement as Control;
            if (tempElem != null)
                switch (tempElem.VerticalContentAlignment)
                {
                    case VerticalAlignment.Bottom:
                        return NativeUIComponentVerticalAlignment.Bottom;
                    case VerticalAlignment.Center:
                        return NativeUIComponentVerticalAlignment.Center;
                    case VerticalAlignment.Stretch:
                        return NativeUIComponentVerticalAlignment.Stretch;
                    case VerticalAlignment.Top:
                        return NativeUIComponentVerticalAlignment.Top;
                }
            return NativeUIComponentVerticalAlignment.Stretch;
        }
        
        /// <summary>
        /// Writes only when the element is a Control. Other elements and unlisted values are left
        /// alone.
        /// </summary>
        public virtual void SetVerticalContentAlignment(object nativeElement, NativeUIComponentVerticalAlignment value)
        {
            var tempElem = nativeElement as Control;
            if (tempElem != null)
                switch (value)
                {
                    case NativeUIComponentVerticalAlignment.Bottom:
                        tempElem.VerticalContentAlignment = VerticalAlignment.Bottom;
                        break;
                    case NativeUIComponentVerticalAlignment.Center:
                        tempElem.VerticalContentAlignment = VerticalAlignment.Center;
                        break;
                    case NativeUIComponentVerticalAlignment.Top:
                        tempElem.VerticalContentAlignment = VerticalAlignment.Top;
                        break;
                    case NativeUIComponentVerticalAlignment.Stretch:
                        tempElem.VerticalContentAlignment = VerticalAlignment.Stretch;
                        break;
                }
        }

        /// <summary>
        /// Empty hooks around a native value write, for derived bridges to override.
        /// </summary>
        public virtual void BeforeSetNativeValue(UIElementPropertyId property, object value) { }
        public virtual void AfterSetNativeValue(UIElementPropertyId property, object value) { }

        /// <summary>
        /// There is no visual model to export for a plain element, so this returns null.
        /// </summary>
        public virtual object ExportVisualData(object target) { return null; }
    }
}
