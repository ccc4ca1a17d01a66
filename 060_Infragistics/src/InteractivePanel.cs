/*
 * Base panel that turns WPF mouse, single-touch, multi-touch manipulation, wheel and drag-and-drop
 * events into virtual hooks that subclasses override. A press goes from the preview handlers,
 * which record the start point and register with the per-context UIEventManager, to InternalDown
 * or CheckDown, then through InternalMove or CheckMove, where slop is tested and a refused move is
 * offered to the manager's Intercept, and ends in InternalUp or OnManipulationCompleted, where
 * CheckIsOver decides between leave, up and click. The flags _mouseDown, _isDragging, _isOver and
 * _canceled carry that state between events and are reset on up, cancel or completion. Dropped
 * files, virtual file descriptors and web links are packed into a CPDropInfo and handed to the
 * single drop handler.
 */
using System;
using System.IO;
using System.Collections.Generic;
using System.Text;
using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Controls;
using System.Windows.Input;
using System.Web;

namespace Infragistics
{
	/// <summary>
	/// Every pointer path checks HandlesUIInteraction, which returns false here, so a subclass must
	/// override it to true before any pointer or wheel hook is called; the drag-and-drop handlers
	/// are not gated by it.
	/// </summary>
	public class InteractivePanel : Panel
	{
		/// <summary>
		/// Reports the element's Name to UI automation, falling back to ToString when Name is null
		/// or empty, and always presents the element as a control element.
		/// </summary>
		private class ModifiedAutomationPeer : FrameworkElementAutomationPeer
		{
			private FrameworkElement element;

			public ModifiedAutomationPeer(FrameworkElement element) : base(element)
			{
				this.element = element;
			}

			protected override string GetNameCore()
			{
				if (string.IsNullOrEmpty(element.Name))
				{
					return element.ToString();
				}

				return element.Name;
			}

			protected override bool IsControlElementCore()
			{
				return true;
			}

		}

		/// <summary>
		/// Timer behind the delayed-down mode; it is started in InternalDown and stopped on any up,
		/// completion, new down or a move past slop.
		/// </summary>
		private CPTimer _delayedMouseDown;
		/// <summary>
		/// True while the last known pointer position is inside the panel bounds; CheckIsOver uses
		/// it to fire enter and leave hooks only on a change.
		/// </summary>
		private bool _isOver = false;
		/// <summary>
		/// Set from the down hooks' result; most move and up logic only runs while it is true.
		/// </summary>
		private bool _mouseDown = false;
		/// <summary>
		/// Set once a move hook accepts a move; while true, an up does not count as a click.
		/// </summary>
		private bool _isDragging = false;
		/// <summary>
		/// Holds the result of UIEventManager.Intercept; when true, the current gesture is torn
		/// down by CleanUpEvents and the flag is reset.
		/// </summary>
		private bool _canceled = false;
		private bool _disabled = false;
		/// <summary>
		/// True when the press was accepted by the delayed-down hooks, which also keeps the
		/// following up from producing a click.
		/// </summary>
		private bool _mouseDownDelayed = false;
		private PointExecutionBlock _clickHandler;

		/// <summary>
		/// Start point of the current press, compared against each move in CanMove to measure slop.
		/// </summary>
		private double _startTouchX;
		private double _startTouchY;
		/// <summary>
		/// Drop decides whether data is accepted; drag-over decides whether drag enter, over and
		/// leave are handled at all.
		/// </summary>
		private bool _allowDrop = false;
		private bool _allowDragOver = false;
		private ObjectBlock _dropHandler;
		private ExecutionBlock _dragEnterHandler;
		private PointExecutionBlock _dragLeaveHandler;
		private string _contextId;
		private bool _supportsRapidClicks = false;
		private bool _isListeningForDelayedMouseDown = false;
		/// <summary>
		/// True only while Capture runs, so capture-triggered events can tell they came from a
		/// capture call and skip releasing touches or completing the manipulation.
		/// </summary>
		private bool _capturing = false;
		/// <summary>
		/// Start points of every finger in a multi-touch gesture, replayed by the array
		/// InterceptMove when another panel hands it the move.
		/// </summary>
		private double[] _startingXPts;
		private double[] _startingYPts;
		/// <summary>
		/// Last manipulation points recorded for this panel; when set, CheckMove passes these to
		/// Intercept instead of the single move point.
		/// </summary>
		private double[] _prevTouchDeltaXPts;
		private double[] _prevTouchDeltaYPts;
		private ExecutionBlock _draggingOverHandler;
		private bool _shouldStealFocusFromTextEditors = true;

		public InteractivePanel(string contextId)
		{
			_contextId = contextId;

			_delayedMouseDown = new CPTimer(this.ContextId);

			// Turns off the platform's touch and tap feedback, press-and-hold and flick gestures
			// for this element, and enables the manipulation events that the multi-touch path
			// below relies on.
			Stylus.SetIsTouchFeedbackEnabled(this, false);
			Stylus.SetIsTapFeedbackEnabled(this, false);
			Stylus.SetIsPressAndHoldEnabled(this, false);
			Stylus.SetIsFlicksEnabled(this, false);
			this.IsManipulationEnabled = true;
			this.SupportsRapidClicks = false;
		}

		public string ContextId
		{
			get
			{
				return _contextId;
			}
		}
		public CPTheme CurrentTheme
		{
			get
			{
				return ThemeManager.Theme(_contextId);
			}
		}
		public bool SupportsRapidClicks
		{
			get
			{
				return _supportsRapidClicks;
			}
			set
			{
				_supportsRapidClicks = value;
			}
		}

		public bool SupportsDoubleClicks { get; set; }

		/// <summary>
		/// Read by DownEventClearFocus: when true, every down first tries to take focus away from
		/// the current text editor.
		/// </summary>
		public virtual bool ShouldSteaFocusFromTextEditors
		{
			get
			{
				return _shouldStealFocusFromTextEditors;
			}
			set
			{
				_shouldStealFocusFromTextEditors = value;
			}
		}

		/// <summary>
		/// Grab and Grabbing both map to the arrow cursor; any value not listed leaves the cursor
		/// as it was.
		/// </summary>
		public void SetCursor(CPCursors cursor)
		{
			if (cursor == CPCursors.Default)
			{
				this.Cursor = System.Windows.Input.Cursors.Arrow;
			}
			else if (cursor == CPCursors.Clickable)
			{
				this.Cursor = System.Windows.Input.Cursors.Hand;
			}
			else if (cursor == CPCursors.Text)
			{
				this.Cursor = System.Windows.Input.Cursors.IBeam;
			}
			else if (cursor == CPCursors.Grab)
			{
				this.Cursor = System.Windows.Input.Cursors.Arrow;
			}
			else if (cursor == CPCursors.Grabbing)
			{
				this.Cursor = System.Windows.Input.Cursors.Arrow;
			}
			else if (cursor == CPCursors.ResizeLeftRight)
			{
				this.Cursor = System.Windows.Input.Cursors.SizeWE;
			}
		}

