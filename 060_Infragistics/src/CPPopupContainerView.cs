/*
 * Hosts one popup on a root view and drives its lifecycle through a CPPopupManagerBase. The
 * constructor wires the manager's close action, registers for the root's after-size-changed
 * notifications, adds an optional background layer and attaches itself to the root. Showing starts
 * on the first of those notifications. Showing and hiding both call the manager's
 * PrepareForAnimation and then animate; showing animates towards the frame set by the manager's
 * LayoutPopup. Close requests go through the context's CPPopupManager by PopupId, and Hide
 * unregisters, notifies the manager, animates out and removes the view from the root.
 */
namespace Infragistics
{
    public class CPPopupContainerView : CPViewBase
    {
        CPPopupManagerBase _manager;
        CPPopupContainerBackgroundView _backgroundView;
        SizeChangeBlock _sizeChangeBlock;
        CPTimer _autoHideTimer;

        public ObjectBlock ClosingBlock;

        bool _isOpen;
        bool _isContainerChangingSize;
        CPTimer _finishedTimer;

        [Weak]
        CPViewBase _root;

        bool _hasShown;

        string _popupId;

        /// <summary>
        /// Size of the last layout, 0 until the first one; ContainerSizeChanged uses this to tell
        /// the first layout from a real resize.
        /// </summary>
        double _prevW = 0;
        double _prevH = 0;

        /// <summary>
        /// Last background color applied, so the native color is set only when it changes.
        /// </summary>
        int _prevBackGroundColor = -1;

        public CPPopupContainerView(string contextId, string uniqueID, CPPopupManagerBase manager, CPViewBase root)
            :
            base(contextId)
        {
            //we do not want this popup to steal focus from a text-field.
            ShouldSteaFocusFromTextEditors = false;

            _root = root;
            ClipToBounds = true;
            _popupId = uniqueID;

            UIUtility.SetAccessibilityName(this, "CPPopupContainerView");

            _manager = manager;
            // Lets the manager close its own popup through the same path as Close.
            _manager.ClosePopupAction = new ExecutionBoolBlock((bool animate) =>
            {
                Close(animate);
            });

            _isOpen = true;

            _sizeChangeBlock = new SizeChangeBlock((double width, double height) =>
           {
               ContainerSizeChanged(width, height);
           });

            root.RegisterAfterSizeChangedListener(_sizeChangeBlock);

            double rootWidth = root.CurrentWidth;
            double rootHeight = root.CurrentHeight;

            // Seeded from the root so the manager has a size before the first layout.
            _manager.ContainerWidth = rootWidth;
            _manager.ContainerHeight = rootHeight;

            if (_manager.SupportsBackgroundView == true)
            {
                _backgroundView = new CPPopupContainerBackgroundView(ContextId);
                AddSubview(_backgroundView);
                // The click handler is attached only when the manager hides on outside clicks;
                // BackgroundClicked checks the flag again.
                if (_manager.AutoHideWhenClickingOutsideView == true)
                {
                    _backgroundView.AddClickHandler(new PointExecutionBlock((double x, double y) =>
                    {
                        BackgroundClicked();
                    }));
                }
            }

            root.AddSubview(this);

            BringToFront();
        }

