/*
 * Presents a navigation controller's view as a modal dialog inside a clipped, rounded content
 * container, which is wrapped in a themed shadow view that Show places in the popup. LayoutStuff
 * computes the dialog frame in one of three modes: full screen, a sheet on phones or narrow
 * containers, or a centered box inside themed padding. Both LayoutPopup (final frame) and
 * PrepareForAnimation (start or end frame, shifted down) call it. Sizes come from maxWidth and
 * maxHeight, where -1 means asking the optional display view to size itself. CleanUp unloads the
 * navigation controller and the display view.
 */
using System;
using System.Windows;

namespace Infragistics
{
	public class CPModalDialogPopupManager : CPPopupManagerBase
	{
		CPNavigationViewController _nav;
		CPModalDialogContentView _containerView;
		CPView _shadowView;
		CPViewBase _contentView;
		CPViewBase _relView;
		CPViewBase _displayView;
		bool _fullScreen;
		double _maxWidth;
		double _maxHeight;
		CPPopupViewDelegate _viewDelegate;

		public CPModalDialogPopupManager(string contextId, CPNavigationViewController nav, CPViewBase relativeView, CPViewBase displayView, CPPopupViewDelegate viewDelegate, bool fullScreen, double maxWidth, double maxHeight)
			: base(contextId)
		{
			_maxWidth = maxWidth;
			_maxHeight = maxHeight;
			_viewDelegate = viewDelegate;

			_containerView = new CPModalDialogContentView(ContextId);

            _displayView = displayView;

			_fullScreen = fullScreen;

			_nav = nav;

			// The dialog shows the navigation controller's view; Show adds it to the container
			// only if it has no parent yet.
			_contentView = _nav.View;

			_shadowView = new CPView(ContextId);
			_shadowView.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
			_containerView.ClipToBounds = true;
			CurrentTheme.ApplyModalDialogShadowToView(_shadowView);
			_shadowView.AddSubview(_containerView);

			_relView = relativeView;
		}

        public override void TriggerContentSizeChanged()
        {
            base.TriggerContentSizeChanged();
            if (_displayView != null)
            {
                _displayView.TriggerSizeChanged();
            }
        }

        public override CPPopupViewDelegate ViewDelegate
		{
			get
			{
				return _viewDelegate;
			}
		}

        public CPViewBase DisplayView
        {
            get
            {
                return _displayView;
            }
        }

        public override CPPopupCloseDelegate CloseDelegate
        {
            get
            {
                // A display view that implements CPPopupCloseDelegate handles close events itself;
                // otherwise the base delegate is used.
                if (_displayView is CPPopupCloseDelegate)
                {
                    return (CPPopupCloseDelegate)_displayView;
                }
                return base.CloseDelegate;
            }
        }

		public override bool AcceptsInput
		{
			get
			{
				return true;
			}
		}

		public override bool AutoHidesAfterDuration
		{
			get
			{
				return false;
			}
		}

		public override bool AutoHideWhenClickingOutsideView
		{
			get
			{
				return false;
			}
		}

		/// <summary>
		/// Empty: the out-animation comes from PrepareForAnimation, which the container calls again
		/// while hiding.
		/// </summary>
		public override void Hide()
		{

		}

		public override void Show(CPPopupContainerView popup)
		{
			popup.AddSubview(_shadowView);

			if (_contentView.GetParent() == null)
			{
				_containerView.SetContent(_contentView);
			}
		}

		public override bool IsFullScreen
		{
			get
			{
				return _fullScreen;
			}
		}

		public override void FinishedShowing()
		{
			base.FinishedShowing();
		}

		public override void LayoutPopup(CPPopupContainerView popup, CPViewBase root, double w, double h)
		{
			base.LayoutPopup(popup, root, w, h);

			LayoutStuff(popup, root, w, h, 0, 1);
		}