		public virtual void Enable()
		{
			_disabled = false;
		}
		public virtual void Disable()
		{
			_disabled = true;
		}
		public bool IsDisabled()
		{
			return _disabled;
		}
		public bool IsMouseDown()
		{
			return _mouseDown;
		}

		protected virtual bool HandlesUIInteraction()
		{
			return false;
		}
		public bool CanTakeControlOfMouseCursor
		{
			get; set;
		}

		/// <summary>
		/// When true, touch goes through the manipulation handlers as point arrays and the
		/// single-touch OnTouchDown, OnTouchMove and OnTouchUp return early; when false, the
		/// reverse holds.
		/// </summary>
		public virtual bool HandlesTouchEvents
		{
			get
			{
				return false;
			}
		}

		public virtual bool HandlesScrollWheelEvents
		{
			get
			{
				return false;
			}
		}

		public void AddClickHandler(PointExecutionBlock action)
		{
			_clickHandler = action;
		}

		/// <summary>
		/// Mouse events that carry a StylusDevice are promoted from touch or pen, so they are
		/// dropped here to keep one finger from being handled twice.
		/// </summary>
		protected override void OnPreviewMouseDown(MouseButtonEventArgs e)
		{
			if (e.StylusDevice != null)
			{
				return;
			}
			base.OnPreviewMouseDown(e);

			Point clickLoc = e.GetPosition(this);
			ProcessPreviewDown(clickLoc.X, clickLoc.Y);
		}

		protected override void OnPreviewTouchDown(TouchEventArgs e)
		{
			base.OnPreviewTouchDown(e);
			// Only the touch the manager already tracks, or any touch when none is tracked, may
			// start a press.
			if (UIEventManager.Manager(this.ContextId).HasCurrentTouch() && !UIEventManager.Manager(this.ContextId).IsCurrentTouch(e.TouchDevice.Id))
			{
				return;
			}
			TouchPoint clickLoc = e.GetTouchPoint(this);

			// One-element start arrays so the array InterceptMove has start points for a
			// single-finger press.
			this._startingXPts = new double[1];
			this._startingYPts = new double[1];
			this._startingXPts[0] = clickLoc.Position.X;
			this._startingYPts[0] = clickLoc.Position.Y;

			ProcessPreviewDown(clickLoc.Position.X, clickLoc.Position.Y);
		}

		/// <summary>
		/// Preview events tunnel from the root down, so every enabled interactive ancestor records
		/// the start point and registers with the manager before the target sees the bubbling down.
		/// </summary>
		private void ProcessPreviewDown(double x, double y)
		{
			if (!_disabled && HandlesUIInteraction())
			{
				_startTouchX = x;
				_startTouchY = y;
				_isDragging = false;
				UIEventManager.Manager(this.ContextId).RegisterPanel(this);
			}
		}

		protected override void OnMouseDown(MouseButtonEventArgs e)
		{
			// If the focused text box refuses to lose focus the down is swallowed, so no panel
			// along the route starts a press.
			if (!DownEventClearFocus())
			{
				e.Handled = true;
				return;
			}
			if (_disabled || !HandlesUIInteraction() || e.StylusDevice != null)
			{
				return;
			}
			base.OnMouseDown(e);

			// Example: a second click with SupportsDoubleClicks false and SupportsRapidClicks
			// false is ignored; with SupportsRapidClicks true every click count is processed.
			if (e.ClickCount == 1 || (e.ClickCount == 2 && this.SupportsDoubleClicks) || this.SupportsRapidClicks)
			{
				Point clickLoc = e.GetPosition(this);
				e.Handled = this.ProcessDown(clickLoc.X, clickLoc.Y, null);
			}
		}

		protected override void OnTouchDown(TouchEventArgs e)
		{
			if (!DownEventClearFocus())
			{
				e.Handled = true;
				return;
			}
			if (_disabled || !HandlesUIInteraction() || this.HandlesTouchEvents)
			{
				return;
			}
			base.OnTouchDown(e);

			UIEventManager uiManager = UIEventManager.Manager(this.ContextId);
			// A second finger while one is tracked only flags multiple touches; the gesture then
			// bypasses move hooks and ends without a click.
			if (uiManager.HasCurrentTouch())
			{
				uiManager.HasMultipleTouches = true;
				return;
			}
			TouchPoint clickLoc = e.GetTouchPoint(this);
			e.Handled = this.ProcessDown(clickLoc.Position.X, clickLoc.Position.Y, e.TouchDevice);

			// Only a down that some hook accepted claims this touch as the tracked one.
			if (e.Handled)
			{
				uiManager.SetCurrentTouchDevice(e.TouchDevice.Id);
			}
		}

		private bool ProcessDown(double x, double y, TouchDevice device)
		{
			return this.InternalDown(x, y, device);
		}

		protected override void OnMouseMove(MouseEventArgs e)
		{
			if (_disabled || !HandlesUIInteraction() || e.StylusDevice != null)
			{
				return;
			}
			base.OnMouseMove(e);

			Point p = e.GetPosition(this);
			e.Handled = this.InternalMove(p.X, p.Y, null);
		
			// Runs after each mouse move that passes the gate, whether or not a button is held.
			this.HandleMouseMoveWhileNotDown(p.X, p.Y);
		}

		protected override void OnTouchMove(TouchEventArgs e)
		{
			if (_disabled || !HandlesUIInteraction() || this.HandlesTouchEvents)
			{
				return;
			}
			base.OnTouchMove(e);
			if (!UIEventManager.Manager(this.ContextId).IsCurrentTouch(e.TouchDevice.Id))
			{
				return;
			}
			TouchPoint clickLoc = e.GetTouchPoint(this);
			// The touch move is marked handled even when no hook accepts it.
			e.Handled = true;
			this.InternalMove(clickLoc.Position.X, clickLoc.Position.Y, e.TouchDevice);
		}

