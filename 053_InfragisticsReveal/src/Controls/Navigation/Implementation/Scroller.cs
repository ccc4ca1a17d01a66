/*
 * Contracts around a scroller, with no behavior implemented here. A keyboard listener has one
 * callback per key it handles. A view interface receives scroll offsets, scrollbar track updates,
 * viewport and content size changes, and notices when the UI is attached or detached. A delegate
 * types scrolling events.
 */
using System;
using System.Windows;
using System.Windows.Media;
using Infragistics.Reveal.Controls.Theming.Implementation;


namespace Infragistics.Reveal.Controls.Navigation.Implementation
{
	[DontObfuscate]
	internal interface IScrollerKeyboardListener
	{
		/// <summary>
		/// Every key callback except OnWheel returns a bool. All of them except OnWheel, OnEscape
		/// and OnF2 also receive the Shift and Ctrl state.
		/// </summary>
		bool OnUpArrow(bool isShiftPressed, bool isCtrlPressed);
		bool OnLeftArrow(bool isShiftPressed, bool isCtrlPressed);
		bool OnRightArrow(bool isShiftPressed, bool isCtrlPressed);
		bool OnDownArrow(bool isShiftPressed, bool isCtrlPressed);
		bool OnPageDown(bool isShiftPressed, bool isCtrlPressed);
		bool OnPageUp(bool isShiftPressed, bool isCtrlPressed);
		bool OnHome(bool isShiftPressed, bool isCtrlPressed);
		bool OnEnd(bool isShiftPressed, bool isCtrlPressed);
		bool OnTab(bool isShiftPressed, bool isCtrlPressed);
		void OnWheel();
		bool OnEnter(bool isShiftPressed, bool isCtrlPressed);
		bool OnEscape();
		bool OnF2();
		bool OnSpace(bool isShiftPressed, bool isCtrlPressed);
		/// <summary>
		/// Takes the raw key value along with the same two modifier flags that the dedicated
		/// callbacks get.
		/// </summary>
		bool OnKeyDown(System.Windows.Input.Key key, bool isShiftPressed, bool isCtrlPressed);
	}
	internal interface IScrollerView
	{
		/// <summary>
		/// Hands the view an Action; when that Action is invoked is left to the implementing view.
		/// </summary>
		void RequestWork(Action update);
		double GetInitialScrollLeft();
		double GetInitialScrollTop();
		Brush GetDefaultScrollbarBrush();
		/// <summary>
		/// The vertical and horizontal scrollbar updates each take a track position and a size as
		/// doubles.
		/// </summary>
		void UpdateVScrollbar(double trackPosition, double size);
		void UpdateScrollTop(double scrollTop);
		void UpdateScrollLeft(double scrollLeft);
		void UpdateScrollbarStatus(bool styleChange);
		void UpdateHScrollbar(double trackPosition, double size);
		void UpdateScrollbarBrush();
		void ProvideContent(object content);
		void ProvideContainer(object container);
		void OnViewportHeightChanged(double viewportHeight);
		void OnViewportWidthChanged(double viewportWidth);
		void OnContentHeightChanged(double contentHeight);
		void OnContentWidthChanged(double contentWidth);
		void OnDetachedFromUI();
		void OnAttachedToUI();

		void HideVScrollbar();
		void HideHScrollbar();
		void Focus();
		void CancelInertia();
		void DetachNativeScroll();
		void AttachNativeScroll();
	}
	[DontObfuscate]
	internal delegate void ScrollerScrollingEventHandler(object sender, ScrollerScrollingEventArgs args);
}
