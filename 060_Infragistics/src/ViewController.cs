/*
 * A view controller that creates its root view on first access, ties its lifecycle callbacks to
 * that view's size, and presents or dismisses one modal child controller at a time. Reading View
 * calls LoadView, falls back to a plain CPViewBase and registers a size listener. The first size
 * with non-zero width and height fires ViewDidLoad, and every reported size calls LayoutSubviews.
 * PresentViewController adds the child's view inside this view or on the root parent, keeps it
 * laid out through a size listener on that parent and can slide it in from below.
 * DismissViewController reverses this, and both fire the appear and disappear callbacks.
 */
using System.Windows;
using System.Windows.Controls;

namespace Infragistics
{
    public class ViewController
    {
        /// <summary>
        /// The controller currently presented. While it is non-null, further presentations are
        /// ignored.
        /// </summary>
        ViewController _presentedViewController;
        /// <summary>
        /// Tinted full-size view placed behind form-sheet presentations. It is created together
        /// with the size block on the first presentation.
        /// </summary>
        CPInteractionView _presentedFormInterceptView;
        /// <summary>
        /// Created once and reused, so the same instance registered on the parent can be
        /// unregistered in RemovePresentedView.
        /// </summary>
        SizeChangeBlock _presentedVCSizeChangedBlock;

        protected bool HasFocusManagerRegistered;

        bool _viewLoaded;
        bool _viewCreated;
        bool _isUnloaded;

        protected bool Unloaded
        {
            get { return _isUnloaded; }
        }

        CPViewBase _titleView;

        string _title;

        CPViewBase _view;

		bool _isInit = false;

		CPList _rightBarButtonItems;
		CPList _leftBarButtonItems;

		string _contextId;

		bool _hideBackButton;

		protected void SetStatusBarStyleAsLight(bool light)
		{
		}

        public ViewController(string contextId)
        {
            _contextId = contextId;
			// Setup is virtual and runs from the constructor, before a subclass's constructor
			// body. An override that skips base.Setup leaves RightNavBarItems and LeftNavBarItems
			// null.
			InternalSetup();
        }

		public string ContextId
		{
			get { return _contextId; }
		}

        public CPTheme CurrentTheme
        {
            get
            {
                return ThemeManager.Theme(_contextId);
            }
        }

		void InternalSetup()
		{
			if (!_isInit)
			{
				_isInit = true;

				// Full screen is set before Setup runs, so Setup can choose another style.
				ModalPresentationStyle = ViewControllerModalPresentationStyle.FullScreen;
				Setup();
			}
		}

		public bool HidesBackButton
		{
			get
			{
				return _hideBackButton;
			}

			set
			{
				_hideBackButton = value;
				NotifyNavBarOfChange();
			}
		}

		public virtual void Setup()
		{
			_rightBarButtonItems = new CPList();
			_leftBarButtonItems = new CPList();
		}

		public CPList RightNavBarItems
		{
			get
			{
				return _rightBarButtonItems;
			}
		}

		public CPList LeftNavBarItems
		{
			get
			{
				return _leftBarButtonItems;
			}
		}

        public CPViewBase View
        {
            get
            {
                EnsureViewCreated();

                return _view;
            }

            set
            {
                _view = value;
            }
        }

		public CPViewBase TitleView
		{
			get
			{
				return _titleView;
			}

			set
			{
				_titleView = value;
                NotifyNavBarOfChange();
            }
		}

        /// <summary>
        /// LoadView may assign View, and if it leaves it null a plain CPViewBase is used. The size
        /// listener is registered only here, so assigning View after this has run does not attach
        /// it to the new view.
        /// </summary>
        protected void EnsureViewCreated()
        {
            if (!_viewCreated)
            {
                LoadView();

                if (_view == null)
                {
                    _view = new CPViewBase(ContextId);
                }

                _view.IsCaptureView = true;

                _view.RegisterSizeChangedListener(new SizeChangeBlock((w, h) =>
                {
                    RootViewSizeChanged(w, h);
                }));

                _viewCreated = true;
            }
        }

        void RootViewSizeChanged(double w, double h)
        {
            // ViewDidLoad waits for the first non-zero size report, so it runs once the view has a
            // real size, and layout follows in the same call.
            EnsureViewLoaded();
            LayoutTriggered(w, h);
        }

        protected virtual void LayoutTriggered(double w, double h)
        {
            EnsureViewCreated();
            LayoutSubviews(w, h);
        }

		public virtual void LayoutSubviews(double w, double h)
		{
		}

        public virtual void TriggerLayout()
        {
            // Does nothing until the view has a positive width and height.
            if (View.CurrentWidth > 0 && View.CurrentHeight > 0)
            {
                LayoutSubviews(View.CurrentWidth, View.CurrentHeight);
            }
        }

        protected void EnsureViewLoaded()
        {
            // Fires ViewDidLoad once, only after the view exists and has a non-zero width and
            // height.
            if (!_viewLoaded && _view != null && _view.CurrentWidth != 0 && _view.CurrentHeight != 0)
            {                
                _viewLoaded = true;
                ViewDidLoad();
            }
        }