		/// <summary>
		/// Lets this panel take over a move begun elsewhere: once the point passes slop, the down
		/// hooks are replayed quietly at the stored start, then the move is offered; if the move is
		/// refused, state is torn down.
		/// </summary>
		public bool InterceptMove(double x, double y, TouchDevice device)
		{
			bool isTouch = device != null;
			if (this.CanMove(x, y, isTouch))
			{
				this.CheckDown(_startTouchX, _startTouchY, isTouch, true);
				bool result = this.ProcessMove(x, y, device);
				if (!result)
				{
					this.CleanUpEvents(isTouch);
				}
				return result;
			}
			return false;
		}

		public bool InterceptMove(double[] x, double[] y, TouchDevice device)
		{
			bool isTouch = device != null;
			if (this.CanMove(x[0], y[0], isTouch))
			{
				// Keeps the recorded start points unless there are fewer of them than current
				// fingers, in which case the current points become the start.
				if (_startingXPts == null || _startingXPts.Length < x.Length)
				{
					_startingXPts = x;
					_startingYPts = y;
				}
				CheckDown(_startingXPts, _startingYPts, isTouch, true);
				bool result = this.ProcessMove(x, y, device);
				if (!result)
				{
					this.CleanUpEvents(isTouch);
				}
				return result;
			}
			return false;
		}


		protected override void OnPreviewMouseUp(MouseButtonEventArgs e)
		{
			if (_disabled || !HandlesUIInteraction() || e.StylusDevice != null)
			{
				return;
			}
			base.OnPreviewMouseUp(e);

			ProcessPreviewUp();
		}

		protected override void OnPreviewTouchUp(TouchEventArgs e)
		{
			if (_disabled || !HandlesUIInteraction())
			{
				return;
			}
			base.OnPreviewTouchUp(e);

			ProcessPreviewUp();
		}

		/// <summary>
		/// Runs while the up tunnels, so the timer and the manager's registration are cleared
		/// before any bubbling up handler runs.
		/// </summary>
		private void ProcessPreviewUp()
		{
			_delayedMouseDown.Stop();
			_isListeningForDelayedMouseDown = false;
			UIEventManager.Manager(this.ContextId).Clear();
		}

		protected override void OnMouseUp(MouseButtonEventArgs e)
		{
			if (_disabled || !HandlesUIInteraction() || e.StylusDevice != null)
			{
				return;
			}
			base.OnMouseUp(e);

			Point p = e.GetPosition(this);
			e.Handled = this.InternalUp(p.X, p.Y, false);
		}

		protected override void OnTouchUp(TouchEventArgs e)
		{
			if (_disabled || !HandlesUIInteraction() || this.HandlesTouchEvents)
			{
				return;
			}
			base.OnTouchUp(e);
			if (!UIEventManager.Manager(this.ContextId).IsCurrentTouch(e.TouchDevice.Id))
			{
				return;
			}
			TouchPoint pt = e.GetTouchPoint(this);
			e.Handled = this.InternalUp(pt.Position.X, pt.Position.Y, true);
		}

		/// <summary>
		/// Delay handed to the timer for the delayed-down callback; subclasses override it together
		/// with UsesMouseDownDelayed.
		/// </summary>
		protected virtual double DelayMouseDuration
		{
			get
			{
				return .15;
			}
		}

		/// <summary>
		/// Returns false only when stealing focus is on and the focus manager reports the current
		/// text box cannot lose focus; otherwise native focus is cleared and the manager's active
		/// element is set to null.
		/// </summary>
		private bool DownEventClearFocus()
		{
			if (this.ShouldSteaFocusFromTextEditors)
			{
				CPFocusManager manager = CPKeyboardEventManager.Manager(ContextId).GetCurrentFocusManager();
				if (manager != null && !manager.CanCurrentTextBoxLoseFocus())
				{
					return false;
				}
				NativeUIUtility.Utility().ClearFocus();
				if (manager != null)
				{
					manager.SetCurrentActiveElement(null, false);
				}
			}
			return true;
		}


		/// <summary>
		/// Resets any pending delayed down, then runs the immediate down hooks. In delayed mode the
		/// press is reported handled and captured even if no hook accepted it, so later moves still
		/// arrive to cancel the timer; the timer callback reruns the delayed hooks and sets
		/// _mouseDown only if one accepts.
		/// </summary>
		private bool InternalDown(double x, double y, TouchDevice device)
		{
			_mouseDownDelayed = false;
			_delayedMouseDown.Stop();
			_isListeningForDelayedMouseDown = false;
			bool isTouch = device != null;
			bool down = CheckDown(x, y, isTouch, false);
			if (this.UsesMouseDownDelayed)
			{
				this._isListeningForDelayedMouseDown = true;
				_delayedMouseDown.StartAndFireOnce(this.DelayMouseDuration, () =>
				{
					_startTouchX = x;
					_startTouchY = y;
					_isOver = true;
					_isDragging = false;
					bool mouseHandled = false;
					if (isTouch)
					{
						mouseHandled = this.HandleTouchDownDelayed(x, y);
					}
					else
					{
						mouseHandled = this.HandleMouseDownDelayed(x, y);
					}
					if (this.HandlePointerDownDelayed(x, y))
					{
						mouseHandled = true;
					}

					if (mouseHandled)
					{
						_mouseDownDelayed = true;
						_mouseDown = true;
						this.Capture(device);
					}
				}
				);
				down = true;
				this.Capture(device);
			}
			else if (down)
			{
				this.Capture(device);
			}
			return down;
		}

		/// <summary>
		/// _capturing brackets the capture call so handlers reached from inside it can detect that
		/// they are running during capture.
		/// </summary>
		private void Capture(TouchDevice device)
		{
			_capturing = true;
			if (device != null)
			{
				this.CaptureTouch(device);
			}
			else
			{
				this.CaptureMouse();
			}
			_capturing = false;
		}

		/// <summary>
		/// Stores the start point, marks the pointer over, then asks the device-specific hook and
		/// the pointer hook; either one returning true sets _mouseDown. quietly is only forwarded
		/// to the hooks.
		/// </summary>
		private bool CheckDown(double x, double y, bool isTouch, bool quietly)
		{
			_startTouchX = x;
			_startTouchY = y;
			_isOver = true;
			_isDragging = false;
			if (isTouch)
			{
				_mouseDown = this.HandleTouchDown(x, y, quietly);
			}
			else
			{
				_mouseDown = this.HandleMouseDown(x, y, quietly);
			}
			if (this.HandlePointerDown(x, y, quietly))
			{
				_mouseDown = true;
			}
			return _mouseDown;
		}

