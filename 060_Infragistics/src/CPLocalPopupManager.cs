/*
 * Positions a popup next to an anchor view, or at a point inside it, and lays it out in one of
 * several forms: above, below, left or right with an arrow, or as a bottom menu sheet, a
 * notification, a toast or a centred modal. Show builds the view set: an optional captured
 * snapshot with a transparent click catcher, a shadow view, a clipping view holding the content
 * container, and the arrow-drawing background view. UpdateSizes computes the content size (_cw,
 * _ch) from the topmost pushed manager plus header, footer and nav height, capped to the screen.
 * Layout then uses that size to pick a side and measure every view. Push and Pop stack child
 * managers inside the same container with animations. LayoutPopup and PrepareForAnimation run
 * EnsureRoot and EnsureSizes before Layout, so a size exists before positioning.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using System.Windows.Media;

namespace Infragistics
{
    /// <summary>
    /// Subclasses supply the content view and its measured width and height. This class handles
    /// placement, the arrow, the shadow, the snapshot of the capture view and the stacking of child
    /// managers.
    /// </summary>
    public abstract class CPLocalPopupManager : CPPopupManagerBase
    {
        /// <summary>
        /// View whose snapshot is shown beneath the popup. When it is set, a dirty listener
        /// re-captures it, and BackgroundViewColor falls back to the theme shade instead of 0.
        /// </summary>
        [Weak]
        CPViewBase _captureView;
        /// <summary>
        /// Created in Show only when a capture view exists and ManuallyHandleCaptureView is false;
        /// UpdateCapture sizes it over the capture view.
        /// </summary>
        CPImageView _imageView;
        /// <summary>
        /// Transparent view laid over the snapshot so that clicks on it reach CaptureViewClicked.
        /// </summary>
        CPInteractionView _imageClickHandler;
        /// <summary>
        /// Location asked for by the caller or by MovePopup; Layout may replace it when that side
        /// does not fit.
        /// </summary>
        CPPopupPosition _preferedLocation;
        /// <summary>
        /// Location Layout actually chose on its last run; read by AutoHideWhenClickingOutsideView
        /// and SmallScreenBackgroundViewColor.
        /// </summary>
        CPPopupPosition _currentLocation;
        CPView _shadowView;
        protected CPPopupBackgroundView _backgroundView;
        /// <summary>
        /// Invoked from Hide, once per Hide call.
        /// </summary>
        ExecutionBlock _dimissedBlock;
        /// <summary>
        /// Content width and height computed by CalculateSizesHelper. Layout positions from them,
        /// and CheckUpdateSizes compares them before and after a recompute.
        /// </summary>
        protected double _cw;
        protected double _ch;
        /// <summary>
        /// Set when the shadow or corner radius was applied for Menu placement; Layout reads it to
        /// restore the normal radius and shadow after leaving Menu.
        /// </summary>
        bool _wasMenu;
        /// <summary>
        /// Capture-view size of the last snapshot; UpdateCapture re-captures only when the current
        /// size differs.
        /// </summary>
        double _prevW;
        double _prevH;
        bool _supportsBackgroundView;
        bool _forceBackgroundView;

        /// <summary>
        /// Anchor view. Layout translates its origin into root coordinates and uses its size for
        /// the gap, and SetCoordinatesHelper clamps points to its current bounds.
        /// </summary>
        [Weak]
        protected CPViewBase _relView;
        /// <summary>
        /// Stored truncated to whole units and handed to the container through
        /// EnsureContainerSizesAreUpdated.
        /// </summary>
        double _headerHeight;
        double _footerHeight;
        /// <summary>
        /// Rounded, clipping host of the content container, sized by MeasureContainer to the popup
        /// rectangle.
        /// </summary>
        CPView _clippingView;

        CPPopupContentContainerView _containerView;
        /// <summary>
        /// Point in _relView coordinates. While _isAbsolutePositioned is true, Layout treats the
        /// anchor as a 1x1 view at this point.
        /// </summary>
        protected Point _absolutePoint;
        /// <summary>
        /// Used only on a secondary layout pass, and only when PreferredSecondaryLocation is not
        /// None.
        /// </summary>
        Point _secondaryAbsolutePoint;
        bool _isAbsolutePositioned;
        CPViewBase _header;
        CPViewBase _footer;
        /// <summary>
        /// Stack of pushed managers, with the last entry on top; created lazily by Push.
        /// </summary>
        CPList _managers;
        /// <summary>
        /// The pushed-manager animation fires two completion callbacks, and this flag lets only the
        /// second one finish showing the manager.
        /// </summary>
        bool _animationFinished;
        /// <summary>
        /// While true, Layout and MeasureContainer still record sizes and locations but skip every
        /// MeasureView call.
        /// </summary>
        protected bool _ignoreMeasure = false;

        /// <summary>
        /// Width and height after shrinking to the available screen width in Layout.
        /// </summary>
        double _acw;
        double _ach;

        /// <summary>
        /// Last anchor origin in root coordinates. It is reused when the anchor is detached, hidden
        /// or translates to (0,0).
        /// </summary>
        Point _prevPoint;
        /// <summary>
        /// Size last handed to MeasureContainer; exposed through CurrentContentWidth and
        /// CurrentContentHeight.
        /// </summary>
        double _lastContentWidth;
        double _lastContentHeight;

        /// <summary>
        /// Last root size given to LayoutPopup or PrepareForAnimation; TriggerManualLayout lays out
        /// again with it.
        /// </summary>
        double _previousWidth;
        double _previousHeight;
        /// <summary>
        /// Makes EnsureSizes compute sizes on the first root size even when IsDynamicSizing is
        /// false.
        /// </summary>
        bool _hasFirstMeasureOccurred;

        /// <summary>
        /// Called in Show for this manager, and in Push for a child manager, to get the view placed
        /// in the container.
        /// </summary>
        protected abstract CPViewBase ResolveContentView(CPPopupContainerView popup);
        /// <summary>
        /// Read by CalculateSizesHelper right after CalculateContentSize, on the topmost manager.
        /// </summary>
        protected abstract double GetContentWidth();
        protected abstract double GetContentHeight();

        /// <summary>
        /// A null title yields no header. Coordinates of -1 leave the popup anchored to the whole
        /// relative view, and no footer is used.
        /// </summary>
        public CPLocalPopupManager(CPViewBase relativeView, CPViewBase captureView, bool forceBackgroundColor, ExecutionBlock dismiss, CPPopupPosition preferedLocation, bool supportsBackgroundView, string title) : 
            this(relativeView, captureView, forceBackgroundColor, dismiss, preferedLocation, supportsBackgroundView, title == null ? (CPPopupHeader)null: new CPPopupHeader(relativeView.ContextId, title),
            -1, -1, null)
        {
        }

        public CPLocalPopupManager(CPViewBase relativeView, CPViewBase captureView, bool forceBackgroundColor, ExecutionBlock dismiss, CPPopupPosition preferedLocation, bool supportsBackgroundView, CPPopupHeader header, double x, double y, CPPopupFooter footer) : base(relativeView.ContextId) 
        {
            // -1 means no custom colour, so BackgroundViewColor uses its own fallbacks.
            this.CustomBackgroundColor = -1;
            this.CustomModalBackgroundColor = -1;
            _relView = relativeView;
            _dimissedBlock = dismiss; 
            _preferedLocation = preferedLocation;
            _supportsBackgroundView = supportsBackgroundView;
            _forceBackgroundView = forceBackgroundColor;
            _header = header;
            _footer = footer;
            // Created here, before Show, so Push and AccessibilityName can use the container at
            // any time.
            _containerView = CreateContentContainer();
            
            _captureView = captureView;
            if (_captureView != null)
            {
                // The registration id is kept so CleanUp can remove this listener.
                _captureViewRegId = _captureView.AddDirtyListener(new ExecutionBlock(() =>
                {
                    ForceCaptureImageUpdate();
                }));
            }

            // Passing -1 for the secondary point leaves it unset; SetCoordinatesHelper ignores -1
            // for the secondary point.
            SetCoordinates(x, y, -1, -1);
            this.CustomAnimationInDuration = -1;
            this.FallbackPositionWhenRelativeViewIsOutOfFrame = CPPopupPosition.None;
        }

        /// <summary>
        /// Updates the relative view so layout can be based on that
        /// </summary>
        /// <param name="relView">The view to use for positioning</param>
        public void UpdateRelView(CPViewBase relView)
        {
            // Only stores the view; positions change on the next layout.
            this._relView = relView;
        }

        /// <summary>
        /// Replaces full opacity for the clipping and shadow views in MeasureContainer.
        /// </summary>
        protected virtual double ContentOpacity { get { return 1; } }
        /// <summary>
        /// Applies the secondary point only when the primary point turned on absolute positioning.
        /// For example, SetCoordinates(-1, -1, 5, 5) resets both points to (0,0) and ignores (5,5).
        /// </summary>
        protected void SetCoordinates(double x, double y, double x2, double y2)
        {
            SetCoordinatesHelper(x, y, false);
            if (_isAbsolutePositioned)
            {
                SetCoordinatesHelper(x2, y2, true);
            }
        }

        /// <summary>
        /// -1 in either coordinate marks the point as unset. Other values are clamped into the
        /// anchor's bounds: with a 100x40 anchor, (150, -3) becomes (100, 0).
        /// </summary>
        private void SetCoordinatesHelper(double x, double y, bool isSecondary)
        {
            if (x != -1 && y != -1)
            {
                if (x > _relView.CurrentWidth)
                {
                    x = _relView.CurrentWidth;
                }
                else if (x < 0)
                {
                    x = 0;
                }
                if (y > _relView.CurrentHeight)
                {
                    y = _relView.CurrentHeight;
                }
                else if (y < 0)
                {
                    y = 0;
                }
                if (isSecondary)
                {
                    this._secondaryAbsolutePoint = new Point(x, y);
                }
                else
                {

                    this._absolutePoint = new Point(x, y);
                    this._isAbsolutePositioned = true;
                }
            }
            else if (!isSecondary)
            {
                // Clears the secondary point too, so a stale one cannot be used after absolute
                // positioning is turned off.
                _absolutePoint = _secondaryAbsolutePoint = new Point(0, 0);
                this._isAbsolutePositioned = false;
            }
        }

        /// <summary>
        /// Called from the base constructor, so an override runs before the subclass constructor
        /// body and cannot rely on state assigned there.
        /// </summary>
        protected virtual CPPopupContentContainerView CreateContentContainer()
        {
            return new CPPopupContentContainerView(this.ContextId);
        }

        /// <summary>
        /// Override background color of popup
        /// </summary>
        public CPThemeColor OverrideBackgroundColor { get; set; }

        /// <summary>
        /// Get the background color
        /// </summary>
        protected virtual CPThemeColor GetBackgroundColor()
        {
            // A null override falls back to the theme's item background colour.
            if (OverrideBackgroundColor == null)
            {
                return this.CurrentTheme.ItemBackgroundColor;
            }
            else
            {
                return OverrideBackgroundColor;
            }
        }

        protected virtual CPThemeColor OutlineColor { get { return CurrentTheme.DividerColor; } }
        protected virtual int OutlineThickness { get { return 1; } }
        /// <summary>
        /// Modal preferred location uses the modal radius; every other location uses the item
        /// radius.
        /// </summary>
        protected virtual int CornerRadius
        {
            get
            {
                if (_preferedLocation == CPPopupPosition.Modal) return CurrentTheme.ModalCornerRadius;

                return CurrentTheme.ItemCornerRadius;
            }
        }


        /// <summary>
        /// A forced position decides the shadow style over the preferred one, and Menu marks
        /// _wasMenu so Layout can later undo the menu styling.
        /// </summary>
        protected virtual void ApplyShadow(CPView shadowView)
        {
            var pos = this._preferedLocation;
            if (this.ForcedPopupPosition != CPPopupPosition.None)
            {
                pos = ForcedPopupPosition;
            }
            if (pos == CPPopupPosition.Menu)
                _wasMenu = true;
            ApplyShadowForPosition(pos, shadowView);
        }

        /// <summary>
        /// Modal and Menu get the dialog shadow, all other positions the popover shadow; nothing is
        /// applied when HasShadowBackground is false.
        /// </summary>
        protected void ApplyShadowForPosition(CPPopupPosition pos, CPView shadowView)
        {
            if (this.HasShadowBackground)
            {
                if (pos == CPPopupPosition.Modal || pos == CPPopupPosition.Menu)
                {
                    CurrentTheme.ApplyModalDialogShadowToView(shadowView);
                }
                else
                {
                    CurrentTheme.ApplyPopoverShadow(shadowView);
                }
            }
        }

        protected CPViewBase CaptureView { get { return _captureView; } }
        protected CPView ShadowView { get { return _shadowView; } }
        protected CPView ContainerView { get { return _containerView; } }
        public override bool SupportsBackgroundView
        {
            get
            {
                return _supportsBackgroundView;
            }
        }
        public virtual bool HasShadowBackground { get { return true; } }

        /// <summary>
        /// Closing on an outside click is off when TreatAsModal is set, or when either the
        /// requested or the chosen location is Modal.
        /// </summary>
        public override bool AutoHideWhenClickingOutsideView
        {
            get
            {
                return !TreatAsModal && _preferedLocation != CPPopupPosition.Modal && _currentLocation != CPPopupPosition.Modal;
            }
        }

        public bool TreatAsModal { get; set; }
        public override bool AutoHidesAfterDuration { get { return false; } }

        public int CustomBackgroundColor { get; set; }
        public int CustomModalBackgroundColor { get; set; }
        /// <summary>
        /// For a Modal request the custom modal colour wins, else the base colour. Otherwise the
        /// custom colour wins, then the theme shade when a shade is forced or a capture view
        /// exists, else 0.
        /// </summary>
        public override int BackgroundViewColor
        {
            get
            {
                if (_preferedLocation == CPPopupPosition.Modal)
                {
                    if (CustomModalBackgroundColor != -1)
                    {
                        return CustomModalBackgroundColor;
                    }
                    return base.BackgroundViewColor;
                }
                else
                {
                    if (CustomBackgroundColor != -1)
                    {
                        return CustomBackgroundColor;
                    }
                    if (_forceBackgroundView || _captureView != null)
                    {
                        return CurrentTheme.PopupShadeColor.Color;
                    }
                    return 0;
                }
            }
        }

        /// <summary>
        /// Menu and Modal placements use the base value. Otherwise the custom colour wins, then
        /// BackgroundViewColor when shading applies, else 0.
        /// </summary>
        public override int SmallScreenBackgroundViewColor
        {
            get
            {
                if (_currentLocation == CPPopupPosition.Menu || _currentLocation == CPPopupPosition.Modal)
                {
                    return base.SmallScreenBackgroundViewColor;
                }
                if (CustomBackgroundColor != -1)
                {
                    return CustomBackgroundColor;
                }
                if (_forceBackgroundView || _captureView != null)
                {
                    return this.BackgroundViewColor;
                }
                return 0;
            }
        }
        /// <summary>
        /// When true, Show calls AddCaptureView and UpdateCapture calls LayoutCaptureView instead
        /// of building and laying out the snapshot and click views.
        /// </summary>
        protected virtual bool ManuallyHandleCaptureView { get { return false; } }

        protected virtual void AddCaptureView(CPPopupContainerView popup)
        {
        }

        /// <summary>
        /// Theme values are read once and shared by the shadow, clipping and background views.
        /// Subviews are added in this order: snapshot, click catcher, shadow, custom capture view,
        /// clipping view with the container, and arrow background.
        /// </summary>
        public override void Show(CPPopupContainerView popup)
        {
            int cornerRadius = CornerRadius;
            CPThemeColor bgColor = GetBackgroundColor();

            if (_captureView != null && !ManuallyHandleCaptureView)
            {
                _imageView = new CPImageView(this.ContextId);
                popup.AddSubview(_imageView);
                UIUtility.SetAccessibilityName(_imageView, "popupImageView");

                _imageClickHandler = new CPInteractionView(this.ContextId);
                _imageClickHandler.ShouldSteaFocusFromTextEditors = _captureView.ShouldSteaFocusFromTextEditors;

                _imageClickHandler.AddClickHandler(new PointExecutionBlock((double x, double y) =>
                {
                    CaptureViewClicked();
                }));

                // A fully transparent background keeps the snapshot visible while the view still
                // receives clicks.
                _imageClickHandler.SetBackgroundColor(ColorUtility.ConvertToNative(ColorUtility.CreateColor(0, 0, 0, 0)));
                popup.AddSubview(_imageClickHandler);
            }

            _shadowView = new CPView(this.ContextId);
            // The shadow view is always added, but it gets colour, radius and shadow only when
            // HasShadowBackground is true.
            _shadowView.ShouldSteaFocusFromTextEditors = false;
            if (HasShadowBackground)
            {
                _shadowView.SetBackgroundColor(bgColor.Native);
                _shadowView.SetCornerRadius(cornerRadius);

                ApplyShadow(_shadowView);
            }

            popup.AddSubview(_shadowView);
            if (_captureView != null && ManuallyHandleCaptureView)
            {
                AddCaptureView(popup);
            }

            _clippingView = new CPView(this.ContextId);
            _clippingView.SetBackgroundColor(bgColor.Native);
            _clippingView.ClipToBounds = true;
            // ContainerCornerRadius defaults to CornerRadius; Layout changes it for Menu and Modal
            // placements.
            _clippingView.SetCornerRadius(this.ContainerCornerRadius);
            _clippingView.ShouldSteaFocusFromTextEditors = false;
            popup.AddSubview(_clippingView);

            // The hook runs before the container is attached, so setup happens before
            // AddContainerView.
            this.InitializeContainerView(this._containerView);
            this.AddContainerView(popup);

            // Draws the outline and the arrow strip; Layout sets its location, arrow position and
            // size.
            _backgroundView = new CPPopupBackgroundView(this.ContextId);
            _backgroundView.BackgroundColor = bgColor.Color;
            _backgroundView.BorderWidth = OutlineThickness;
            _backgroundView.BorderColor = OutlineColor.Color;
            popup.AddSubview(_backgroundView);

            // The root entry has this manager's header and footer, and no title or back action.
            _containerView.Push(_header, _footer, ResolveContentView(popup), null, null);
        }

        /// <summary>
        /// Subclasses can host the container elsewhere; the default places it inside the clipping
        /// view.
        /// </summary>
        protected virtual void AddContainerView(CPPopupContainerView popup)
        {
            _clippingView.AddSubview(_containerView);
        }

        protected virtual int ContainerCornerRadius
        {
            get
            {
                return this.CornerRadius;
            }
        }

        /// <summary>
        /// Returns the last pushed manager, or this one when nothing is pushed;
        /// CalculateSizesHelper measures content through it.
        /// </summary>
        protected CPLocalPopupManager CurrentManager
        {
            get
            {
                if (_managers != null && _managers.Count > 0)
                {
                    return (CPLocalPopupManager)_managers[_managers.Count - 1];
                }

                return this;
            }
        }

        /// <summary>
        /// The pushed manager shares this popup's id. Its footer and content are shown under the
        /// given title, but its header is not. With showBackButton, the back action pops it.
        /// </summary>
        public void Push(CPLocalPopupManager manager, string title, bool showBackButton)
        {
            if (_managers == null)
            {
                _managers = new CPList();
            }

            _managers.Add(manager);
            manager.PopupId = this.PopupId;

            PointExecutionBlock back = null;

            if (showBackButton)
            {
                back = new PointExecutionBlock((double x, double y) =>
                {
                    Pop();
                });
            }

            _containerView.Push(null, manager._footer, manager.ResolveContentView(Popup), title, back);
            // True when the size did not change; in that case TriggerManualLayout also forces the
            // container to lay out.
            bool needsManualUpdate = CheckUpdateSizes();
            // Hands the new sizes to the container before the animation starts.
            EnsureContainerSizesAreUpdated(_cw, _ch);

            double dur = this.CurrentTheme.AnimationDuration;

            // Reset so the first of the two completion callbacks below only flips the flag.
            this._animationFinished = false;
            // The outer popup animation starts the inner container animation, which relays out
            // inside its block. Both completions call FinishedShowingPushedManager, and the second
            // call does the work.
            Popup.Animate(dur, new ExecutionBlock(() =>
            {
                _containerView.Animate(dur,
                new ExecutionBlock(() =>
                {
                    AnimatePushedManager(needsManualUpdate);
                }), new ExecutionBoolBlock((bool finished) =>
                    {
                        this.FinishedShowingPushedManager(manager);
                    }));

            }), new ExecutionBoolBlock((bool f) =>
            {
                this.FinishedShowingPushedManager(manager);
            }));
        }

        /// <summary>
        /// After the base closing, each pushed manager loses its keyboard listener layer and is
        /// closed as well.
        /// </summary>
        public override void Closing()
        {
            base.Closing();
            if (this._managers != null && this._managers.Count > 0)
            {
                for (var i = 0; i < this._managers.Count; i++)
                {
                    var manager = (CPLocalPopupManager)this._managers[i];
                    CPKeyboardEventManager.Manager(ContextId).UnregisterListenerLayer(manager.FocusManager);
                    manager.Closing();
                }

            }
        }
        /// <summary>
        /// The first call only sets the flag. Later calls give the manager a keyboard layer if it
        /// supports the keyboard, share this popup's close action and report it shown.
        /// </summary>
        void FinishedShowingPushedManager(CPPopupManagerBase manager)
        {
            if (this._animationFinished)
            {
                if (manager.SupportsKeyboard)
                {
                    manager.FocusManager = CPKeyboardEventManager.Manager(ContextId).RegisterNewListenerLayer();
                }
                manager.ClosePopupAction = this.ClosePopupAction;
                manager.FinishedShowing();
            }
            this._animationFinished = true;
        }

        void AnimatePushedManager(bool needsManualUpdate)
        {
            TriggerManualLayout(needsManualUpdate);
        }

        /// <summary>
        /// Forwards the topmost pushed manager's delegate; with nothing pushed it returns null.
        /// </summary>
        public override CPPopupCloseDelegate CloseDelegate
        {
            get
            {
                var topMost = GetTopMostManager();
                if (topMost != null  && topMost != this)
                {
                    return topMost.CloseDelegate;
                }

                return null;
            }
        }

        /// <summary>
        /// Same result as CurrentManager: the last pushed manager, or this one.
        /// </summary>
        protected CPLocalPopupManager GetTopMostManager()
        {
            if (_managers != null && _managers.Count > 0)
            {
                return (CPLocalPopupManager)_managers[_managers.Count - 1];
            }

            return this;
        }

        /// <summary>
        /// Does nothing when the stack is empty. The manager is removed first, so the size
        /// recompute inside the animation measures the new top. It is hidden and closed at once,
        /// while container Pop and CleanUp wait for the inner animation's completion in ActualPop.
        /// </summary>
        public void Pop()
        {
            if (_managers != null && _managers.Count > 0)
            {
                var manager = (CPLocalPopupManager)_managers[_managers.Count - 1];
                _managers.RemoveAt(_managers.Count - 1);
                CPKeyboardEventManager.Manager(this.ContextId).UnregisterListenerLayer(manager.FocusManager);
                // Set before the animation so the container knows the next animated change is a
                // pop.
                _containerView.PrepareToPop = true;
                double dur = this.CurrentTheme.AnimationDuration;

                manager.Hide();
                manager.IsShowing = false;
                manager.Closing();

                Popup.Animate(dur, new ExecutionBlock(() =>
                {
                    _containerView.Animate(dur, new ExecutionBlock(() =>
                    {
                        TriggerManualLayout(CheckUpdateSizes());

                    }), new ExecutionBoolBlock((bool x) =>
                        {
                            this.ActualPop(manager);
                        }));
                }), null);
            }
        }

        /// <summary>
        /// Recomputes sizes and returns true when they did not change. For example, 300x200 before
        /// and after gives true, so the container gets an explicit TriggerLayout.
        /// </summary>
        bool CheckUpdateSizes()
        {
            double oldW = _cw;
            double oldH = _ch;
            UpdateSizes();

            return (oldW == _cw && oldH == _ch);
        }

        /// <summary>
        /// Runs after the pop animation: removes the entry, cleans up the manager, then relays out
        /// for the remaining top manager.
        /// </summary>
        void ActualPop(CPPopupManagerBase manager)
        {
            _containerView.Pop();
            manager.CleanUp();
            TriggerManualLayout(CheckUpdateSizes());
        }


        /// <summary>
        /// Relays out with the root size saved by the last LayoutPopup or PrepareForAnimation, and
        /// forces a container layout first when requested.
        /// </summary>
        void TriggerManualLayout(bool manuallyUpdateContainer)
        {
            if (manuallyUpdateContainer)
            {
                _containerView.TriggerLayout();
            }

            Layout(Popup, Root, _previousWidth, _previousHeight, false, false);
        }


        /// <summary>
        /// Closes only when outside clicks may hide the popup, so Modal and TreatAsModal popups
        /// stay open.
        /// </summary>
        protected virtual void CaptureViewClicked()
        {
            if (this.AutoHideWhenClickingOutsideView)
            {
                this.ClosePopup(true);
            }
        }


        public double CurrentContentHeight { get { return this._lastContentHeight; } }
        public double CurrentContentWidth { get { return this._lastContentWidth; } }


        /// <summary>
        /// Turns measuring off around InvalidateBounds, so a Layout run within this call updates
        /// the recorded sizes and location without moving views. The flag is cleared afterwards.
        /// </summary>
        public void QuietlyInvalidateBounds()
        {
            this._ignoreMeasure = true;
            this.InvalidateBounds();
            this._ignoreMeasure = false;
        }

        protected void UpdateSizes()
        {
            CalculateSizesHelper();
        }

        /// <summary>
        /// Starts from the top manager's content size, widens to the header and footer, and adds
        /// their heights and the nav height. Example: content 200x150 with a header 220 wide and 44
        /// high gives 220x194.
        /// </summary>
        void CalculateSizesHelper()
        {
            CPLocalPopupManager manager = this.CurrentManager;
            manager.CalculateContentSize();
            _cw = manager.GetContentWidth();
            _ch = manager.GetContentHeight();
            if (_containerView.HasHeader)
            {
                var header = _containerView.CurrentHeader;
                header.CalculateSizeToFit();
                // Casting to int truncates fractional widths and heights.
                _cw = (int)Math.Max(_cw, header.GetCalculatedWidth());
                _headerHeight = (int)header.GetCalculatedHeight();
                _ch += _headerHeight;

            }

            if (_containerView.HasFooter)
            {
                var footer = _containerView.CurrentFooter;
                footer.CalculateSizeToFit();
                _cw = (int)Math.Max(_cw, footer.GetCalculatedWidth());
                _footerHeight = (int)footer.GetCalculatedHeight();
                _ch += _footerHeight;
            }

            _ch += _containerView.NavHeight;

            // sometimes we don't need to pay attention to these settings, if we're just showing tooltips
            if (manager.FitPopupToContentSize)
            {
                _ch = manager.GetContentHeight();
                _cw = manager.GetContentWidth();
            }

            // MinSize is applied even in fit-to-content mode.
            _cw = Math.Max(manager.MinSize, _cw);
            //adjust the width to the cw and cap the max
            if (!CanBeFullScreen && Root != null)
            {
                var insetTop = NativeUIUtility.Utility().ScreenTopInset;
                double insetBottom = 0;

                // if keyboard is up, take keyboard into consideration
                double height = NativeCPTextViewManager.ResolveCurrentOnScreenKeybordHeight(this.ContextId, false);
                if (!DisableEdgePadding)
                {
                    if (CurrentTheme.IsSmallScreen)
                    {
                        insetBottom = CurrentTheme.Padding40;
                    }
                    else
                    {
                        insetBottom = CurrentTheme.Padding10;
                    }
                }
                // Height left after the top inset, the on-screen keyboard and the bottom padding.
                // For example, root 800, inset 20, no keyboard and padding 10 gives 770.
                double vert = Root.CurrentHeight - (insetTop + height) - insetBottom;

                if (_ch > vert)
                {
                    _ch = vert;
                }

                // Width is capped at 95% of the root, or at the full root width when edge padding
                // is disabled; a 400-wide root caps at 380.
                double p = DisableEdgePadding ? 1 : .95;
                var horiz = (int)(Root.CurrentWidth * p);
                if (_cw > horiz)
                {
                    _cw = horiz;
                }
            }
        }



        protected virtual bool FitPopupToContentSize { get { return false; } }

        public bool DisableEdgePadding { get; set; }

        /// <summary>
        /// Lower bound for _cw, applied in CalculateSizesHelper.
        /// </summary>
        protected virtual double MinSize { get { return NativeUIUtility.Utility().Densify(180); } }
        protected virtual void CalculateContentSize() { }

        /// <summary>
        /// Used when Auto placement finds no side that fits.
        /// </summary>
        protected virtual CPPopupPosition FallbackPosition
        {
            get
            {
                return CPPopupPosition.Menu;
            }
        }

        /// <summary>
        /// Anything other than None overrides the chosen side in Layout and the shadow style in
        /// ApplyShadow.
        /// </summary>
        protected virtual CPPopupPosition ForcedPopupPosition { get { return CPPopupPosition.None; } }

        public bool HideArrow { get; set; }

        /// <summary>
        /// When true, EnsureSizes recomputes sizes on every root size change; otherwise only on the
        /// first.
        /// </summary>
        protected virtual bool IsDynamicSizing { get { return false; } }
        protected virtual bool CanBeFullScreen { get { return false; } }
        protected virtual double ArrowSize { get { return NativeUIUtility.Utility().Densify(20); } }

        /// <summary>
        /// -1 means no custom duration.
        /// </summary>
        public double CustomAnimationInDuration { get; set; }
        /// <summary>
        /// A custom duration wins, then the theme visualize duration for menus, then the base
        /// duration.
        /// </summary>
        public override double OverrideAnimationInDuration
        {
            get
            {
                if (CustomAnimationInDuration != -1)
                {
                    return CustomAnimationInDuration;
                }
                if (_preferedLocation == CPPopupPosition.Menu || this.ForcedPopupPosition == CPPopupPosition.Menu)
                {
                    return CurrentTheme.VisualizeAnimationDuration;
                }
                return base.OverrideAnimationInDuration;
            }
        }

        /// <summary>
        /// Unlike the in-duration, there is no custom value here: menus use the theme visualize
        /// duration, others the base.
        /// </summary>
        public override double OverrideAnimationOutDuration
        {
            get
            {
                if (_preferedLocation == CPPopupPosition.Menu || this.ForcedPopupPosition == CPPopupPosition.Menu)
                {
                    return CurrentTheme.VisualizeAnimationDuration;
                }
                return base.OverrideAnimationOutDuration;
            }
        }

        /// <summary>
        /// Distance the hidden start position is shifted toward the anchor.
        /// </summary>
        protected virtual double AddjustedOffsetForAnimation { get { return NativeUIUtility.Utility().Densify(20); } }
        /// <summary>
        /// Extra gap added only for Below placement, both shown and hidden.
        /// </summary>
        public double BelowLocationOffsetAdjustment { get; set; }
        /// <summary>
        /// When None, an anchor outside the frame closes the popup; any other value is used as the
        /// placement instead.
        /// </summary>
        public CPPopupPosition FallbackPositionWhenRelativeViewIsOutOfFrame { get; set; }
        /// <summary>
        /// Resolves the anchor point, closes or falls back when it is off screen, tests which sides
        /// fit, picks a placement and measures the views for it. hiddenLocation computes the
        /// off-screen or transparent animation state. isSecondaryPass retries with the mirrored or
        /// secondary side.
        /// </summary>
        protected virtual void Layout(CPPopupContainerView popup, CPViewBase root, double w, double h, bool hiddenLocation, bool isSecondaryPass)
        {
            _backgroundView.BackgroundColor = GetBackgroundColor().Color;
            var fullH = h;

            double topInset = NativeUIUtility.Utility().ScreenTopInset;
            // if keyboard is up, take keyboard into consideration
            double height = NativeCPTextViewManager.ResolveCurrentOnScreenKeybordHeight(this.ContextId, false);
            // h is reduced by the top inset and keyboard height, while fullH keeps the full height
            // for off-frame tests and the secondary pass.
            double totalInset = topInset + height;

            h -= totalInset;
            // keeping track of which point we are working with
            Point pt = _prevPoint;
            bool absolute = false;

            // positional information
            var preferred = _preferedLocation;

            // With no secondary location set, the side is mirrored: Above and Below swap, and Left
            // and Right swap. Other locations stay as they are.
            if (isSecondaryPass)
            {
                switch (this.PreferredSecondaryLocation)
                {
                    case CPPopupPosition.None:
                        switch (_preferedLocation)
                        {
                            case CPPopupPosition.Above:
                                preferred = CPPopupPosition.Below;
                                break;
                            case CPPopupPosition.Below:
                                preferred = CPPopupPosition.Above;
                                break;
                            case CPPopupPosition.Left:
                                preferred = CPPopupPosition.Right;
                                break;
                            case CPPopupPosition.Right:
                                preferred = CPPopupPosition.Left;
                                break;
                        }
                        break;
                    default:
                        preferred = this.PreferredSecondaryLocation;
                        break;
                }
            }


            // Only an attached, visible anchor is translated into root coordinates.
            if (_relView.GetParent() != null && _relView.IsHidden == false)
            {
                Point pt2 = isSecondaryPass && this.PreferredSecondaryLocation != CPPopupPosition.None ?
                        _relView.TranslatePoint(_secondaryAbsolutePoint, root) :
                        _relView.TranslatePoint(_absolutePoint, root);
                // A translated point of exactly (0,0) leaves pt at the previous point.
                if ((pt2.X != 0 || pt2.Y != 0) || absolute)
                {
                    pt = pt2;
                }
            }
            else if (absolute)
            {

                pt = _absolutePoint;
            }

            //Find out if we need to abort the popup when relative view is out of frame
            CPPopupPosition popupPostion = CPPopupPosition.None;
            // The anchor counts as out of frame when it lies wholly left of or above the origin,
            // or its origin lies past w or fullH. A 50-wide anchor at x = -60 ends at -10, so it
            // is out.
            if (pt.X + _relView.CurrentWidth < 0 || pt.Y + _relView.CurrentHeight < 0
                || pt.X > w || pt.Y > fullH)
            {
                if (this.FallbackPositionWhenRelativeViewIsOutOfFrame != CPPopupPosition.None)
                {
                    // if a fallback position is set then override the preferred location
                    popupPostion = this.FallbackPositionWhenRelativeViewIsOutOfFrame;
                }
                else
                {

                    // by default we are closing the popup
                    ClosePopup(false, true);
                    // Returns before _prevPoint is updated, so the last good point stays stored.
                    return;
                }

            }
            _prevPoint = pt;

            // With absolute positioning the anchor is treated as 1x1 at the point.
            var relW = _isAbsolutePositioned ? 1 : _relView.CurrentWidth;
            var relH = _isAbsolutePositioned ? 1 : _relView.CurrentHeight;

            var movingW = _cw;
            var movingH = _ch;

            var actualW = movingW;
            var actualH = movingH;

            double offsetForHidden = 0;

            // For the hidden state the moving size shrinks to 75%. Of these values only movingH
            // feeds a measurement, in the Menu branch.
            if (hiddenLocation)
            {
                offsetForHidden = AddjustedOffsetForAnimation;
                movingW = (int)(movingW * 0.75);
                movingH = (int)(movingH * 0.75);
            }

            float opacity = (float)(hiddenLocation ? 0 : 1);

            // arrowOffset is half the arrow size. offset is the vertical room a popup needs above
            // or below, and offsetW the horizontal room beside.
            var arrowSize = (int)ArrowSize;
            var arrowOffset = arrowSize / 2;

            var offset = arrowOffset + actualH;
            var offsetW = arrowOffset + actualW;


            var padding = CurrentTheme.IsSmallArea(w) ? CurrentTheme.Padding5 : CurrentTheme.Padding10;
            if (DisableEdgePadding)
                padding = 0;

            // Shrinks the width so it plus padding on both sides fits the root: w 400, width 390
            // and padding 10 give availW -10 and width 380.
            var availW = w - (actualW + (padding * 2));

            if (availW < 0)
            {
                actualW += availW;
            }
            _acw = actualW;
            _ach = actualH;


            double x = 0;
            double y = topInset;

            double height2 = 0;
            double width = 0;

            float arrowPosition = 0;


            // Below is checked against the reduced height h and Above against the top inset. For
            // example, pt.Y 500, relH 40, offset 210 and h 700 give 750, so Below does not fit.
            var canBelow = pt.Y + relH + offset < h;
            var canAbove = pt.Y - offset >= topInset;
            var canLeft = pt.X - offsetW >= 0;
            var canRight = pt.X + relW + offsetW < w;

            // Precedence: the out-of-frame fallback, then a forced position, then the fit checks
            // below.
            if (popupPostion != CPPopupPosition.None)
            {
                preferred = popupPostion;
            }
            else if (this.ForcedPopupPosition != CPPopupPosition.None)
            {
                preferred = this.ForcedPopupPosition;
            }

            else
            {

                // On the first pass a requested side that does not fit triggers a secondary pass.
                // fullH is passed because h has already had the insets removed.
                if (!isSecondaryPass)
                {
                    if (preferred == CPPopupPosition.Left && !canLeft ||
                        (preferred == CPPopupPosition.Right && !canRight) ||
                        (preferred == CPPopupPosition.Above && !canAbove) ||
                        (preferred == CPPopupPosition.Below && !canBelow))
                    {
                        Layout(popup, root, w, fullH, hiddenLocation, true);
                        return;
                    }
                }

                // A side that still does not fit becomes Auto.
                if (preferred == CPPopupPosition.Above && !canAbove ||
                    (preferred == CPPopupPosition.Below && !canBelow) ||
                    (preferred == CPPopupPosition.Left && !canLeft) ||
                    (preferred == CPPopupPosition.Right && !canRight))
                {
                    preferred = CPPopupPosition.Auto;
                }

                // Auto tries Below, Above, Left, then Right, and otherwise uses FallbackPosition.
                if (preferred == CPPopupPosition.Auto)
                {
                    if (canBelow)
                    {
                        preferred = CPPopupPosition.Below;
                    }
                    else if (canAbove)
                    {
                        preferred = CPPopupPosition.Above;
                    }
                    else if (canLeft)
                    {
                        preferred = CPPopupPosition.Left;
                    }
                    else if (canRight)
                    {
                        preferred = CPPopupPosition.Right;
                    }
                    else
                    {
                        preferred = this.FallbackPosition;
                    }
                }
            }


            // Recorded before HideArrow can clear preferred, so it holds the real placement.
            this._currentLocation = preferred;

            if (_containerView.HasHeader && preferred == CPPopupPosition.Below)
            {
                _backgroundView.BackgroundColor = GetBackgroundColor().Color;
            }

            if (_containerView.HasFooter && preferred == CPPopupPosition.Above)
            {
                _backgroundView.BackgroundColor = GetBackgroundColor().Color;
            }



            // and adjust the corner radius if were coming off as a menu
            if (_wasMenu && preferred != CPPopupPosition.Menu)
            {
                _clippingView.SetCornerRadius(ContainerCornerRadius);
                _shadowView.SetCornerRadius(CornerRadius);
                this.ApplyShadowForPosition(preferred, _shadowView);
                _wasMenu = false;
            }

            // The popup is centred on the anchor's horizontal centre, then clamped inside the
            // padding, and the arrow moves by the clamp amount. For example, anchor centre 30 and
            // width 200 give x -70; clamped to 10, the arrow moves from 100 to 20.
            if (preferred == CPPopupPosition.Below || preferred == CPPopupPosition.Above)
            {

                if (preferred == CPPopupPosition.Below)
                {
                    // Below starts at the anchor's bottom edge; the arrow height is added at
                    // offsetY.
                    y = (int)(pt.Y + relH) + this.BelowLocationOffsetAdjustment;
                }
                else
                {
                    // Above ends, arrow included, at the anchor's top edge.
                    y = (int)(pt.Y - offset);
                }

                x = (int)(pt.X + relW / 2) - actualW / 2;
                height2 = offset;
                width = actualW;

                arrowPosition = (float)(actualW / 2);
                if (x + actualW > w - padding)
                {
                    float temp = (float)((float)x);
                    x = w - actualW - padding;
                    arrowPosition += (float)(temp - x);
                }

                if (x < padding)
                {
                    float temp = (float)(x);
                    x = padding;

                    arrowPosition += (float)(temp - x);
                }

                // Trims the height so the bottom stays within fullH. For example, pt.Y 600, height
                // 300, relH 40 and arrowOffset 10 reach 950 against 800, so the height becomes
                // 150.
                if (preferred == CPPopupPosition.Below)
                {
                    double remainder = (double)(pt.Y + actualH + relH + arrowOffset + this.BelowLocationOffsetAdjustment);
                    if (remainder > fullH)
                    {
                        actualH -= ((remainder - fullH));
                    }
                }

                // The hidden state starts offsetForHidden closer to the anchor than the shown
                // state.
                if (hiddenLocation)
                {
                    if (preferred == CPPopupPosition.Below)
                    {
                        y = (pt.Y + relH + arrowOffset + this.BelowLocationOffsetAdjustment) - offsetForHidden;
                    }
                    else
                    {
                        y = (pt.Y - actualH - arrowOffset) + offsetForHidden;
                    }
                }


                // Without an arrow the strip has zero height, and location None tells the
                // background and offsetY not to reserve arrow room.
                if (HideArrow)
                {
                    arrowOffset = 0;
                    preferred = CPPopupPosition.None;
                }
                var offsetY = preferred == CPPopupPosition.Below ? y + arrowOffset : y;
                MeasureContainer(popup, hiddenLocation, x, offsetY, actualW, actualH, opacity);
                _backgroundView.IsHidden = false;
                _backgroundView.PopupLocation = preferred;
                // Arrow position and size are passed as fractions of the popup width.
                _backgroundView.ArrowPosition = arrowPosition / actualW;
                _backgroundView.ArrowSize = (arrowSize / actualW);
                if (!_ignoreMeasure)
                {
                    // The background is measured as the arrow strip: full popup width and
                    // arrowOffset high, at y for Below and below the content otherwise.
                    popup.MeasureView(_backgroundView, x, preferred == CPPopupPosition.Below ? y : y + actualH, width, arrowOffset, opacity);
                }

                _backgroundView.Render(false);
                return;
            }


            // Mirrors the vertical case. The popup is centred on the anchor's vertical centre,
            // clamped between padding plus top inset and h minus padding, and the arrow moves by
            // the clamp amount.
            if (preferred == CPPopupPosition.Left || preferred == CPPopupPosition.Right)
            {

                if (preferred == CPPopupPosition.Right)
                {
                    x = (int)(pt.X + relW);
                }
                else
                {
                    x = (int)(pt.X - offsetW);
                }

                y = (int)(pt.Y + relH / 2) - actualH / 2;

                arrowPosition = (float)(actualH / 2);
                if (y + actualH > h - padding)
                {
                    float temp = (float)(y);
                    // Max keeps a popup taller than the space from rising above padding plus the
                    // top inset.
                    y = System.Math.Max(h - actualH - padding, padding + topInset);
                    arrowPosition += (float)(temp - y);
                }
                else if (y < padding)
                {
                    float temp = (float)(y);
                    y = padding + topInset;
                    arrowPosition += (float)(temp - y);
                }
                height2 = actualH;
                width = offsetW;

                if (hiddenLocation)
                {
                    if (preferred == CPPopupPosition.Right)
                    {
                        x = (pt.X + relW + arrowOffset) - offsetForHidden;
                    }
                    else
                    {
                        x = (pt.X - actualW - arrowOffset) + offsetForHidden;
                    }
                }

                var offsetX = preferred == CPPopupPosition.Right ? x + arrowOffset : x;
                MeasureContainer(popup, hiddenLocation, offsetX, y, actualW, actualH, opacity);
                _backgroundView.IsHidden = false;
                _backgroundView.PopupLocation = preferred;
                _backgroundView.ArrowPosition = arrowPosition / actualH;
                _backgroundView.ArrowSize = (arrowSize / actualH);

                // The arrow strip sits at x for Right, before the content at x + arrowOffset, and
                // just past the content for Left.
                var actualX = preferred == CPPopupPosition.Right ? x : x + actualW;
                if (!_ignoreMeasure)
                {
                    popup.MeasureView(_backgroundView, actualX, y, arrowOffset, height2, opacity);
                }

                _backgroundView.Render(false);
                return;
            }

            // Bottom sheet across the full width; no arrow strip is shown.
            if (preferred == CPPopupPosition.Menu)
            {
                _backgroundView.IsHidden = true;
                _backgroundView.PopupLocation = preferred;
                _backgroundView.Render(false);
                var minTop = Math.Max(topInset, this.CurrentTheme.Padding15);

                // The sheet's bottom meets the bottom of the area left above the keyboard. For
                // example, fullH 800, inset 20 and no keyboard give h 780, so height 300 gives top
                // 500.
                var top = h + topInset - movingH;

                // A sheet taller than the space is shortened so its top stays at minTop: height
                // 790 gives top 10, so it becomes 780 high at top 20.
                if (top < minTop)
                {
                    var adjust = minTop - top;
                    movingH -= adjust;
                    top = h + topInset - movingH;
                }

                // The hidden state starts below the full height.
                if (hiddenLocation) top = fullH;

                // set the corner radius
                var cr = this.CurrentTheme.ModalCornerRadius;
                // The modal radius and menu shadow are applied on first entering Menu placement,
                // or when the radius has since changed.
                if (_wasMenu == false || _clippingView.GetCornerRadius() != cr)
                {
                    _clippingView.SetCornerRadius(cr);
                    _shadowView.SetCornerRadius(cr);
                    this.ApplyShadowForPosition(preferred, _shadowView);
                    _wasMenu = true;
                }
                MeasureContainer(popup, hiddenLocation, 0, top, w, movingH, 1f);
                return;
            }


            // On small screens it is centred horizontally below the top inset, and its hidden
            // state sits above the top. Otherwise it is right-aligned below the nav bar, and its
            // hidden state starts at x = w.
            if (preferred == CPPopupPosition.Notification)
            {
                _backgroundView.PopupLocation = preferred;
                _backgroundView.Render(false);
                double navHeight = 0;
                double sideX = 0;
                double screenTop = NativeUIUtility.Utility().ScreenTopInset;
                //support for iPhone devices
                if (CurrentTheme.IsSmallScreen)
                {
                    //iPhone
                    navHeight = hiddenLocation ? 0 - actualH - CurrentTheme.Padding5 - screenTop : CurrentTheme.Padding5 + screenTop;
                    sideX = (w - actualW) / 2;
                }
                else
                {
                    // iPad
                    navHeight = screenTop + CurrentTheme.NavBarHeight + CurrentTheme.Padding3;
                    sideX = hiddenLocation ? w : w - actualW - CurrentTheme.OuterIslandPadding;
                }
                MeasureContainer(popup, hiddenLocation, sideX, navHeight, actualW, actualH, opacity);
                return;
            }

            // Left-aligned at Padding20 and Padding20 above the bottom of h; the hidden state
            // starts at h.
            if (preferred == CPPopupPosition.Toast)
            {
                _backgroundView.PopupLocation = preferred;
                _backgroundView.Render(false);

                double toastPadding = CurrentTheme.Padding20;
                double toastTop = hiddenLocation ? h : h - actualH - toastPadding;
                double toastX = (toastPadding);

                MeasureContainer(popup, hiddenLocation, toastX, toastTop, actualW, actualH, opacity);
                return;
            }

            // Centred in the full area, with the hidden state shifted down by offsetForHidden.
            // Clamped sizes only decide the corner radius, and the container uses the unclamped
            // size.
            if (preferred == CPPopupPosition.Modal)
            {
                _backgroundView.PopupLocation = preferred;
                _backgroundView.Render(false);
                // get the height.
                movingH = System.Math.Min(fullH, actualH);
                movingW = System.Math.Min(w, actualW);

                var minY = (fullH / 2f - actualH / 2f) + offsetForHidden;
                var minX = (w / 2f - actualW / 2f);

                // egde to edge
                if (movingH == fullH && movingW == w)
                {
                    _clippingView.SetCornerRadius(0);
                }
                else
                {
                    _clippingView.SetCornerRadius(CurrentTheme.ModalCornerRadius);
                }

                MeasureContainer(popup, hiddenLocation, minX, minY, actualW, actualH, opacity);
                return;
            }
        }


        /// <summary>
        /// Recomputes sizes and relays out only while the popup is showing.
        /// </summary>
        public override void InvalidateBounds()
        {
            if (this.IsShowing)
            {
                UpdateSizes();
                TriggerLayout(false);
            }
        }

        /// <summary>
        /// Stops any running popup animation, then recomputes and relays out inside nested popup
        /// and container animations.
        /// </summary>
        public void AnimateInvalidateBounds()
        {
            this.Popup.EnsurePreviousAnimationStopped();
            Popup.Animate(this.CurrentTheme.VisualizeAnimationDuration, new ExecutionBlock(() =>
            {
                _containerView.Animate(this.CurrentTheme.VisualizeAnimationDuration, new ExecutionBlock(() =>
                {
                    this.InvalidateBounds();
                }), null);
            }), null);
        }

        /// <summary>
        /// Records the size even when measuring is skipped. When shown, the container is first
        /// placed at 1x1 at (x, y), then sized to w x h at the clipping view's origin.
        /// </summary>
        protected virtual void MeasureContainer(CPPopupContainerView popup, bool hiddenLocation, double x, double y, double w, double h, double opacity)
        {
            _lastContentHeight = h;
            _lastContentWidth = w;
            if (!_ignoreMeasure)
            {
                var contentOpacity = opacity;
                if (contentOpacity == 1)
                {
                    // ContentOpacity replaces opacity only when fully visible. The clipping and
                    // shadow views use it, while the container keeps the plain opacity.
                    contentOpacity = ContentOpacity;
                }

                if (!hiddenLocation)
                {
                    _clippingView.MeasureView(_containerView, x, y, 1, 1, opacity);
                }

                var extra = 0.0;
                // When the popup reaches the container's bottom, the clipping view extends past it
                // by its corner radius.
                if (y + h >= (int)ContainerHeight)
                {
                    extra = _clippingView.GetCornerRadius();
                }


                EnsureContainerSizesAreUpdated(w, h);
                popup.MeasureView(_clippingView, x, y, w, h + extra, contentOpacity);
                _clippingView.MeasureView(_containerView, 0, 0, w, h, opacity);
                popup.MeasureView(_shadowView, x, y, w, h, contentOpacity);
            }
        }

        protected void EnsureContainerSizesAreUpdated(double w, double h)
        {
            _containerView.UpdateCurrentSizes(w, h, _headerHeight, _footerHeight);
        }

        /// <summary>
        /// Changes the requested location and anchor points, then relays out, animated when the
        /// popup supports it.
        /// </summary>
        public void MovePopup(double x, double y, double x2, double y2, CPPopupPosition position)
        {
            this._preferedLocation = position;
            SetCoordinates(x, y, x2, y2);
            TriggerLayout(this.SupportsAnimating);
        }

        /// <summary>
        /// Root and sizes must be ensured before the base layout and Layout, and the snapshot is
        /// updated last against the new positions.
        /// </summary>
        public override void LayoutPopup(CPPopupContainerView popup, CPViewBase root, double w, double h)
        {
            this.EnsureRoot(popup, root, w, h);
            this.EnsureSizes(w, h);

            base.LayoutPopup(popup, root, w, h);
            Layout(popup, root, w, h, false, false);
            UpdateCapture(popup);
        }

        /// <summary>
        /// Only a changed root size counts. Unless IsDynamicSizing is true, sizes are computed only
        /// the first time: after a later change from 800x600 to 600x800, only the stored size
        /// updates.
        /// </summary>
        private void EnsureSizes(double w, double h)
        {
            if (w != _previousWidth || h != _previousHeight)
            {
                _previousWidth = w;
                _previousHeight = h;

                if (this.IsDynamicSizing || !_hasFirstMeasureOccurred)
                {
                    _hasFirstMeasureOccurred = true;
                    UpdateSizes();
                }
            }
        }

        /// <summary>
        /// Lays out in the hidden state against the popup's parent, giving the starting frame for
        /// the show animation.
        /// </summary>
        public override void PrepareForAnimation(CPPopupContainerView popup, CPViewBase root, double w, double h)
        {
            this.EnsureRoot(popup, root, w, h);
            this.EnsureSizes(w, h);

            base.PrepareForAnimation(popup, root, w, h);
            Layout(popup, popup.GetParent(), w, h, true, false);
            UpdateCapture(popup);
        }

        /// <summary>
        /// Called by the dirty listener; re-captures whatever the size, then repositions the
        /// snapshot when a popup exists.
        /// </summary>
        private void ForceCaptureImageUpdate()
        {
            if (this._captureView != null && this._imageView != null)
            {
                this._imageView.SetImage(this._captureView.CaptureImage());
                if (this.Popup != null)
                {
                    UpdateCapture(this.Popup);
                }
            }
        }


        /// <summary>
        /// Re-captures only when the capture view's size changed and is non-zero. The snapshot and
        /// click catcher are placed where the capture view sits in popup coordinates.
        /// </summary>
        private void UpdateCapture(CPPopupContainerView popup)
        {
            if (_captureView != null)
            {
                if (ManuallyHandleCaptureView)
                {
                    LayoutCaptureView(popup);
                    return;
                }
                if (_imageView != null && _captureView.GetParent() != null)
                {
                    double w = _captureView.CurrentWidth;
                    double h = _captureView.CurrentHeight;
                    if (_prevW != w || _prevH != h)
                    {
                        // A zero size leaves the previous size unchanged, so the next non-zero
                        // size is captured.
                        if (w > 0 && h > 0)
                        {
                            _prevW = w;
                            _prevH = h;
                            this._imageView.SetImage(_captureView.CaptureImage());
                        }
                    }

                    Point r = _captureView.TranslatePoint(new Point(0, 0), popup);
                    popup.MeasureView(_imageView, r.X, r.Y, w, h, 1f);
                    popup.MeasureView(_imageClickHandler, r.X, r.Y, w, h, 1f);
                }
            }
        }

        protected virtual void LayoutCaptureView(CPPopupContainerView popup)
        {

        }

        /// <summary>
        /// Hides the snapshot and runs the dismiss block each time it is called.
        /// </summary>
        public override void Hide()
        {
            if (this._imageView != null)
            {
                _imageView.IsHidden = true;
            }
            if (_dimissedBlock != null)
            {
                _dimissedBlock();
            }
        }

        /// <summary>
        /// Adds the Close key combo, which closes the popup the same way an outside click does.
        /// </summary>
        public override CPList GetSupportedKeyCommands()
        {
            CPList list = base.GetSupportedKeyCommands();
            list.Add(new CPKeyCommand(CPKeyCombo.Close, new CPKeyboardCommandBlock((CPKeyCombo k) =>
            {
                ClosePopup(true);
            })));
            return list;
        }

        /// <summary>
        /// Removes the dirty listener and clears its id so later calls skip the removal, then
        /// cleans up every pushed manager; the stack itself is not cleared.
        /// </summary>
        public override void CleanUp()
        {
            base.CleanUp();
            if (_captureView != null && _captureViewRegId != null)
            {
                _captureView.RemoveDirtyListener(_captureViewRegId);
                _captureViewRegId = null;
            }
            if (_managers != null && _managers.Count > 0)
            {
                for (var i = 0; i < _managers.Count; ++i)
                {
                    ((CPPopupManagerBase)_managers[i]).CleanUp();
                }
            }

        }
        /// <summary>
        /// Runs in Show before the container is attached.
        /// </summary>
        protected virtual void InitializeContainerView(CPPopupContentContainerView container)
        {

        }

        /// <summary>
        /// None makes the secondary pass mirror the requested side.
        /// </summary>
        protected virtual CPPopupPosition PreferredSecondaryLocation { get { return CPPopupPosition.None; } }

        /// <summary>
        /// Id of the capture view's dirty listener; null once CleanUp has removed it.
        /// </summary>
        string _captureViewRegId;

        /// <summary>
        /// Forwarded to the content container; reads as empty and ignores writes when there is no
        /// container.
        /// </summary>
        public override string AccessibilityName
        {
            get
            {
                if (this._containerView != null)
                {
                    return this._containerView.AccessibilityName;
                }
                return "";
            }
            set
            {
                if (this._containerView != null)
                {
                    this._containerView.AccessibilityName = value;
                }
            }
        }
    }
}
