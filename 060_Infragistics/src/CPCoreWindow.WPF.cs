/*
 * Base WPF window that connects its window events to the CPWindowBase hooks, builds a themed
 * header with a title bar, and passes key presses to the key manager for its context. Call
 * SetupHeader before any theme change arrives, because the theme listener it registers rewrites
 * _header. Every close attempt asks ShouldCancelClosing first. After Closed, a one-shot timer
 * defers CleanupAfterClose, which stops and clears that same timer. RequestToCloseWindow closes
 * the window only when the closing manager says no prompt is needed.
 */
using System;
using System.ComponentModel;
using System.Windows;
using System.Windows.Media;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Threading;
using Core.NetStandard;

namespace Infragistics
{
	public abstract class CPCoreWindow : CPWindowBase
	{
		private Grid _header;
		private CPTimer _closeTimer;

		protected abstract string WindowId { get; }
		protected abstract CPViewBase RootView { get; }

		protected CPCoreWindow()
		{
			this.StateChanged += CPWindow_StateChanged;
			Closing += Window_Closing;
			Closed += CPCoreWindow_Closed;
            Deactivated += OnWindowDeactivated;
            Activated += OnWindowActivated;
        }

        protected void OnWindowActivated(object sender, System.EventArgs e)
        {
            this.WindowActivated();
        }
        protected void OnWindowDeactivated(object sender, System.EventArgs e)
        {
            this.WindowDeactivated();
        }

        protected void SetupHeader(Grid header)
		{
			_header = header;
			// The listener is keyed by ContextId and WindowId, and rebuilds the header on every
			// theme change.
			ThemeManager.RegisterListener(ContextId, WindowId, () => {
				ThemeChanged();
			});
			_header.Height = 30;
			_header.Background = new SolidColorBrush(ThemeManager.Theme(ContextId).ToolbarColorSet.Native);
			_header.Children.Add(new CPWindowTitleBar(this.ContextId, this));
		}
		private void ThemeChanged()
		{
			_header.Background = new SolidColorBrush(ThemeManager.Theme(ContextId).ToolbarColorSet.Native);
			// RemoveAt(0) relies on the title bar being the header's first child, as SetupHeader
			// adds it. A new title bar is built so that it picks up the new theme colors.
			_header.Children.RemoveAt(0);
			_header.Children.Add(new CPWindowTitleBar(this.ContextId, this));
		}
		private void CPWindow_StateChanged(object sender, EventArgs e)
		{
			if (WindowState == WindowState.Maximized)
			{
				BorderThickness = new Thickness(6);
			}
			else
			{
				BorderThickness = new Thickness(0);
			}

			// Minimized does not touch ShowInTaskbar, so it keeps whatever value it already had.
			if (WindowState == WindowState.Maximized || WindowState == WindowState.Normal)
			{
				ShowInTaskbar = true;
			}
		}

		public override void GiveFocus()
		{
			base.GiveFocus();
			// A minimized window is restored to Normal before Activate, even if it was maximized
			// before it was minimized.
			if (WindowState == WindowState.Minimized)
			{
				WindowState = WindowState.Normal;
			}
			Activate();
		}

		public override void SetTitle(string title)
		{
			base.SetTitle(title);
			this.Title = title;
		}
		protected override void OnPreviewKeyDown(System.Windows.Input.KeyEventArgs e)
		{
			base.OnPreviewKeyDown(e);
			CPKeyboardEventManager.Manager(ContextId).ProcessKeyDown(e);
		}
		public override void MaximizeWindow()
		{
			base.MaximizeWindow();
			WindowState = WindowState.Maximized;
		}
		public override void MinimizeWindow()
		{
			base.MinimizeWindow();
			WindowState = WindowState.Minimized;
		}
		public void RequestToCloseWindow()
		{
			// When the manager wants to ask first, nothing happens here.
			if (!CPWindowClosingManager.ShouldAskToClose(RootView))
			{
				CloseWindow();
			}
		}
		private void Window_Closing(object sender, CancelEventArgs e)
		{
			e.Cancel = ShouldCancelClosing();
		}
		void CPCoreWindow_Closed(object sender, EventArgs e)
		{
			_closeTimer = new CPTimer(ContextId);
			// Cleanup runs from the timer callback after the Closed handler has returned.
			// CleanupAfterClose then stops this timer and drops it.
			_closeTimer.StartAndFireOnce(.001, () =>
			{
				CleanupAfterClose();
			});
		}
		/// <summary>
		/// Also consulted when CloseWindow calls Close. The default, false, lets every close
		/// proceed.
		/// </summary>
		protected virtual bool ShouldCancelClosing()
		{
			return false;
		}
		/// <summary>
		/// Overrides should call the base so that the close timer is stopped and released.
		/// </summary>
		protected virtual void CleanupAfterClose()
		{
			if (_closeTimer != null)
			{
				_closeTimer.Stop();
				_closeTimer = null;
			}
		}
		public override void CloseWindow()
		{
			base.CloseWindow();
			Close();
		}
	}
}