		/// <summary>
		/// While pressed and past slop, or already dragging, the move goes to ProcessMove; if
		/// nothing here accepts it, the manager's Intercept may pass it to another panel and its
		/// result becomes _canceled. With several fingers down, touch moves skip this panel's hooks
		/// and go straight to Intercept.
		/// </summary>
		private bool CheckMove(double x, double y, TouchDevice device)
		{
			if (_isDragging || (_mouseDown && this.CanMove(x, y, device != null)))
			{
				bool result = false;
				UIEventManager manager = UIEventManager.Manager(this.ContextId);
				if (device == null || !manager.HasMultipleTouches)
				{
					result = this.ProcessMove(x, y, device);
				}
				if (result == false)
				{
					if (_prevTouchDeltaYPts != null && _prevTouchDeltaXPts != null)
					{
						_canceled = manager.Intercept(_prevTouchDeltaXPts, _prevTouchDeltaYPts, this, device);
					}
					else
					{
						_canceled = manager.Intercept(x, y, this, device);
					}
				}
				else
				{
					manager.Clear();
				}
			}
			return _isDragging;
		}

		public bool IgnoreSlop { get; set; }

		/// <summary>
		/// Example with the default slop of 15: start (10,10) and move (20,30) gives diffX 10 and
		/// diffY 20, and 20 &gt; 15 returns true. Touch without HandlesTouchEvents uses the
		/// platform scrolling slop when slop is required or delayed down is used, and IgnoreSlop
		/// drops it to 0.
		/// </summary>
		private bool CanMove(double x, double y, bool isTouch)
		{
			if (isTouch && UIEventManager.Manager(this.ContextId).HasMultipleTouches)
			{
				return true;
			}

			double slop = 15;
			if (isTouch && !this.HandlesTouchEvents)
			{
				if (this.RequiresTouchSlopForMove || this.UsesMouseDownDelayed)
				{
					slop = NativeUIUtility.Utility().ScrollingTouchSlop;
				}
			}
			if (this.IgnoreSlop)
			{
				slop = 0;
			}
			double diffX = Math.Abs(x - _startTouchX);
			double diffY = Math.Abs(y - _startTouchY);
			return diffX > slop || diffY > slop;
		}

		/// <summary>
		/// Device hook first, then pointer hook; either accepting starts dragging, and capture is
		/// taken only if it is not already held for that device.
		/// </summary>
		private bool ProcessMove(double x, double y, TouchDevice device)
		{
			bool isTouch = device != null;
			bool result = false;
			if (isTouch)
			{
				result = this.HandleTouchMove(x, y);
			}
			else
			{
				result = this.HandleMouseMove(x, y);
			}
			if (this.HandlePointerMove(x, y))
			{
				result = true;
			}
			if (result)
			{
				_isDragging = true;
				if ((device == null && !this.IsMouseCaptured) || (device != null && !this.AreAnyTouchesCaptured))
				{
					Capture(device);
				}
			}
			return result;
		}

		/// <summary>
		/// While a delayed down is pending or nothing is pressed, a move past slop cancels the
		/// timer; if no immediate hook accepted the down, the capture InternalDown took is released
		/// so the move can go to another panel.
		/// </summary>
		private bool InternalMove(double x, double y, TouchDevice device)
		{
			bool result = false;
			bool down = _mouseDown;
			bool isTouch = device != null;
			if (_isListeningForDelayedMouseDown || _mouseDown == false)
			{
				UIEventManager manager = UIEventManager.Manager(ContextId);
				if (!manager.HasMultipleTouches && this.UsesMouseDownDelayed && CanMove(x, y, device != null))
				{
					_delayedMouseDown.Stop();
					_isListeningForDelayedMouseDown = false;
					if (_mouseDown == false)
					{
						this.ReleaseMouseCapture();
						if (!_capturing)
						{
							this.ReleaseAllTouchCaptures();
						}
						result = false;
					}
					// Forcing down lets this move still reach CheckMove and the intercept logic.
					down = true;
				}
			}

			if (down)
			{
				bool move = CheckMove(x, y, device);
				// Another panel took the gesture, so leave hooks fire here and the press state is
				// dropped.
				if (_canceled == true)
				{
					CleanUpEvents(device != null);
					_canceled = false;
				}
				else
				{
					UIEventManager manager = UIEventManager.Manager(ContextId);
					if (!manager.HasMultipleTouches)
					{
						// Touch only updates enter and leave while pressed, because a lifted
						// finger has no hover position.
						if (!isTouch || _mouseDown)
						{
							CheckIsOver(false, x, y, isTouch);
						}
						result = move;
					}
				}
			}
			return result;
		}
		/// <summary>
		/// Resets press and drag state and releases mouse capture without calling leave hooks,
		/// unlike CleanUpEvents.
		/// </summary>
		public void EndMouseCapture()
		{
			if (_isDragging || _mouseDown)
			{
				_mouseDown = false;
				_isDragging = false;
				_prevTouchDeltaXPts = null;
				_prevTouchDeltaYPts = null;
				if (this.IsMouseCaptured)
				{
					this.ReleaseMouseCapture();
				}
			}
		}

		private void CleanUpEvents(bool isTouch)
		{
			if (_isDragging || _mouseDown)
			{
				// (-100,-100) is always outside the bounds, so this reports a leave if the pointer
				// was over the panel.
				this.CheckIsOver(false, -100, -100, isTouch);
				_mouseDown = false;
				_isDragging = false;
				_prevTouchDeltaXPts = null;
				_prevTouchDeltaYPts = null;
			}
		}

		/// <summary>
		/// Stops the delayed timer and clears the manager, then runs the up hooks only if a press
		/// is active. Drag and delayed-down flags and recorded points are reset and both capture
		/// kinds are released whether or not a press was active.
		/// </summary>
		private bool InternalUp(double x, double y, bool isTouch)
		{
			bool result = false;

			_delayedMouseDown.Stop();
			_isListeningForDelayedMouseDown = false;
			UIEventManager manager = UIEventManager.Manager(ContextId);
			manager.Clear();
			if (_mouseDown)
			{
				if (manager.HasMultipleTouches)
				{
					// With several fingers, the up is reported at (-100,-100) so the up hooks run
					// but the point is outside and no click fires.
					this.CheckIsOver(true, -100, -100, isTouch);
				}
				else
				{
					result = this.CheckIsOver(true, x, y, isTouch);
				}
				manager.ClearTouchCount();
				_mouseDown = false;
			}

			_isDragging = false;
			_mouseDownDelayed = false;
			_prevTouchDeltaXPts = null;
			_prevTouchDeltaYPts = null;

			if (this.IsMouseCaptured)
			{
				this.ReleaseMouseCapture();
			}
			// Touch captures are not released while Capture is still running.
			if (this.AreAnyTouchesCaptured && !_capturing)
			{
				this.ReleaseAllTouchCaptures();
			}
			
			return result;
		}