        protected bool ViewHasLoaded()
        {
            return _viewLoaded;
        }

        public virtual void LoadView()
        {
            this.View = new CPViewBase(ContextId);
        }	

		public CPNavigationViewController NavigationController
		{
			get;

			set;
		}

        public ViewControllerModalPresentationStyle ModalPresentationStyle
        {
            get;

			set;	
        }

		public virtual string Title
		{
			get
			{
				return _title;
			}

			set
			{
				_title = value;
                NotifyNavBarOfChange();
			}
		}        
        
		protected virtual void NotifyNavBarOfChange()
		{
		}

		public ViewController PresentingViewController
		{
			get;

			set;
		}

		public virtual void ViewWillAppear(bool animated)
		{
		}

		public virtual void ViewDidAppear(bool animated)
		{
		}

		public virtual void ViewWillDisappear(bool animated)
		{
		}

		public virtual void ViewDidDisappear(bool animated)
		{

		}

		public virtual void ViewDidLoad()
		{
		}		

        public ViewController PresentedViewController
        {
            get
            {
                return _presentedViewController;
            }
        }

        /// <summary>
        /// Current-context styles add the child's view to this controller's view. Full-screen and
        /// form-sheet styles add it to the root parent of this view, with the tinted intercept view
        /// added first for form sheets so it lies underneath.
        /// </summary>
        public void PresentViewController(ViewController vc, bool animated, ExecutionBlock completion)
        {
            if (_presentedViewController == null)
            {
                if (_presentedVCSizeChangedBlock == null)
                {
                    _presentedVCSizeChangedBlock = new SizeChangeBlock((w, h) =>
                    {
                        LayoutPresentedView();
                    });

                    _presentedFormInterceptView = new CPInteractionView(ContextId);
                    _presentedFormInterceptView.SetBackgroundColor(ColorUtility.ConvertToNative(ColorUtility.CreateColor(120, 0, 0, 0)));
                }

                ViewWillDisappear(animated);
                vc.PresentingViewController = this;
                _presentedViewController = vc;

                if (vc.ModalPresentationStyle == ViewControllerModalPresentationStyle.CurrentContext || vc.ModalPresentationStyle == ViewControllerModalPresentationStyle.OverCurrentContext)
                {
                    View.AddSubview(vc.View);
                    vc.View.BringToFront();
                }
                else if (vc.ModalPresentationStyle == ViewControllerModalPresentationStyle.FullScreen || vc.ModalPresentationStyle == ViewControllerModalPresentationStyle.FormSheet)
                {
                    var rootView = NativeUIUtility.Utility().GetRootParent(View);


                    if (vc.ModalPresentationStyle == ViewControllerModalPresentationStyle.FormSheet)
                    {
                        rootView.AddSubview(_presentedFormInterceptView);
                    }

                    rootView.AddSubview(vc.View);
                    vc.View.BringToFront();
                }

                // The listener goes on whichever parent received the view, so later resizes of
                // that parent rerun LayoutPresentedView.
                var vcParent = (CPViewBase)vc.View.GetParent();
                vcParent.RegisterSizeChangedListener(_presentedVCSizeChangedBlock);

                vc.ViewWillAppear(animated);

                // When animated, PreparePresentedView first places the view just below the
                // parent's visible area, and the Animate block moves it to its final frame. The
                // completion and the appear and disappear callbacks wait until the animation
                // finishes.
                if (animated)
                {
                    PreparePresentedView();
                    vcParent.Animate(CurrentTheme.AnimationDuration,
                                     new ExecutionBlock(() =>
                    {
                        LayoutPresentedView();
                    }), new ExecutionBoolBlock((finished) =>
                    {
                        if (completion != null)
                        {
                            completion();
                        }

                        ViewDidDisappear(true);
                        vc.ViewDidAppear(true);
                    }));
                }
                else
                {
                    LayoutPresentedView();

                    if (completion != null)
                    {
                        completion();
                    }

                    ViewDidDisappear(false);
                    vc.ViewDidAppear(false);
                }
            }
        }

