/*
 * Hosts an arbitrary content view inside a local popup and lets that view steer the popup. Size
 * comes from the explicit width and height, or from the view's own calculated size when either is
 * -1, and the view is told the final container size. Delegates, fallback and forced positions,
 * dynamic sizing and full-screen support come from the content view when it implements the
 * matching interface, while the view and close delegates defer to any other top-most manager. The
 * content view is registered for keyboard focus and is unloaded at cleanup unless
 * DontUnloadContentView is set.
 */
namespace Infragistics
{
    public class CPContentPopupManager : CPLocalPopupManager
    {
        CPViewBase _contentView;
        double _contentWidth;
        double _contentHeight;

        /// <summary>
        /// When true, GetSupportedKeyCommands returns an empty list; subclasses that override it
        /// without calling base, such as CPBubblePopupManager, ignore this flag.
        /// </summary>
        public bool DisableKeyboardCommands;

        bool _acceptsInput;
        bool _hasBackground;
        bool _fitPopupToContentSize;

        /// <summary>
        /// Always draws the background and leaves fit-to-content off; -1 for contentWidth or
        /// contentHeight means the content view supplies that dimension.
        /// </summary>
        public CPContentPopupManager(CPViewBase relativeView, CPViewBase captureView, CPViewBase contentView, double contentWidth, double contentHeight, ExecutionBlock dismiss, CPPopupPosition preferedLocation, bool supportsBackgroundView, string title, bool acceptsInput)
            : base(relativeView, captureView, false, dismiss, preferedLocation, supportsBackgroundView, title)
        {
            _acceptsInput = acceptsInput;
            _contentView = contentView;
            _contentWidth = contentWidth;
            _contentHeight = contentHeight;

            _hasBackground = true;

        }

        /// <summary>
        /// The only constructor that sets fit-to-content and can turn the background off; with
        /// hasBackground false the background color is clear and no shadow background is reported.
        /// </summary>
        public CPContentPopupManager(CPViewBase relativeView, CPViewBase captureView, CPViewBase contentView, double contentWidth, double contentHeight, bool fitContentToSize, ExecutionBlock dismiss, CPPopupPosition preferedLocation, bool supportsBackgroundView, string title, bool acceptsInput, bool hasBackground)
            : base(relativeView, captureView, false, dismiss, preferedLocation, supportsBackgroundView, title)
        {
            _acceptsInput = acceptsInput;
            _contentView = contentView;
            _contentWidth = contentWidth;
            _contentHeight = contentHeight;
            _hasBackground = hasBackground;
            _fitPopupToContentSize = fitContentToSize;

        }

        /// <summary>
        /// Passes a header, a footer and an x/y offset to the base placement; the background stays
        /// on and fit-to-content stays off.
        /// </summary>
        public CPContentPopupManager(CPViewBase relativeView, CPViewBase captureView, CPViewBase contentView, double contentWidth, double contentHeight, ExecutionBlock dismiss, CPPopupPosition preferedLocation, CPPopupHeader header, double x, double y, CPPopupFooter footer, bool supportsBackgroundView, string title, bool acceptsInput)
            : base(relativeView, captureView, false, dismiss, preferedLocation, supportsBackgroundView, header, x, y, footer)
        {
            _acceptsInput = acceptsInput;
            _contentView = contentView;
            _contentWidth = contentWidth;
            _contentHeight = contentHeight;
            _hasBackground = true;

        }

        /// <summary>
        /// Set this when the content view must stay loaded after this popup is cleaned up.
        /// </summary>
        public bool DontUnloadContentView { get; set; }

        protected override CPThemeColor GetBackgroundColor()
        {
            if(_hasBackground)
            {
                return base.GetBackgroundColor();
            }
            else
            {
                return CPTheme.ClearColor();
            }
        }

        public override bool HasShadowBackground
        {
            get
            {
                return _hasBackground; 
            }
        }

        public override bool AcceptsInput
        {
            get
            {
                return _acceptsInput;
            }
        }

        public CPViewBase ContentView
        {
            get
            {
                return _contentView;
            }
        }

        protected override bool FitPopupToContentSize
        {
            get
            {
                return _fitPopupToContentSize;
            }
        }

        /// <summary>
        /// If another manager is top-most, its delegate is returned so popup events reach the popup
        /// in front; otherwise the content view serves as delegate when it implements
        /// CPPopupViewDelegate.
        /// </summary>
        public override CPPopupViewDelegate ViewDelegate
        {
            get
            {
                CPLocalPopupManager topManager = GetTopMostManager();

                if(topManager != null && topManager != this)
                {
                    return topManager.ViewDelegate;
                }

                if(_contentView is CPPopupViewDelegate)
                {
                    return (CPPopupViewDelegate)_contentView;
                }
                else
                {
                    return base.ViewDelegate;
                }
            }
        }