		/// <summary>
		/// On up, runs the up hooks first; then, by position, fires leave when outside and
		/// previously over, or enter when inside on a move and previously outside. A click needs an
		/// up inside the bounds that was neither a delayed down nor a drag. Returns the up hooks'
		/// result, or true for moves.
		/// </summary>
		public bool CheckIsOver(bool isUP, double x, double y, bool isTouch)
		{
			bool mouseUp = true;
			if (isUP)
			{
				if (isTouch)
				{
					mouseUp = this.HandleTouchUp(x, y);
				}
				else
				{
					mouseUp = this.HandleMouseUp(x, y);
				}
				if (this.HandlePointerUp(x, y))
				{
					mouseUp = true;
				}
			}
			// Bounds are inclusive: x equal to ActualWidth still counts as inside.
			if (x < 0 || y < 0 || x > this.ActualWidth || y > this.ActualHeight)
			{
				if (_isOver)
				{
					if (isTouch)
					{
						this.HandleTouchLeave(x, y);
					}
					else
					{
						this.HandleMouseLeave(x, y);
					}
					this.HandlePointerLeave(x, y);
				}
				_isOver = false;
			}
			else
			{
				if (!isUP && !_isOver)
				{
					if (isTouch)
					{
						this.HandleTouchEnter(x, y);
					}
					else
					{
						this.HandleMouseEnter(x, y);
					}
					this.HandlePointerEnter(x, y);
				}
				_isOver = true;
				if (isUP)
				{
					if (!_mouseDownDelayed && !_isDragging)
					{
						// The modifier flags are true only while BeforeClick and the hooks it
						// calls run, and are reset right after.
						this.IsCtrlDownDuringClick = Keyboard.IsKeyDown(Key.LeftCtrl) || Keyboard.IsKeyDown(Key.RightCtrl);
						this.IsShiftDownDuringClick = Keyboard.IsKeyDown(Key.LeftShift) || Keyboard.IsKeyDown(Key.RightShift);
						this.IsAltDownDuringClick = Keyboard.IsKeyDown(Key.LeftAlt) || Keyboard.IsKeyDown(Key.RightAlt);
						this.BeforeClick(x, y, isTouch);
						this.IsCtrlDownDuringClick = false;
						this.IsShiftDownDuringClick = false;
						this.IsAltDownDuringClick = false;
					}
				}
			}
			return mouseUp;
		}

		public bool IsCtrlDownDuringClick { get; private set; }
		public bool IsShiftDownDuringClick { get; private set; }
		public bool IsAltDownDuringClick { get; private set; }

		protected override void OnMouseLeave(MouseEventArgs e)
		{
			if (_disabled || !HandlesUIInteraction() || e.StylusDevice != null)
			{
				return;
			}
			base.OnMouseLeave(e);
			// Sets _isOver directly, so the next CheckIsOver will not repeat this leave.
			_isOver = false;
			Point clickLoc = e.GetPosition(this);
			this.HandleMouseLeave(clickLoc.X, clickLoc.Y);
			this.HandlePointerLeave(clickLoc.X, clickLoc.Y);
		}

		protected override void OnMouseEnter(MouseEventArgs e)
		{
			if (_disabled || !HandlesUIInteraction() || e.StylusDevice != null)
			{
				return;
			}
			base.OnMouseEnter(e);
			_isOver = true;
			Point clickLoc = e.GetPosition(this);
			this.HandleMouseEnter(clickLoc.X, clickLoc.Y);
			this.HandlePointerEnter(clickLoc.X, clickLoc.Y);
		}

		protected virtual bool UsesMouseDownDelayed
		{
			get
			{
				return false;
			}
		}

		public virtual void AddAttribute(string attributeName, string value)
		{

		}

		/// <summary>
		/// Every pointer hook below runs after its mouse or touch counterpart, and a true from
		/// either one counts as accepted.
		/// </summary>
		protected virtual bool HandlePointerDown(double x, double y, bool quielty)
		{
			return false;
		}

		protected virtual bool HandlePointerDownDelayed(double x, double y)
		{
			return false;
		}

		protected virtual bool HandlePointerUp(double x, double y)
		{
			return false;
		}

		protected virtual void HandlePointerEnter(double x, double y)
		{

		}

		protected virtual bool HandlePointerMove(double x, double y)
		{
			return false;
		}

		protected virtual void HandlePointerLeave(double x, double y)
		{

		}

		protected virtual bool HandleTouchDown(double x, double y, bool quietly)
		{
			return false;
		}

		protected virtual bool HandleTouchDownDelayed(double x, double y)
		{
			return false;
		}

		protected virtual bool HandleTouchUp(double x, double y)
		{
			return false;
		}

		protected virtual void HandleTouchEnter(double x, double y)
		{

		}

		protected virtual bool HandleTouchMove(double x, double y)
		{
			return false;
		}

		protected virtual void HandleTouchLeave(double x, double y)
		{

		}

		protected virtual bool HandleMouseDown(double x, double y, bool quietly)
		{
			return false;
		}

		protected virtual bool HandleMouseDownDelayed(double x, double y)
		{
			return false;
		}

		protected virtual bool HandleMouseUp(double x, double y)
		{
			return false;
		}

		protected virtual void HandleMouseEnter(double x, double y)
		{

		}

		protected virtual bool HandleMouseMove(double x, double y)
		{
			return false;
		}

		protected virtual void HandleMouseMoveWhileNotDown(double x, double y)
		{

		}

		protected virtual void HandleMouseLeave(double x, double y)
		{

		}

		/// <summary>
		/// Calls the device-specific click hook, then HandleClick; overriding this replaces both.
		/// </summary>
		protected virtual void BeforeClick(double x, double y, bool isTouch)
		{
			if (isTouch)
			{
				this.HandleTouchClick(x, y);
			}
			else
			{
				this.HandleMouseClick(x, y);
			}
			this.HandleClick(x, y);
		}

		protected virtual void HandleTouchClick(double x, double y)
		{

		}

		protected virtual void HandleMouseClick(double x, double y)
		{

		}

		/// <summary>
		/// Invokes the one click handler set by AddClickHandler; a later call to AddClickHandler
		/// replaces it.
		/// </summary>
		protected virtual void HandleClick(double x, double y)
		{
			if (_clickHandler != null)
			{
				_clickHandler.Invoke(x, y);
			}
		}

		protected virtual bool HandleTouchesStart(double[] x, double[] y, bool quietly)
		{
			return false;
		}

