/*
 * Adapts a XamPopup to the native UI bridge. Each member casts its untyped target to XamPopup,
 * translates built-in properties and enum values in both directions, and passes events from the
 * popup on to registered handlers. AddHandler subscribes a private relay method and stores one
 * handler plus its component for each event. The relay then calls that handler with the component
 * as sender, and RemoveHandler unsubscribes the relay and clears both fields. Child components are
 * kept in a list whose order mirrors the content appended to the popup's implementation, so
 * index-based lookups and removals rely on every change going through these methods.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Input;
using System.Windows;
using Infragistics.Reveal;
using Infragistics.Reveal.Controls.Inputs;
using System.Windows.Media;
using System.Windows.Controls;

namespace Infragistics.Reveal.Controls.Layouts
{
    /// <summary>
    /// Every member casts the target to XamPopup, so any other object throws InvalidCastException.
    /// Handler and child state lives in fields of this bridge instance, not on the popup.
    /// </summary>
    internal class XamPopupBridge : NativeUIElementBridge, INativeUIPopupBridge
    {
        #region Member Variables

        /// <summary>
        /// Records the components whose native elements were appended to the popup content. A
        /// component's position in this list is the index that GetChildAt and RemoveChildAt use.
        /// </summary>
        private List<NativeUIComponent> _nativeChildren = new List<NativeUIComponent>();
        /// <summary>
        /// Each *HandlerTarget field holds the component passed to AddHandler. It becomes the
        /// sender when the matching handler is called, instead of the popup that raised the event.
        /// </summary>
        private object _openedHandlerTarget;
        private object _closedHandlerTarget;
        private object _mouseEnterHandlerTarget;
        private object _mouseLeaveHandlerTarget;
        private object _gotFocusHandlerTarget;
        private object _lostFocusHandlerTarget;
        /// <summary>
        /// There is one slot per event. A later AddHandler for the same event overwrites the stored
        /// handler and component, and when the slot is null the relay does nothing.
        /// </summary>
        private NativeUIPopupOpenedEventHandler _openedHandler;
        private NativeUIPopupClosedEventHandler _closedHandler;
        private NativeUIMouseEnterEventHandler _mouseEnterHandler;
        private NativeUIMouseLeaveEventHandler _mouseLeaveHandler;
        private NativeUIFocusEventHandler _gotFocusHandler;
        private NativeUIFocusEventHandler _lostFocusHandler;

        #endregion //Member Variables

        #region Bridge Overrides

        #region Contains

        /// <summary>
        /// Answers containment by asking the popup's Implementation object. No state held by this
        /// bridge is consulted.
        /// </summary>
        public override bool Contains(object nativeElement, object element)
        {
            var popup = (XamPopup)nativeElement;

            return popup.Implementation.Contains(element);
        }

        #endregion //Contains

        #region Add/Remove Event Handler

        /// <summary>
        /// Add handler for the specific event.
        /// </summary>
        public override void AddHandler(object target, NativeUIComponent component, NativeUIBuiltInEvents ev, object handler)
        {
            var popup = (XamPopup)target;

            // Each case subscribes a private relay to the matching XamPopup event and stores the
            // typed handler. The handler cast throws if its delegate type does not fit the event,
            // and events not listed here are ignored without error.
            switch (ev)
            {
                case NativeUIBuiltInEvents.PopupOpened:
                    // The relay is subscribed rather than the handler itself, so the popup's own
                    // event args can be replaced by native UI args and the sender by the stored
                    // component.
                    popup.OnPopup += OnOpened;
                    _openedHandler = (NativeUIPopupOpenedEventHandler)handler;
                    _openedHandlerTarget = component;
                    break;
                case NativeUIBuiltInEvents.PopupClosed:
                    popup.OnClosed += OnClosed;
                    _closedHandler = (NativeUIPopupClosedEventHandler)handler;
                    _closedHandlerTarget = component;
                    break;
                case NativeUIBuiltInEvents.PopupMouseEnter:
                    popup.PopupMouseEnter += OnMouseEnter;
                    _mouseEnterHandler = (NativeUIMouseEnterEventHandler)handler;
                    _mouseEnterHandlerTarget = component;
                    break;
                case NativeUIBuiltInEvents.PopupMouseLeave:
                    popup.PopupMouseLeave += OnMouseLeave;
                    _mouseLeaveHandler = (NativeUIMouseLeaveEventHandler)handler;
                    _mouseLeaveHandlerTarget = component;
                    break;
                case NativeUIBuiltInEvents.PopupGotFocus:
                    popup.PopupGotFocus += OnGotFocus;
                    _gotFocusHandler = (NativeUIFocusEventHandler)handler;
                    _gotFocusHandlerTarget = component;
                    break;
                case NativeUIBuiltInEvents.PopupLostFocus:
                    popup.PopupLostFocus += OnLostFocus;
                    _lostFocusHandler = (NativeUIFocusEventHandler)handler;
                    _lostFocusHandlerTarget = component;
                    break;
            }
        }

        /// <summary>
        /// Remove handler for the specific event.
        /// </summary>
        public override void RemoveHandler(object target, NativeUIComponent component, NativeUIBuiltInEvents ev, object handler)
        {
            var popup = (XamPopup)target;

            // Each slot is cleared whichever handler is passed in, because only one handler is
            // stored per event. Events not listed are ignored.
            switch (ev)
            {
                case NativeUIBuiltInEvents.PopupOpened:
                    // The relay is unsubscribed from the popup before the stored handler and
                    // component are set to null.
                    popup.OnPopup -= OnOpened;
                    _openedHandler = null;
                    _openedHandlerTarget = null;
                    break;
                case NativeUIBuiltInEvents.PopupClosed:
                    popup.OnClosed -= OnClosed;
                    _closedHandler = null;
                    _closedHandlerTarget = null;
                    break;
                case NativeUIBuiltInEvents.PopupMouseEnter:
                    popup.PopupMouseEnter -= OnMouseEnter;
                    _mouseEnterHandler = null;
                    _mouseEnterHandlerTarget = null;
                    break;
                case NativeUIBuiltInEvents.PopupMouseLeave:
                    popup.PopupMouseLeave -= OnMouseLeave;
                    _mouseLeaveHandler = null;
                    _mouseLeaveHandlerTarget = null;
                    break;
                case NativeUIBuiltInEvents.PopupGotFocus:
                    popup.PopupGotFocus -= OnGotFocus;
                    _gotFocusHandler = null;
                    _gotFocusHandlerTarget = null;
                    break;
                case NativeUIBuiltInEvents.PopupLostFocus:
                    popup.PopupLostFocus -= OnLostFocus;
                    _lostFocusHandler = null;
                    _lostFocusHandlerTarget = null;
                    break;
            }
        }

        #region Event Handlers

        /// <summary>
        /// Relays discard the popup's sender and event args. They call the stored handler with the
        /// stored component and new, empty native args.
        /// </summary>
        private void OnOpened(object sender, OnPopupEventArgs args)
        {
            // The slot can be null. In that case the event is dropped rather than throwing.
            if (_openedHandler != null)
                _openedHandler(_openedHandlerTarget, new NativeUIPopupOpenedEventArgs());
        }

        private void OnClosed(object sender, OnClosedEventArgs args)
        {
            if (_closedHandler != null)
                _closedHandler(_closedHandlerTarget, new NativeUIPopupClosedEventArgs());
        }

        private void OnMouseEnter(object sender, MouseEventArgs args)
        {
            if (_mouseEnterHandler != null)
                _mouseEnterHandler(_mouseEnterHandlerTarget, new NativeUIMouseEventArgs());
        }

        private void OnMouseLeave(object sender, MouseEventArgs args)
        {
            if (_mouseLeaveHandler != null)
                _mouseLeaveHandler(_mouseLeaveHandlerTarget, new NativeUIMouseEventArgs());
        }

        private void OnGotFocus(object sender, FocusEventArgs args)
        {
            if (_gotFocusHandler != null)
                _gotFocusHandler(_gotFocusHandlerTarget, new NativeUIFocusEventArgs());
        }

        /// <summary>
        /// This is the only relay that carries data forward: args.Target is copied into the native
        /// focus args, while the got-focus relay sends them empty.
        /// </summary>
        private void OnLostFocus(object sender, FocusEventArgs args)
        {
            if (_lostFocusHandler != null)
                _lostFocusHandler(_lostFocusHandlerTarget, new NativeUIFocusEventArgs { Target = args.Target });
        }

        #endregion //Event Handlers

        #endregion Add/Remove Event Handler

        #region Get/Set property value

        /// <summary>
        /// Get the value of the specific property.
        /// </summary>
        public override object GetValue(object target, NativeUIBuiltInProperties property)
        {
            XamPopup popup = (XamPopup)target;

            // Properties handled here are read straight from the XamPopup. Any other property, and
            // a pointer position outside the five listed values, falls through to the base bridge.
            switch (property)
            {
                case NativeUIBuiltInProperties.IsVisible:
                    // IsVisible is answered from IsShown; the native side has no separate
                    // visibility flag read here.
                    return popup.IsShown;
                case NativeUIBuiltInProperties.IsPopupShowing:
                    return popup.IsShowing;
                case NativeUIBuiltInProperties.IsPopupClosing:
                    return popup.IsClosing;
                case NativeUIBuiltInProperties.PopupAnimationEnabled:
                    return popup.AnimationEnabled;
                case NativeUIBuiltInProperties.PopupAnimationDuration:
                    return popup.AnimationDuration;
                case NativeUIBuiltInProperties.CornerRadius:
                    return popup.CornerRadius;
                case NativeUIBuiltInProperties.Background:
                    return popup.Background;
                case NativeUIBuiltInProperties.PopupAnimationType:
                    // The native side has two animation types. FadeInOutSlide maps across, and
                    // every other XamPopup value is reported as GrowShrink.
                    var animationType = popup.AnimationType;

                    return animationType == PopupAnimationType.FadeInOutSlide ?
                        NativeUIPopupAnimationType.FadeInOutSlide :
                        NativeUIPopupAnimationType.GrowShrink;
                case NativeUIBuiltInProperties.IsHitTestVisible:
                    return popup.IsHitTestVisible;
                case NativeUIBuiltInProperties.IsFocusable:
                    return popup.IsFocusable;
                case NativeUIBuiltInProperties.DisableHitTestDuringAnimation:
                    return popup.DisableHitTestDuringAnimation;
                case NativeUIBuiltInProperties.PopupElevation:
                    return popup.Elevation;
                case NativeUIBuiltInProperties.PopupIsPointerEnabled:
                    return popup.IsPointerEnabled;
                case NativeUIBuiltInProperties.PopupPointerPosition:
                    // Each of the five XamPopup pointer positions has a same-named native value.
                    // An unmatched value breaks out of the outer switch and reaches the base
                    // lookup.
                    switch (popup.PointerPosition)
                    {
                        case PopupPointerPosition.Top:
                            return NativeUIPopupPointerPosition.Top;
                        case PopupPointerPosition.Bottom:
                            return NativeUIPopupPointerPosition.Bottom;
                        case PopupPointerPosition.Left:
                            return NativeUIPopupPointerPosition.Left;
                        case PopupPointerPosition.Right:
                            return NativeUIPopupPointerPosition.Right;
                        case PopupPointerPosition.Auto:
                            return NativeUIPopupPointerPosition.Auto;
                    }
                    break;
                case NativeUIBuiltInProperties.PopupPointerBackground:
                    return popup.PointerBackground;
                case NativeUIBuiltInProperties.PointerSize:
                    return popup.PointerSize;
                default:
                    break;
            }

            // Reached for properties in the default case and for unmatched pointer positions.
            return base.GetValue(target, property);
        }

        /// <summary>
        /// Set the value of the specific property.
        /// </summary>
        public override void SetValue(object target, NativeUIBuiltInProperties property, object value)
        {
            XamPopup popup = (XamPopup)target;

            // Values arrive boxed, so each cast must match exactly: PopupAnimationDuration and
            // PopupElevation need a boxed int, while CornerRadius and PointerSize need a boxed
            // double. A boxed long or float throws InvalidCastException. IsVisible, IsPopupShowing
            // and IsPopupClosing have no case here, so they go only to the base bridge.
            switch (property)
            {
                case NativeUIBuiltInProperties.PopupAnimationEnabled:
                    popup.AnimationEnabled = (bool)value;
                    break;
                case NativeUIBuiltInProperties.PopupAnimationDuration:
                    popup.AnimationDuration = (int)value;
                    break;
                case NativeUIBuiltInProperties.CornerRadius:
                    popup.CornerRadius = (double)value;
                    break;
                case NativeUIBuiltInProperties.Background:
                    popup.Background = (Brush)value;
                    break;
                case NativeUIBuiltInProperties.PopupAnimationType:
                    var animationType = (NativeUIPopupAnimationType)value;

                    // Mirrors the getter: FadeInOutSlide stays FadeInOutSlide and any other native
                    // value becomes GrowShrink. For example, setting GrowShrink and reading it
                    // back returns GrowShrink.
                    popup.AnimationType = animationType == NativeUIPopupAnimationType.FadeInOutSlide ?
                        PopupAnimationType.FadeInOutSlide :
                        PopupAnimationType.GrowShrink;
                    break;
                case NativeUIBuiltInProperties.IsHitTestVisible:
                    popup.IsHitTestVisible = (bool)value;
                    break;
                case NativeUIBuiltInProperties.IsFocusable:
                    popup.IsFocusable = (bool)value;
                    break;
                case NativeUIBuiltInProperties.DisableHitTestDuringAnimation:
                    popup.DisableHitTestDuringAnimation = (bool)value;
                    break;
                case NativeUIBuiltInProperties.PopupElevation:
                    popup.Elevation = (int)value;
                    break;
                case NativeUIBuiltInProperties.PopupIsPointerEnabled:
                    popup.IsPointerEnabled = (bool)value;
                    break;
                case NativeUIBuiltInProperties.PopupPointerBackground:
                    popup.PointerBackground = (Brush)value;
                    break;
                case NativeUIBuiltInProperties.PopupPointerPosition:
                    var pointerPosition = (NativeUIPopupPointerPosition)value;

                    // A native value outside the five listed leaves PointerPosition unchanged.
                    switch (pointerPosition)
                    {
                        case NativeUIPopupPointerPosition.Top:
                            popup.PointerPosition = PopupPointerPosition.Top;
                            break;
                        case NativeUIPopupPointerPosition.Bottom:
                            popup.PointerPosition = PopupPointerPosition.Bottom;
                            break;
                        case NativeUIPopupPointerPosition.Left:
                            popup.PointerPosition = PopupPointerPosition.Left;
                            break;
                        case NativeUIPopupPointerPosition.Right:
                            popup.PointerPosition = PopupPointerPosition.Right;
                            break;
                        case NativeUIPopupPointerPosition.Auto:
                            popup.PointerPosition = PopupPointerPosition.Auto;
                            break;
                    }
                    break;
                case NativeUIBuiltInProperties.PointerSize:
                    popup.PointerSize = (double)value;
                    break;
            }

            // Runs for every property, including ones already applied above, so the base bridge
            // sees each value as well.
            base.SetValue(target, property, value);
        }

        #endregion //Get/Set property value

        #region Children management

        /// <summary>
        /// Add the native child component.
        /// </summary>
        /// <param name="target">The target object.</param>
        /// <param name="child">The native child component.</param>
        public void AddChild(object target, NativeUIComponent child)
        {
            // The child goes on the end of both the list and the popup content, which keeps list
            // indexes in line with content order. For example, after adding A then B,
            // GetChildAt(target, 1) returns B.
            _nativeChildren.Add(child);

            ((XamPopup)target).Implementation.AppendPopupContent(child.NativeElement);
        }

        /// <summary>
        /// Insert the native child component at the specific index.
        /// </summary>
        /// <param name="target">The target object.</param>
        /// <param name="index">The index.</param>
        /// <param name="child">The native child component.</param>
        public void InsertChild(object target, int index, NativeUIComponent child)
        {
        }

        /// <summary>
        /// Get the native child component at the specific index.
        /// </summary>
        /// <param name="target">The target object.</param>
        /// <param name="index">The index.</param>
        /// <returns>The native child component at the specific index.</returns>
        public NativeUIComponent GetChildAt(object target, int index)
        {
            // Reads only this bridge's list. An index outside 0 to Count-1 throws
            // ArgumentOutOfRangeException, and the target is not used.
            return _nativeChildren[index];
        }

        /// <summary>
        /// Get the count of the native child components.
        /// </summary>
        /// <param name="target">The target object.</param>
        /// <returns>The count of the native child components.</returns>
        public int GetChildrenCount(object target)
        {
            // Counts only children added through AddChild on this bridge, not elements placed in
            // the popup in any other way.
            return _nativeChildren.Count;
        }

        /// <summary>
        /// Remove the native child component.
        /// </summary>
        /// <param name="target">The target object.</param>
        /// <param name="child">The native child component.</param>
        public void RemoveChild(object target, NativeUIComponent child)
        {
            ((XamPopup)target).Implementation.RemovePopupContent(child.NativeElement);
            // The popup content is removed first. List.Remove then drops the first equal entry,
            // and returns false without throwing if the child is absent.
            _nativeChildren.Remove(child);
        }

        /// <summary>
        /// Remove the native child component at the specific index.
        /// </summary>
        /// <param name="target">The target object.</param>
        /// <param name="index">The index.</param>
        public void RemoveChildAt(object target, int index)
        {
            ((XamPopup)target).Implementation.RemovePopupContent(_nativeChildren[index].NativeElement);
            // The element is read through the index before RemoveAt runs, because after removal
            // the same index would name the following child.
            _nativeChildren.RemoveAt(index);
        }
        #endregion Children management

        #endregion Bridge Overrides

        #region INativeUIPopupBridge Members

        /// <summary>
        /// Close and ShowRelativeToExclusionRect go to XamPopup itself, while the size and
        /// exclusion notifications go to its Implementation object.
        /// </summary>
        public void Close(object target)
        {
            ((XamPopup)target).Close();
        }

        public void NotifyContentSizeChanged(object target)
        {
            ((XamPopup)target).Implementation.NotifyContentSizeChanged();
        }

        /// <summary>
        /// Direction and alignment are translated before the call. For example,
        /// NativeUIPopupDirection.Up becomes PopupDirection.Up, and any unlisted value becomes
        /// Auto.
        /// </summary>
        public void ShowRelativeToExclusionRect(object target, Rect exclusionRect, NativeUIPopupDirection direction, NativeUIPopupAlignment alignment)
        {
            ((XamPopup)target).ShowRelativeToExclusionRect(exclusionRect, GetPopupDirection(direction), GetPopupAlignment(alignment));
        }

        /// <summary>
        /// Takes only the new rectangle; unlike ShowRelativeToExclusionRect, no direction or
        /// alignment is passed.
        /// </summary>
        public void NotifyExclusionRectChanged(object target, Rect exclusionRect)
        {
            ((XamPopup)target).Implementation.NotifyExclusionRectChanged(exclusionRect);
        }

        #endregion //INativeUIPopupBridge Members

        #region Private members

        /// <summary>
        /// Maps five directions by name. Any value outside them, such as an integer cast to the
        /// enum, becomes Auto instead of throwing.
        /// </summary>
        private PopupDirection GetPopupDirection(NativeUIPopupDirection direction)
        {
            switch (direction)
            {
                case NativeUIPopupDirection.Auto: return PopupDirection.Auto;
                case NativeUIPopupDirection.Down: return PopupDirection.Down;
                case NativeUIPopupDirection.Up: return PopupDirection.Up;
                case NativeUIPopupDirection.Left: return PopupDirection.Left;
                case NativeUIPopupDirection.Right: return PopupDirection.Right;
                default: return PopupDirection.Auto;
            }
        }

        /// <summary>
        /// Follows the same pattern for four alignments: Auto, Far, Near and Middle map by name,
        /// and anything else becomes Auto.
        /// </summary>
        private PopupAlignment GetPopupAlignment(NativeUIPopupAlignment alignment)
        {
            switch (alignment)
            {
                case NativeUIPopupAlignment.Auto: return PopupAlignment.Auto;
                case NativeUIPopupAlignment.Far: return PopupAlignment.Far;
                case NativeUIPopupAlignment.Near: return PopupAlignment.Near;
                case NativeUIPopupAlignment.Middle: return PopupAlignment.Middle;
                default: return PopupAlignment.Auto;
            }
        }

        #endregion //Private members
    }
}