        /// <summary>
        /// Uses the same resolution order as ViewDelegate: the top-most manager, then the content
        /// view, then the base.
        /// </summary>
        public override CPPopupCloseDelegate CloseDelegate
        {
            get
            {
                CPLocalPopupManager topManager = GetTopMostManager();

                if (topManager != null && topManager != this)
                {
                    return topManager.CloseDelegate;
                }

                if (_contentView is CPPopupCloseDelegate)
                {
                    return (CPPopupCloseDelegate)_contentView;
                }
                else
                {
                    return base.CloseDelegate;
                }
            }
        }

        protected override CPViewBase ResolveContentView(CPPopupContainerView popup)
        {
            return _contentView;
        }

        /// <summary>
        /// Translates the capture view's origin into the popup's coordinates; Popup must be a
        /// UIElement or the cast throws.
        /// </summary>
        public global::System.Windows.Point ResolveRelativePoint()
        {
            return CaptureView.TranslatePoint(new global::System.Windows.Point(0, 0), (global::System.Windows.UIElement)Popup);
        }

        /// <summary>
        /// The base fills ContainerWidth and ContainerHeight first. A view implementing both
        /// delegate interfaces receives only ContentPopupSizeProvided, because the first check
        /// wins.
        /// </summary>
        protected override void CalculateContentSize()
        {
            base.CalculateContentSize();

            if (_contentView is CPContentPopupViewDelegate)
            {
                ((CPContentPopupViewDelegate)_contentView).ContentPopupSizeProvided(ContainerWidth, ContainerHeight);
            }
            else if(_contentView is CPContentPopupDynamicSizingViewDelegate)
            {
                ((CPContentPopupDynamicSizingViewDelegate)_contentView).ContentPopupContainerSizeChanged(ContainerWidth, ContainerHeight);
            }
        }

        protected override bool IsDynamicSizing
        {
            get
            {
                return _contentView is CPContentPopupDynamicSizingViewDelegate;
            } 
        }

        /// <summary>
        /// Only a dynamic-sizing content view can change this; any other view falls back to the
        /// base answer.
        /// </summary>
        protected override bool CanBeFullScreen
        {
            get
            {
                if(_contentView is CPContentPopupDynamicSizingViewDelegate)
                {
                    return ((CPContentPopupDynamicSizingViewDelegate)_contentView).CanContentPopupBeFullScreen();
                }

                return base.CanBeFullScreen;
            }
        }

        /// <summary>
        /// -1 means the content view is asked. CPBubblePopupManager passes -1, so the bubble's
        /// preferred width, or its title width plus padding when preferredWidth is -1, decides the
        /// popup width.
        /// </summary>
        protected override double GetContentWidth()
        {
            if(_contentWidth == -1)
            {
                return _contentView.GetCalculatedWidth();
            }
            return _contentWidth;
        }

        /// <summary>
        /// Follows the same -1 rule as width; the bubble's calculated height sums its padding,
        /// title, message and a button row.
        /// </summary>
        protected override double GetContentHeight()
        {
            if(_contentHeight == -1)
            {
                return _contentView.GetCalculatedHeight();
            }
            return _contentHeight;
        }

        /// <summary>
        /// The base is notified before the content view lays itself out again.
        /// </summary>
        public override void TriggerContentSizeChanged()
        {
            base.TriggerContentSizeChanged();

            if(_contentView != null)
            {
                _contentView.TriggerSizeChanged();
            }
        }

        protected override CPPopupPosition FallbackPosition
        {
            get
            {
                if(_contentView is CPContentPopupViewDelegate)
                {
                    return ((CPContentPopupViewDelegate)_contentView).ResolvefallbackPopupPosition();
                }

                return base.FallbackPosition;
            }
        }

        protected override CPPopupPosition ForcedPopupPosition
        {
            get
            {
                if(_contentView is CPContentPopupDynamicSizingViewDelegate)
                {
                    return ((CPContentPopupDynamicSizingViewDelegate)_contentView).ForcedPopupPosition;
                }

                return base.ForcedPopupPosition;
            }
        }

        /// <summary>
        /// The content view is wrapped in a weak reference and added to FocusElements, and the list
        /// is registered under this popup's section before the view is made the active element.
        /// </summary>
        public override void FocusManagerRegistered()
        {
            base.FocusManagerRegistered();

            if(_contentView != null)
            {
                FocusElements.Add(new FocusableElement(new CPWeakObject(_contentView)));
                CPKeyboardEventManager.Manager(ContextId).GetCurrentFocusManager().RegisterFocusableElements(FocusElements, PopupSectionId);
                CPKeyboardEventManager.Manager(ContextId).GetCurrentFocusManager().SetCurrentActiveElement(_contentView, false);
            }
        }

        public override CPList GetSupportedKeyCommands()
        {
            if(!DisableKeyboardCommands)
            {
                return base.GetSupportedKeyCommands();
            }

            return new CPList();
            
        }

        /// <summary>
        /// Unloads the content view after base cleanup unless DontUnloadContentView is set; a view
        /// shared across popups needs that flag or it is unloaded here.
        /// </summary>
        public override void CleanUp()
        {
            base.CleanUp();

            if(_contentView != null && !DontUnloadContentView)
            {
                if(_contentView != null)
                {
                    _contentView.Unload();
                }
            }
        }


    }
}