		protected virtual bool HandleTouchesMove(double[] x, double[] y)
		{
			return false;
		}

		protected virtual void HandleTouchesEnd(int count)
		{

		}

		/// <summary>
		/// Only Back and Delete have a mapping; any other key returns KeyboardKeys.MaxKeys.
		/// </summary>
		private KeyboardKeys ConvertNativeKey(Key key)
		{
			switch (key)
			{
				case Key.Back:
					{
						return KeyboardKeys.Backspace;
					}
				case Key.Delete:
					{
						return KeyboardKeys.Delete;
					}
				default:
					{
						return KeyboardKeys.MaxKeys;
					}
			}
		}

		protected virtual bool RequiresTouchSlopForMove
		{
			get
			{
				return false;
			}
		}

		public bool IsCaptureView { get; set; }


		protected virtual bool HandleScrollWheel(double x, double y, double deltaX, double deltaY)
		{
			return false;
		}
		protected override void OnMouseWheel(MouseWheelEventArgs e)
		{
			if (!_disabled && HandlesUIInteraction() && HandlesScrollWheelEvents)
			{
				// One standard wheel notch of 120 becomes 1, then 0.1; a Delta of -240 becomes
				// -0.2. The same value is passed as both deltaX and deltaY.
				double delta = (e.Delta / 120F);
				delta = delta / 10;
				e.Handled = this.HandleScrollWheel(e.GetPosition(this).X, e.GetPosition(this).Y, delta, delta);
			}
		}

		/// <summary>
		/// Records every manipulator's start position before the manipulation begins.
		/// </summary>
		protected override void OnManipulationStarting(ManipulationStartingEventArgs e)
		{
			if (_disabled || !HandlesUIInteraction() || !HandlesTouchEvents)
			{
				return;
			}
			base.OnManipulationStarting(e);

			List<Point> clickLoc = this.GetTouchPoints(e.Manipulators);
			int count = clickLoc.Count;
			this._startingXPts = new double[count];
			this._startingYPts = new double[count];
			for (int i = 0; i < count; i++)
			{
				Point loc = clickLoc[i];
				this._startingXPts[i] = loc.X;
				this._startingYPts[i] = loc.Y;
			}
		}

		protected override void OnManipulationStarted(ManipulationStartedEventArgs e)
		{
			if (!DownEventClearFocus())
			{
				e.Handled = true;
				return;
			}
			if (_disabled || !HandlesUIInteraction() || !HandlesTouchEvents)
			{
				// Swallows the event when a single-touch press is already active, so the
				// manipulation does not start on top of it.
				if (_mouseDown)
				{
					e.Handled = true;
				}
				return;
			}
			// A press already active from another path keeps the manipulation from starting a
			// second one.
			if (_mouseDown)
			{
				return;
			}

			List<Point> clickLoc = this.GetTouchPoints(e.Manipulators);
			int count = clickLoc.Count;
			double[] xPts = new double[count];
			double[] yPts = new double[count];
			for (int i = 0; i < count; i++)
			{
				Point loc = clickLoc[i];
				xPts[i] = loc.X;
				yPts[i] = loc.Y;
			}

			e.Handled = this.CheckDown(xPts, yPts, true, false);
		}

		/// <summary>
		/// Multi-touch counterpart of CheckDown: the first point becomes the slop origin and only
		/// HandleTouchesStart decides _mouseDown.
		/// </summary>
		private bool CheckDown(double[] x, double[] y, bool isTouch, bool quietly)
		{
			_startTouchX = x[0];
			_startTouchY = y[0];
			_startingXPts = x;
			_startingYPts = y;
			_isOver = true;
			_isDragging = false;
			_mouseDown = this.HandleTouchesStart(x, y, quietly);
			return _mouseDown;
		}

		protected override void OnManipulationDelta(ManipulationDeltaEventArgs e)
		{
			if (_disabled || !HandlesUIInteraction() || !HandlesTouchEvents)
			{
				return;
			}
			List<Point> clickLoc = this.GetTouchPoints(e.Manipulators);
			int count = clickLoc.Count;
			double[] xPts = new double[count];
			double[] yPts = new double[count];
			for (int i = 0; i < count; i++)
			{
				Point loc = clickLoc[i];
				xPts[i] = loc.X;
				yPts[i] = loc.Y;
			}
			if (!this.HandlesTouchEvents)
			{
				this._prevTouchDeltaXPts = xPts;
				this._prevTouchDeltaYPts = yPts;
				e.Handled = true;
				return;
			}
			else if (count == 0)
			{
				return; // if by some odd chance we get an event for a manipulator that no longer exists, ignore it.
			}

			// GetTouchDevice returns the first manipulator that is a TouchDevice, or null, in
			// which case the slop test treats the points as non-touch.
			e.Handled = this.CheckMove(xPts, yPts, this.GetTouchDevice(e.Manipulators));
			if (_canceled == true)
			{
				this.CleanUpEvents(true);
				_canceled = false;
			}
		}

		/// <summary>
		/// Unlike the single-point CheckMove, this one does not need _mouseDown; slop measured on
		/// the first finger is enough to offer the move.
		/// </summary>
		private bool CheckMove(double[] x, double[] y, TouchDevice device)
		{
			if (_isDragging || this.CanMove(x[0], y[0], device != null))
			{
				if (!this.ProcessMove(x, y, device))
				{
					this._canceled = UIEventManager.Manager(this.ContextId).Intercept(x, y, this, device);
				}
				else
				{
					UIEventManager.Manager(this.ContextId).Clear();
				}
			}
			return _isDragging;
		}

		/// <summary>
		/// On the first accepted move, every touch currently over the panel is captured, so all
		/// fingers keep reporting here.
		/// </summary>
		private bool ProcessMove(double[] x, double[] y, TouchDevice device)
		{
			bool result = this.HandleTouchesMove(x, y);
			if (result)
			{
				if (_isDragging == false)
				{
					_isDragging = true;
					foreach (TouchDevice touchDevice in this.TouchesOver)
					{
						this.Capture(touchDevice);
					}
				}
			}
			return result;
		}

		protected override void OnManipulationInertiaStarting(ManipulationInertiaStartingEventArgs e)
		{
			// Every inertia start is marked handled, whether or not this panel handles touch.
			e.Handled = true;
		}

