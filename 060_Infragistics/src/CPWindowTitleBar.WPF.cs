/*
 * A custom title bar for a CPCoreWindow, with close, minimize, maximize and restore icon buttons
 * drawn from vector paths and laid out from the right edge. It follows the window's StateChanged
 * so that only one of maximize and restore is visible at a time. Close goes through
 * RequestToCloseWindow, so the window's closing check applies. The other buttons set WindowState
 * directly.
 */
using System;
using System.Windows;
using System.Windows.Shell;
using System.Windows.Controls;
using System.Windows.Media.Animation;

using Core.NetStandard;

namespace Infragistics
{
	public class CPWindowTitleBar : CPViewBase
	{
		private CPIconButton _closeButton;
		private CPIconButton _minimizeButton;
		private CPIconButton _restoreButton;
		private CPIconButton _maximizeButton;
		private CPCoreWindow _window;
		public CPWindowTitleBar(string contextId, CPCoreWindow w)
			: base(contextId)
		{
			_window = w;
			_window.StateChanged += Window_StateChanged;
            _window.WindowStyle = System.Windows.WindowStyle.SingleBorderWindow;
            // Every button's PathIcon is 18 in size, and every icon part uses a margin of 5.
            int iconSize = 18;
			int iconMargin = 5;
			CPList icons = new CPList();
			icons.Add(new PathIconPart(0, false, "M0,0L2,0 5,3 8,0 10,0 6,4 10,8 8,8 5,5 2,8 0,8 4,4 0,0z", iconMargin));
			_closeButton = CreateButton(new PathIcon(0, iconSize, icons), new PointExecutionBlock((x, y) => {
				_window.RequestToCloseWindow();
			}));
            UIUtility.SetAccessibilityName(_closeButton, "closeButton");
            icons = new CPList();
			icons.Add(new PathIconPart(0, false, "M0,6L0,9 9,9 9,6 0,6z", iconMargin));
			_minimizeButton = CreateButton(new PathIcon(0, iconSize, icons), new PointExecutionBlock((x, y) => {
				_window.WindowState = WindowState.Minimized;
			}));
            UIUtility.SetAccessibilityName(_minimizeButton, "minimizeButton");
            icons = new CPList();
			icons.Add(new PathIconPart(0, false, "M0,0L0,9 9,9 9,0 0,0 0,3 8,3 8,8 1,8 1,3z", iconMargin));
			_maximizeButton = CreateButton(new PathIcon(0, iconSize, icons), new PointExecutionBlock((x, y) => {
				_window.WindowState = WindowState.Maximized;
			}));
            UIUtility.SetAccessibilityName(_maximizeButton, "maximizeButton");
            icons = new CPList();
			icons.Add(new PathIconPart(0, false, "M0,10L0,3 3,3 3,0 10,0 10,2 4,2 4,3 7,3 7,6 6,6 6,5 1,5 1,10z M1,10L7,10 7,7 10,7 10,2 9,2 9,6 6,6 6,9 1,9z", iconMargin));
			_restoreButton = CreateButton(new PathIcon(0, iconSize, icons), new PointExecutionBlock((x, y) => {
				_window.WindowState = WindowState.Normal;
			}));
			// Restore starts hidden and takes maximize's place only if the window is already
			// maximized at construction.
			_restoreButton.IsHidden = true;
            UIUtility.SetAccessibilityName(_restoreButton, "restoreButton");
            if (_window.WindowState == WindowState.Maximized)
			{
				_maximizeButton.IsHidden = true;
				_restoreButton.IsHidden = false;
			}
			SetBackgroundColor(CurrentTheme.ToolbarColorSet.Native);
			UIUtility.SetAccessibilityName(this, "titleBar");
		}
		private CPIconButton CreateButton(PathIcon icon, PointExecutionBlock action)
		{
			CPIconButton ret = new CPIconButton(ContextId, CPTheme.ButtonGuideStyleTinyMouseOnly, CPIconButtonStyle.Minimal);
			ret.SetIcon(icon);
			ret.AddClickHandler(action);
			ret.ApplyInteractionColorSet(CurrentTheme.ToolbarInteractiveColorSet);
			// Marks the button as hit-testable inside the WindowChrome caption area, so clicks go
			// to the button instead of the window chrome.
			System.Windows.Shell.WindowChrome.SetIsHitTestVisibleInChrome(ret, true);
			AddSubview(ret);
			return ret;
		}
		void Window_StateChanged(object sender, EventArgs e)
		{
			if (_window.WindowState == WindowState.Maximized)
			{
				_maximizeButton.IsHidden = true;
				_restoreButton.IsHidden = false;
			}
			else
			{
				_maximizeButton.IsHidden = false;
				_restoreButton.IsHidden = true;
			}
		}

		/// <summary>
		/// Buttons are squares as tall as the bar and are placed right to left: close, then
		/// maximize and restore sharing one slot, then minimize. With w 800 and h 30, they sit at x
		/// 770, 740 and 710.
		/// </summary>
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			double iw = h;
			double x = w - iw;
			MeasureView(_closeButton, x, 0, iw, iw);
			x -= iw;
            MeasureView(_maximizeButton, x, 0, iw, iw);
            MeasureView(_restoreButton, x, 0, iw, iw);
            x -= iw;
			MeasureView(_minimizeButton, x, 0, iw, iw);
		}
	}
}