        void StartShowingPopup()
        {
            double w = _manager.ContainerWidth;
            double h = _manager.ContainerHeight;
            // Starting background opacity is 1 on large screens and 0 otherwise, so on small
            // screens the layer fades in.
            double bo = 1;

            if (CurrentTheme.IsLargeScreen == false)
            {
                bo = 0;
            }

            // Order matters: the manager adds its views, is marked as showing, then sets the start
            // frame before the animation targets the final one.
            _manager.Show(this);
            _manager.IsShowing = true;
            _manager.PrepareForAnimation(this, _root, w, h);

            if (_backgroundView != null)
            {
                EnsureBgColor();
                MeasureView(_backgroundView, 0, 0, w, h, bo);
            }

            double duration = _manager.OverrideAnimationInDuration;
            // -1 means no override, so the theme duration is used.
            if (duration == -1)
            {
                duration = CurrentTheme.AnimationDuration;
            }

            if (_manager.SupportsAnimating == true && duration > 0)
            {
                // Input is off while the popup animates in and comes back on in FinishedShowing.
                this.IsHitTestVisible = false;

                Animate(duration,
                    new ExecutionBlock(() =>
                    {
                        LayoutPopup(w, h);

                        if (_backgroundView != null)
                        {
                            EnsureBgColor();
                            MeasureView(_backgroundView, 0, 0, w, h, 1);
                        }
                    }),
                    new ExecutionBoolBlock((bool finished) =>
                    {
                        FinishedShowing();
                    })
                );
            }
            else
            {
                LayoutPopup(w, h);
                if (_backgroundView != null)
                {
                    EnsureBgColor();
                    MeasureView(_backgroundView, 0, 0, w, h, 1);
                }

                // Without animation, FinishedShowing is deferred to a one-shot timer instead of
                // being called inline; Hide stops this timer if it has not fired.
                _finishedTimer = new CPTimer(ContextId);
                _finishedTimer.StartAndFireOnce(0.0001, new ExecutionBlock(() =>
                {
                    FinishedShowing();
                }));
            }
        }

        public string PopupId
        {
            get
            {
                return _popupId;
            }
        }

        void BackgroundClicked()
        {
            if (_manager.AutoHideWhenClickingOutsideView == true)
            {
                Close(true);
            }
        }

        public void Close(bool animate)
        {
            // Delegates to the context's popup manager by PopupId rather than hiding directly.
            CPPopupManager.Manager(ContextId).ClosePopup(PopupId, animate);
        }

        void AutoHide()
        {
        }

        protected override bool HandlesUIInteraction()
        {
            return true;
        }

        void ContainerSizeChanged(double w, double h)
        {
            // Showing starts only from the root's first size notification.
            if (_hasShown == false)
            {
                StartShowingPopup();
                _hasShown = true;
            }

            if (w != _prevW || h != _prevH)
            {
                if (GetParent() != null)
                {
                    // _prevW and _prevH above 0 keep the first layout from counting as a resize; a
                    // later change such as 800 x 600 to 600 x 800 closes the popup without
                    // animation when the manager asks for it.
                    if (_manager.ClosePopupWhenSizeChanges == true && _prevW > 0 && _prevH > 0)
                    {
                        Close(false);
                    }
                    else
                    {
                        // SizeChanged skips its own layout while this flag is set.
                        _isContainerChangingSize = true;
                        LayoutPopup(w, h);
                        _isContainerChangingSize = false;
                    }
                }
            }
        }

        void LayoutPopup(double w, double h)
        {
            _prevW = w;
            _prevH = h;

            _manager.ContainerWidth = w;
            _manager.ContainerHeight = h;

            // The manager lays out against the current parent; when detached, nothing is laid out
            // but the size is still recorded.
            CPViewBase root = (CPViewBase)GetParent();

            if (root != null)
            {
                _manager.LayoutPopup(this, root, w, h);

                if (_backgroundView != null)
                {
                    EnsureBgColor();
                    MeasureView(_backgroundView, 0, 0, w, h, 1);
                }
            }
        }

        void EnsureBgColor()
        {
            if (_backgroundView != null)
            {
                int bgColor = 0;

                // Large and small screens use separate background colors from the manager.
                if (CurrentTheme.IsLargeScreen == true)
                {
                    bgColor = _manager.BackgroundViewColor;
                }
                else
                {
                    bgColor = _manager.SmallScreenBackgroundViewColor;
                }

                if (_prevBackGroundColor != bgColor)
                {
                    _prevBackGroundColor = bgColor;
                    _backgroundView.SetBackgroundColor(ColorUtility.ConvertToNative(_prevBackGroundColor));
                }
            }
        }

        void FinishedShowing()
        {
            this.IsHitTestVisible = true;

            if (_finishedTimer != null)
            {
                _finishedTimer.Stop();
                _finishedTimer = null;
            }

            // The popup may have been closed while animating in, so auto-hide and the manager's
            // FinishedShowing run only if it is still registered as open.
            if (CPPopupManager.Manager(ContextId).IsPopupOpen(PopupId) == true)
            {
                if (_manager.AutoHidesAfterDuration == true)
                {
                    StartAutoHideTimer();
                }

                if (_manager.ContainerShouldOpenQuietly == false)
                {
                    _manager.FinishedShowing();
                }
            }
        }