		protected override void OnManipulationCompleted(ManipulationCompletedEventArgs e)
		{
			if (_disabled || !HandlesUIInteraction() || !HandlesTouchEvents)
			{
				return;
			}

			if (_capturing)
			{
				return;
			}
			// Completions bubbling up from a child are ignored unless this panel has an active
			// press.
			if (e.Source != this && _mouseDown == false)
			{
				return;
			}

			List<Point> points = this.GetTouchPoints(e.Manipulators);
			int count = points.Count;
			double[] xPts = new double[count];
			double[] yPts = new double[count];
			for (int i = 0; i < count; i++)
			{
				Point loc = points[i];
				xPts[i] = loc.X;
				yPts[i] = loc.Y;
			}

			// Clears the delayed timer, manager state, touch count, press and drag flags and touch
			// captures before HandleTouchesEnd runs.
			_delayedMouseDown.Stop();
			_isListeningForDelayedMouseDown = false;
			base.OnManipulationCompleted(e);

			UIEventManager manager = UIEventManager.Manager(ContextId);
			manager.Clear();
			_mouseDown = false;

			manager.ClearTouchCount();

			_isDragging = false;
			_mouseDownDelayed = false;
			this.ReleaseAllTouchCaptures();

			// The count is the number of manipulators still reported at completion.
			this.HandleTouchesEnd(count);
		}

		/// <summary>
		/// Positions are relative to this panel, in manipulator order.
		/// </summary>
		private List<Point> GetTouchPoints(IEnumerable<IManipulator> manipulators)
		{
			List<Point> results = new List<Point>();
			IEnumerator<IManipulator> items = manipulators.GetEnumerator();
			while (items.MoveNext())
			{
				Point loc = items.Current.GetPosition(this);
				results.Add(loc);
			}
			return results;
		}

		private TouchDevice GetTouchDevice(IEnumerable<IManipulator> manipulators)
		{
			IEnumerator<IManipulator> items = manipulators.GetEnumerator();
			while (items.MoveNext())
			{
				IManipulator manip = items.Current;
				if (manip is TouchDevice)
				{
					return (TouchDevice)manip;
				}
			}
			return null;
		}


		public void EnableDrop()
		{
			// All four drop and drag-over setters write WPF AllowDrop, so whichever was called
			// last decides whether drag events reach the panel.
			this.AllowDrop = true;
			_allowDrop = true;
		}

		public void DisableDrop()
		{
			this.AllowDrop = false;
			_allowDrop = false;
		}

		public void EnableDragOver()
		{
			this.AllowDrop = true;
			_allowDragOver = true;
		}

		public void DisableDragOver()
		{
			this.AllowDrop = false;
			_allowDragOver = false;
		}

		/// <summary>
		/// Each Add method stores one handler and replaces any earlier one.
		/// </summary>
		public void AddDragEnterHandler(ExecutionBlock action)
		{
			_dragEnterHandler = action;
		}

		public void AddDragLeaveHandler(PointExecutionBlock action)
		{
			_dragLeaveHandler = action;
		}

		public void AddDraggingOverHanlder(ExecutionBlock action)
		{
			_draggingOverHandler = action;
		}

		public void AddDropHandler(ObjectBlock action)
		{
			_dropHandler = action;
		}

		protected override void OnDragEnter(DragEventArgs e)
		{
			base.OnDragEnter(e);

			if (_allowDragOver && _dragEnterHandler != null)
			{
				_dragEnterHandler.Invoke();
				// With drag-over on but drop off, the enter handler still runs and the cursor
				// shows that nothing will be dropped.
				if (_allowDrop == false)
				{
					e.Effects = DragDropEffects.None;
				}
				e.Handled = true;
			}
			
		}

		protected override void OnDragLeave(DragEventArgs e)
		{
			base.OnDragLeave(e);
			if (_allowDragOver && _dragLeaveHandler != null)
			{

				Point point = e.GetPosition(this);
				_dragLeaveHandler.Invoke(point.X, point.Y);
			}
		}

		protected override void OnPreviewDragEnter(DragEventArgs e)
		{
			base.OnPreviewDragEnter(e);
		}

		protected override void OnPreviewDragLeave(DragEventArgs e)
		{
			base.OnPreviewDragLeave(e);
		}

		protected override void OnDragOver(DragEventArgs e)
		{
			base.OnDragOver(e);
			if (_allowDragOver)
			{
				// Copy is offered for a file list, text or virtual file descriptors only when drop
				// is allowed; otherwise None. The dragging-over handler runs on every drag-over
				// event either way.
				if (e.Data.GetDataPresent(System.Windows.DataFormats.FileDrop, true) && _allowDrop)
				{
					e.Effects = DragDropEffects.Copy;
				}
				else if (e.Data.GetDataPresent("Text") && _allowDrop)
				{
					e.Effects = DragDropEffects.Copy;
				}
				else if ((e.Data.GetDataPresent("FileGroupDescriptor") || e.Data.GetDataPresent("FileGroupDescriptorW")) && _allowDrop)
				{
					e.Effects = DragDropEffects.Copy;
				}
				else
				{
					e.Effects = DragDropEffects.None;
				}
				e.Handled = true;

				if (_draggingOverHandler != null)
				{
					_draggingOverHandler.Invoke();
				}
			}
		}

		protected override void OnDrop(DragEventArgs e)
		{
			base.OnDrop(e);

			if (_allowDrop)
			{
				e.Handled = true;
				// Checked in order: a file list first, then text, then virtual file descriptors.
				// When a file list is present but not a string array, nothing is delivered and the
				// later formats are not tried.
				if (e.Data.GetDataPresent(System.Windows.DataFormats.FileDrop, true))
				{
					string[] files = GetFilesNames(e);
					if (files != null)
					{
						ProcessDroppedFiles(files);
						return;
					}
				}
				else if (e.Data.GetDataPresent("Text"))
				{
					ProcessDroppedText(e.Data);
					return;
				}
				else if (e.Data.GetDataPresent("FileGroupDescriptor") || e.Data.GetDataPresent("FileGroupDescriptorW"))
				{
					ProcessDroppedFilesFromDescriptor(e.Data);
				}
			}
		}

		private void ProcessDroppedText(IDataObject data)
		{
			// Only text beginning with "http" in any letter case becomes a web link; other text
			// reaches the handler as a null info.
			string text = (string)data.GetData("Text");
			CPDropInfo info = null;
			if (text.ToLower().StartsWith("http"))
			{
				info = new CPDropInfo();
				info.WebURL = text;
				if (data.GetDataPresent("FileGroupDescriptor") || data.GetDataPresent("FileGroupDescriptorW"))
				{
					List<string> filenames = GetFilenames(data);
					if (filenames != null && filenames.Count > 0)
					{
						string title = filenames[0];
						if (title.EndsWith(".url"))
						{
							// Example: a descriptor name "Example.url" gives the title "Example".
							title = title.Substring(0, title.Length - 4);
						}
						info.Title = title;
					}
				}
			}
			if (_dropHandler != null)
			{
				_dropHandler.Invoke(info);
			}
		}