        /// <summary>
        /// Current-context and full-screen styles fill the parent. A form sheet uses the densified
        /// 540 by 620 size, capped to the parent, or the whole parent on a phone, centered and cut
        /// to whole numbers. Example: with a 1000 by 800 parent and Densify leaving values
        /// unchanged, x = (int)(500 - 270) = 230 and y = (int)(400 - 310) = 90.
        /// </summary>
        void LayoutPresentedView()
        {
            CPViewBase vcParent = (CPViewBase)_presentedViewController.View.GetParent();
            double parentW = vcParent.CurrentWidth;
            double parentH = vcParent.CurrentHeight;

            if (_presentedViewController.ModalPresentationStyle == ViewControllerModalPresentationStyle.CurrentContext
                || _presentedViewController.ModalPresentationStyle == ViewControllerModalPresentationStyle.OverCurrentContext
                || _presentedViewController.ModalPresentationStyle == ViewControllerModalPresentationStyle.FullScreen)
            {
                vcParent.MeasureView(_presentedViewController.View, 0, 0, parentW, parentH);
            }
            else if (_presentedViewController.ModalPresentationStyle == ViewControllerModalPresentationStyle.FormSheet)
            {
                double w = NativeUIUtility.Utility().Densify(540);
                double h = NativeUIUtility.Utility().Densify(620);

                if (NativeUIUtility.Utility().IsPhone())
                {
                    w = parentW;
                    h = parentH;
                }
                else
                {
                    if (parentW < w)
                        w = parentW;

                    if (parentH < h)
                        h = parentH;
                }

                double x = (int)(parentW / 2 - w / 2);
                double y = (int)(parentH / 2 - h / 2);

                vcParent.MeasureView(_presentedViewController.View, x, y, w, h);
                vcParent.MeasureView(_presentedFormInterceptView, 0, 0, parentW, parentH, 1);
            }
        }

        /// <summary>
        /// Uses the same widths and heights as LayoutPresentedView but puts y at the parent's
        /// height. Animating between the two frames slides the view up on present and down on
        /// dismiss.
        /// </summary>
        void PreparePresentedView()
        {
            CPViewBase vcParent = (CPViewBase)_presentedViewController.View.GetParent();
            double parentW = vcParent.CurrentWidth;
            double parentH = vcParent.CurrentHeight;

            if (_presentedViewController.ModalPresentationStyle == ViewControllerModalPresentationStyle.CurrentContext
                || _presentedViewController.ModalPresentationStyle == ViewControllerModalPresentationStyle.OverCurrentContext
                || _presentedViewController.ModalPresentationStyle == ViewControllerModalPresentationStyle.FullScreen)
            {
                vcParent.MeasureView(_presentedViewController.View, 0, parentH, parentW, parentH);
            }
            else if (_presentedViewController.ModalPresentationStyle == ViewControllerModalPresentationStyle.FormSheet)
            {
                double w = NativeUIUtility.Utility().Densify(540);
                double h = NativeUIUtility.Utility().Densify(620);

                if (NativeUIUtility.Utility().IsPhone())
                {
                    w = parentW;
                    h = parentH;
                }
                else
                {
                    if (parentW < w)
                        w = parentW;

                    if (parentH < h)
                        h = parentH;
                }

                double x = (int)(parentW / 2 - w / 2);
                double y = (int)(parentH);

                vcParent.MeasureView(_presentedViewController.View, x, y, w, h);
                vcParent.MeasureView(_presentedFormInterceptView, 0, 0, parentW, parentH, 1);
            }
        }

        /// <summary>
        /// Dismissal animates the view back to the PreparePresentedView frame. Only then does it
        /// remove the view and fire ViewDidDisappear, ViewDidAppear and the completion, whereas
        /// presentation runs its completion before its appear callbacks.
        /// </summary>
        public void DismissViewController(bool animated, ExecutionBlock completion)
        {
            if (_presentedViewController != null)
            {
                _presentedViewController.ViewWillDisappear(animated);
                ViewWillAppear(animated);

                if (animated)
                {
                    var vcParent = (CPViewBase)_presentedViewController.View.GetParent();
                    vcParent.Animate(CurrentTheme.AnimationDuration,
                                    new ExecutionBlock(() =>
                     {
                         PreparePresentedView();
                     }), new ExecutionBoolBlock((finished) =>
                     {
                         _presentedViewController.ViewDidDisappear(true);
                         RemovePresentedView();
                         ViewDidAppear(true);

                         if (completion != null)
                         {
                             completion();
                         }
                     }));
                }
                else
                {
                    _presentedViewController.ViewDidDisappear(false);
                    RemovePresentedView();
                    ViewDidAppear(false);

                    if (completion != null)
                    {
                        completion();
                    }
                }
            }
        }

        /// <summary>
        /// Unregisters the shared size listener and removes both the presented view and the
        /// intercept view from the parent. It then clears both controller links, so another
        /// controller can be presented.
        /// </summary>
        void RemovePresentedView()
        {
            _presentedViewController.PresentingViewController = null;
            var vcParent = (CPViewBase)_presentedViewController.View.GetParent();
            vcParent.UnregisterSizeChangedListener(_presentedVCSizeChangedBlock);
            vcParent.RemoveSubview(_presentedViewController.View);
            vcParent.RemoveSubview(_presentedFormInterceptView);
            _presentedViewController = null;

        }

        public virtual void Unload()
        {
            _isUnloaded = true;
        }

        public virtual void FocusManagerRegistered()
        {
            HasFocusManagerRegistered = true;
        }

        public virtual string AccessibilityName
        {
            get
            {
                if (_view != null)
                {
                    return _view.AccessibilityName;
                }

                return null;
            }

            set
            {
                // Writes are ignored before the root view exists and for null values.
                if (_view != null && value != null)
                {
                    _view.AccessibilityName = value;
                }
            }
        }
    }
}