		void LayoutStuff(CPPopupContainerView popup, CPViewBase root, double w, double h, double offset, double opacity)
		{
			// Fallback dialog size when nothing narrows it; every mode below still caps it by the
			// available area.
			double dw = NativeUIUtility.Utility().Densify(1600);
			double dh = NativeUIUtility.Utility().Densify(1600);

			if (_fullScreen == false)
			{
                if (_displayView != null)
                {
                    // A limit of -1 means measuring the display view; CalculateSizeToFit runs
                    // once, before its calculated width and height are read.
                    if (_maxWidth == -1 || _maxHeight == -1)
                    {
                        _displayView.CalculateSizeToFit();
                    }
                }

                if (_maxWidth == -1 && _displayView != null)
                {
                    double calcW = _displayView.GetCalculatedWidth();
                    if (calcW > 0)
                    {
                        dw = calcW;
                    }
                }
                else if (_maxWidth != -1)
                {
                    dw = _maxWidth;
                }

                if (_maxHeight == -1 && _displayView != null)
                {
                    double calcH = 0;
                    // A CPModalDialogDelegate gets the chosen width, so its height can depend on
                    // it.
                    if (_displayView is CPModalDialogDelegate)
                    {
                        calcH = ((CPModalDialogDelegate)_displayView).CalculateHeightForDialog(dw);
                    }
                    else
                    {
                        calcH = _displayView.GetCalculatedHeight();
                    }

                    // A calculated size of 0 or less keeps the 1600 fallback.
                    if (calcH > 0)
                    {
                        dh = calcH;
                    }
                }
                else if (_maxHeight != -1)
                {
                    dh = _maxHeight;
                }
			}

            double screenTopInset = NativeUIUtility.Utility().ScreenTopInset;

            // -1 means no fixed top, so the dialog is centered vertically.
            double topInset = -1;

			double cw = w;
			double ch = h;

			double explicitContentHeight = 0;

            if (_fullScreen)
			{
				dw = w;
				dh = h;

				_containerView.SetCornerRadius(0);
                _shadowView.SetCornerRadius(0);
			}
			else if (IsSmallFullScreenMode(w))
			{
				// Sheet mode is full width and placed below the screen top inset, or below
				// Padding40 when there is none. If the delegate's height fits, topInset becomes h
				// - dh; e.g. h = 800 and a delegate height of 500 give y = 300.
				dw = w;

                if (screenTopInset > 0)
                {
                    topInset = screenTopInset;
                }
                else
                {
                    topInset = CurrentTheme.Padding40;
                }

                double avh = h - topInset;

				dh = avh;

                if (_displayView is CPModalDialogDelegate)
                {
                    dh = ((CPModalDialogDelegate)_displayView).CalculateHeightForDialog(dw);
                    if (dh > avh)
                    {
                        dh = avh;
                    }
                    else
                    {
                        topInset = h - dh;
                    }
                }

                // The content keeps the unpadded height while the shadow box grows by the corner
                // radius. With y = 300, dh = 500 and a radius of 12, the box ends at 812, past the
                // bottom of an 800-high container, which puts the lower rounded corners beyond
                // that edge.
                explicitContentHeight = dh;

                dh += CurrentTheme.ModalCornerRadius;

				_containerView.SetCornerRadius(CurrentTheme.ModalCornerRadius);
				_shadowView.SetCornerRadius(CurrentTheme.ModalCornerRadius);
			}
			else
			{
				// Boxed mode removes the theme padding from both sides; e.g. w = 1000, h = 800,
				// padding 20 and a dialog of 600 x 400 give ww = 600, hh = 400, x = 200, y = 200.
				double pad = CurrentTheme.ResolvePadding(w);
				cw = cw - pad * 2;
				ch = ch - pad * 2;

				_containerView.SetCornerRadius(CurrentTheme.ModalCornerRadius);
				_shadowView.SetCornerRadius(CurrentTheme.ModalCornerRadius);
			}

			double ww = Math.Min(dw, cw);
			double hh = Math.Min(dh, ch);

			double x = w / 2 - ww / 2;
			double y = h / 2 - hh / 2;

            if(topInset > 0)
            {
                y = topInset;
            }

			// A frame that would start above the screen top inset is pushed down and shortened by
			// the same amount, keeping its bottom edge in place.
			if (y < screenTopInset)
			{
				double diff = screenTopInset - y;
				y = screenTopInset;
				hh -= diff;
			}

            // Outside sheet mode the content takes the clamped box height.
            if (explicitContentHeight > 0)
            {
                _containerView.ContentHeight = explicitContentHeight;
            }
            else
            {
                _containerView.ContentHeight = hh;
            }

            // offset and opacity affect only the shadow view; the container always fills it at
            // full opacity.
            popup.MeasureView(_shadowView, x, y + offset, ww, hh, opacity);
			popup.MeasureView(_containerView, 0, 0, ww, hh, 1);
		}

		protected bool IsSmallFullScreenMode(double w)
		{
			return NativeUIUtility.Utility().IsPhone() || w < CurrentTheme.WideScreenThreshold;
		}

		/// <summary>
		/// Width from the latest PrepareForAnimation call, read by the duration overrides to choose
		/// sheet-mode timing.
		/// </summary>
		double _dialogW;
        public override double OverrideAnimationInDuration
        {
            get
            {
                if (IsSmallFullScreenMode(_dialogW))
                {
                    return CurrentTheme.VisualizeAnimationDuration;
                }
                return base.OverrideAnimationInDuration;
            }
        }

        public override double OverrideAnimationOutDuration
        {
            get
            {
                if (IsSmallFullScreenMode(_dialogW))
                {
                    return CurrentTheme.VisualizeAnimationDuration;
                }
                return base.OverrideAnimationOutDuration;
            }
        }

        public override void PrepareForAnimation(CPPopupContainerView popup, CPViewBase root, double w, double h)
		{
			_dialogW = w;
			base.PrepareForAnimation(popup, root, w, h);

			// Boxed and full-screen dialogs start or end 50 density-scaled units lower and fully
			// transparent. Sheets instead move a full container height down and stay opaque.
			// LayoutPopup then sets offset 0 and opacity 1.
			double offset = NativeUIUtility.Utility().Densify(50);
			double opacity = 0;

			if (IsSmallFullScreenMode(w))
			{
				offset = h;
				opacity = 1;
			}

			LayoutStuff(popup, root, w, h, offset, opacity);
		}

		public override void CleanUp()
		{
			base.CleanUp();

			// _nav is cleared so that GetSupportedKeyCommands skips it after cleanup.
			_nav.Unload();
			_nav = null;

            if (_displayView != null)
            {
                _displayView.Unload();
            }
		}

		public override CPList GetSupportedKeyCommands()
		{
			// Combines the base commands with those of the navigation controller and the display
			// view, when present.
			CPList list = base.GetSupportedKeyCommands();

			if (_nav != null)
			{
				ArrayUtility.AddToCPReadOnlyList(list, _nav.GetSupportedKeyCommands());
			}

            if (_displayView != null)
            {
                ArrayUtility.AddToCPReadOnlyList(list, _displayView.GetSupportedKeyCommands());
            }

            return list;
		}

		public override string AccessibilityName
		{
			get
			{
				// The accessibility name lives on the content container; without one it reads as
				// an empty string and writes are dropped.
				if (_containerView != null)
				{
					return _containerView.AccessibilityName;
				}

				return "";
			}
			set
			{
				if (_containerView != null)
				{
					_containerView.AccessibilityName = value;
				}
			}
		}
	}
}