		/// <summary>
		/// Descriptor index i matches the stream index read by ClipboardHelper, so names and
		/// contents stay paired. Each entry is written to a temp file under its leaf name; its
		/// bytes are kept in memory only for uploadable images.
		/// </summary>
		private void ProcessDroppedFilesFromDescriptor(IDataObject data)
		{
			List<string> filenames = GetFilenames(data);
			CPList files = new CPList();
			for (int i = 0; i < filenames.Count; i++)
			{
				string leafName = GetLeafFileName(filenames[i]);
				if (leafName == null)
				{
					continue;
				}
				string tempPath = NativeFileUtility.GetTempFilePath(leafName);
				FileStream fileStream = new FileStream(tempPath, FileMode.Create);

				MemoryStream ms = ClipboardHelper.GetFileContents(data, i);
				ms.Position = 0;

				ms.CopyTo(fileStream);
				fileStream.Flush();
				fileStream.Close();

				CPFile file = new CPFile();
				file.Path = tempPath;
				file.Size = ms.Length;
				file.Name = filenames[i];
				file.MimeType = MimeMapping.GetMimeMapping(file.Name);
				if (file.IsUploadableImage())
				{
					file.Data = ms.ToArray();
				}
				files.Add(file);
			}

			if (_dropHandler != null)
			{
				CPDropInfo info = new CPDropInfo(files);
				_dropHandler.Invoke(info);
			}
		}

		/// <summary>
		/// Example: "folder\a.txt" gives "a.txt"; an empty name, "." or ".." gives null and that
		/// entry is skipped.
		/// </summary>
		private static string GetLeafFileName(string name)
		{
			string leaf = Path.GetFileName(name);
			if (string.IsNullOrEmpty(leaf) || leaf == "." || leaf == "..")
			{
				return null;
			}
			return leaf;
		}

		/// <summary>
		/// Prefers the ANSI descriptor list and falls back to the Unicode one, reading characters
		/// in the matching encoding. The list starts with an entry count, then each entry has fixed
		/// fields that are read and ignored, followed by a zero-terminated name.
		/// </summary>
		private static List<string> GetFilenames(IDataObject data)
		{
			bool unicode = false;
			MemoryStream memoryStream = data.GetData("FileGroupDescriptor") as MemoryStream;
			if (memoryStream == null)
			{
				unicode = true;
				memoryStream = data.GetData("FileGroupDescriptorW") as MemoryStream;
			}

			List<string> filenames = new List<string>();
			BinaryReader binaryReader = unicode ? new BinaryReader(memoryStream, System.Text.Encoding.Unicode) : new BinaryReader(memoryStream);
			uint fileCount = binaryReader.ReadUInt32();
			for (int j = 0; j < fileCount; j++)
			{
				uint flags = binaryReader.ReadUInt32();
				binaryReader.ReadBytes(16);
				Int32 filesize1 = binaryReader.ReadInt32();
				Int32 filesize2 = binaryReader.ReadInt32();
				Int32 filesize3 = binaryReader.ReadInt32();
				Int32 filesize4 = binaryReader.ReadInt32();
				uint fileAttribute = binaryReader.ReadUInt32();
				Int64 creationTime = binaryReader.ReadInt64();
				Int64 lastTime = binaryReader.ReadInt64();
				Int64 writeTime = binaryReader.ReadInt64();
				Int64 fileSizeLong = binaryReader.ReadInt64();
				char c;
				StringBuilder stringBuilder = new StringBuilder();
				while ((c = binaryReader.ReadChar()) != 0)
				{
					stringBuilder.Append(c);
				}
				filenames.Add(stringBuilder.ToString());
				// Each name field holds 260 characters; after a 5-character name and its
				// terminator, (259 - 5) = 254 more characters are skipped, twice as many bytes in
				// Unicode.
				binaryReader.ReadBytes((259 - stringBuilder.Length) * (unicode ? 2 : 1));
			}
			return filenames;
		}

		/// <summary>
		/// Paths that do not exist are skipped. A file whose read returns null with an exception is
		/// listed by name in knownNotAFilePaths; null with no exception is dropped without a trace.
		/// </summary>
		private void ProcessDroppedFiles(string[] droppedFilePaths)
		{
			CPList files = new CPList();
			CPList knownNotAFilePaths = null;
			foreach (string droppedFilePath in droppedFilePaths)
			{
				FileInfo info = new FileInfo(droppedFilePath);
				if (info.Exists)
				{
					CPFile file = new CPFile();
					file.Path = droppedFilePath;
					file.Size = info.Length;
					file.Name = info.Name;
					file.MimeType = MimeMapping.GetMimeMapping(info.Name);

					IOException exception = null;
					byte[] fileData = NativeFileUtility.TryOpenFile(info, out exception);
					if (fileData != null)
					{
						file.Data = fileData;
						files.Add(file);
					}
					else if (exception != null)
					{
						if (knownNotAFilePaths == null)
						{
							knownNotAFilePaths = new CPList();
						}
						knownNotAFilePaths.Add(info.Name);
					}
				}
			}

			if (_dropHandler != null)
			{
				CPDropInfo info = new CPDropInfo(files, knownNotAFilePaths);
				_dropHandler.Invoke(info);
			}
		}

		private string[] GetFilesNames(DragEventArgs args)
		{
			// Get Object From Drop
			Object wrappedObject = args.Data.GetData(DataFormats.FileDrop, true);
			// Returns null when the drop data is not a string array.
			string[] array = wrappedObject as string[];
			return array;
		}

		private string CopyToTemporaryFile(string sourcePath)
		{
			string filename = Path.GetFileName(sourcePath);

			// The temp directory path from Path.GetTempPath ends in a separator, so plain
			// concatenation gives a valid path; File.Copy without overwrite throws if that file
			// already exists.
			string destinationPath = this.GetTemporaryDirectory() + filename + ".tmp";

			File.Copy(sourcePath, destinationPath);

			FileInfo fi = new FileInfo(sourcePath);

			return destinationPath;
		}

		private string GetTemporaryDirectory()
		{
			return Path.GetTempPath();
		}

		/// <summary>
		/// Uses the nested peer so automation sees this panel by its Name or type text.
		/// </summary>
		protected override AutomationPeer OnCreateAutomationPeer()
		{
			return new ModifiedAutomationPeer(this);
		}
	}
}