        void StartAutoHideTimer()
        {
            StopAutoHideTimer();

            if (_manager.AutoHidesAfterDuration == true)
            {
                _autoHideTimer = new CPTimer(ContextId);
                // AutoHideDuration is divided by 1000, so a value of 3000 becomes 3 for the timer;
                // each call restarts it.
                _autoHideTimer.StartAndFireOnce(_manager.AutoHideDuration / 1000, new ExecutionBlock(() =>
                {
                    Close(true);
                }));
            }
        }

        void StopAutoHideTimer()
        {
            if (_autoHideTimer != null)
            {
                _autoHideTimer.Stop();
                _autoHideTimer = null;
            }
        }

        /// <summary>
        /// Hovering pauses auto-hide, and leaving restarts the full duration.
        /// </summary>
        protected override void HandleMouseEnter(double x, double y)
        {
            StopAutoHideTimer();
        }

        protected override void HandleMouseLeave(double x, double y)
        {
            StartAutoHideTimer();
        }

        public CPPopupManagerBase Manager
        {
            get
            {
                return _manager;
            }
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            // Skipped while ContainerSizeChanged is laying out, since that call already lays out.
            if (_isContainerChangingSize == false)
            {
                LayoutPopup(w, h);
            }
        }

        public void Hide(bool animate)
        {
            // Runs once: _isOpen turns false here, so later calls do nothing.
            if (_isOpen == true)
            {
                if (_finishedTimer != null)
                {
                    _finishedTimer.Stop();
                    _finishedTimer = null;
                }
                StopAutoHideTimer();

                StopAnimation(false);

                _isOpen = false;

                // CloseQuietly skips ClosingBlock, the manager's Hide, the IsShowing reset,
                // Closing and later CleanUp; the view is still removed.
                if (CloseQuietly == false)
                {
                    if (ClosingBlock != null)
                    {
                        ClosingBlock(this);
                    }
                }

                CPViewBase root = (CPViewBase)GetParent();

                // GetParent must still return the root here; the listener is removed before any
                // animation starts.
                root.UnregisterAfterSizeChangedListener(_sizeChangeBlock);

                if (CloseQuietly == false)
                {
                    _manager.Hide();
                    _manager.IsShowing = false;
                    _manager.Closing();
                }

                // A popup that never started showing is removed without an out-animation.
                if (_hasShown == false)
                {
                    animate = false;
                }

                double duration = _manager.OverrideAnimationOutDuration;
                if (duration == -1)
                {
                    duration = CurrentTheme.AnimationDuration;
                }

                if (animate == true && _manager.SupportsAnimating == true && duration > 0)
                {
                    Animate(duration,
                        new ExecutionBlock(() =>
                        {
                            // On small screens the background fades to 0 over the animation; large
                            // screens keep it.
                            if (CurrentTheme.IsLargeScreen == false)
                            {
                                if (_backgroundView != null)
                                {
                                    MeasureView(_backgroundView, 0, 0, _backgroundView.CurrentWidth, _backgroundView.CurrentHeight, 0);
                                }
                            }

                            // With IsShowing now false, the manager sets its exit frame, which
                            // becomes the animation's target.
                            _manager.PrepareForAnimation(this, root, root.CurrentWidth, root.CurrentHeight);
                        }),
                        new ExecutionBoolBlock((bool finished) =>
                        {
                            FinishCleaningUpAterHide(root);
                        })
                    );
                }
                else
                {
                    FinishCleaningUpAterHide(root);
                }
            }
        }

		public bool CloseQuietly { get; set; }

        void FinishCleaningUpAterHide(CPViewBase root)
        {
            // If the context no longer exists, cleanup and removal are skipped.
            if (CPContextManager.DoesContextExist(ContextId) == true)
            {
                if (CloseQuietly == false)
                {
                    _manager.CleanUp();
                }
                root.RemoveSubview(this);

                NativeUIUtility.Utility().CleanUpRoot(root);
            }
        }
    }
}
