/*
 * Base view controller that connects a themed screen to navigation, popups and keyboard focus.
 * ViewDidLoad clips the view and sets the theme background. It then builds the nav bar buttons,
 * loads subviews and calls Loaded, which allows focus registration. Virtual properties control nav
 * bar visibility, a custom title bar, back button rules, Escape and Backspace behavior and initial
 * focus. They default to off or null and can be overridden by subclasses. Close uses the first
 * dismissal path that applies: the topmost popup, the navigation stack, or the presenting
 * controller.
 */
namespace Infragistics
{
	public class ViewControllerBase : CPViewController
	{
        private CPIconLabelButton	_titleIconButton;
        private CPIconLabelButton	_backButton;
        /// <summary>
        /// Holds the last value given to Title. With the custom nav bar, base.Title is not updated,
        /// so only this field holds the latest title.
        /// </summary>
        private string              _actualTitle;
        private PathIcon            _titleIcon;
        /// <summary>
        /// Set in Loaded; focus registration does nothing until it is true.
        /// </summary>
        protected bool              _loaded = false;
        /// <summary>
        /// Limits focus registration to one successful run. It stays false while no section id is
        /// available, so later calls try again.
        /// </summary>
        private bool                _focusElemsRegistered = false;

		public ViewControllerBase (string contextId) : base (contextId)
		{
		}

        public override void Setup()
        {
            base.Setup();
        }

        public override void ViewWillAppear(bool animated)
		{
            base.ViewWillAppear(animated);

            if (NavigationController != null)
            {
                // The bar is hidden unless a subclass overrides HasNavBar to return true.
                NavigationController.SetNavigationBarHidden(!HasNavBar, animated);
            }
		}

        public virtual bool HasNavBar
        {
            get
            {
                return false;
            }
        }

        public virtual void CreateSubviews( CPViewBase container )
        {
        }

        /// <summary>
        /// Only the custom nav bar path does anything here. It hides the platform back button and
        /// adds the custom back and title buttons.
        /// </summary>
        public virtual void SetupNavBarButtons()
        {
            if (CustomNavBarExeperience)
            {
                HidesBackButton = true;

                EnsureTitleButton();
            }
        }

        protected virtual bool HideCustomBackButton { get { return false; } }

        public virtual bool UseLoadAnimation
        {
            get
            {
                return false;
            }
        }

        protected virtual bool CustomNavBarExeperience
        {
            get
            {
                return false;
            }
        }

		public virtual void LoadSubviews()
		{
        }

        public string ActualTitle { get { return _actualTitle; } }

        public override string Title
        {
            get
            {
                return base.Title;
            }
            // With the custom nav bar, the text goes to the title button and base.Title is left
            // unchanged, so the getter can return an older value. ActualTitle always reflects the
            // last assignment.
            set
            {
                _actualTitle = value;

                if (CustomNavBarExeperience)
                {
                    EnsureTitleButton();

                    _titleIconButton.SetText(value);

                    NotifyNavBarOfChange();
                }
                else
                {
                    base.Title = value;
                }
            }
        }

        public void IsTitleButtonFocusable(bool isFocusable)
        {
            if (_titleIconButton != null)
                _titleIconButton.IsFocusable = isFocusable;
        }


        public PathIcon TitleIcon
        {
            get
            {
                return _titleIcon;
            }
            // Setting the icon always creates the title button, and possibly the back button, even
            // without the custom nav bar. The icon itself is applied only when HasTitleIcon is
            // true.
            set
            {
                _titleIcon = value;

                EnsureTitleButton();

                if (HasTitleIcon)
                {
                    if (_titleIconButton != null)
                    {
                        _titleIconButton.SetIcon( value );

                        _titleIconButton.Update();
                    }
                }
            }
        }

        protected virtual bool HasTitleIcon
        {
            get
            {
                return false;
            }
        }

        public override void ClearLeftBarItems()
        {
            base.ClearLeftBarItems();
  
            // Clearing the references lets the Ensure methods create and add the buttons again on
            // their next call.
            _titleIconButton        = null;
            _backButton             = null;
        }

        /// <summary>
        /// Creates the title button once and adds it to the left bar items. The back button is
        /// ensured first, so it is added before the title.
        /// </summary>
        protected virtual void EnsureTitleButton()
        {
            EnsureBackButton();

            if (_titleIconButton == null)
            {
                _titleIconButton = CurrentTheme.CreateNavBarButton( null, null, null );

                _titleIconButton.Disable();
                _titleIconButton.IgnoreDisabledOpacity = true;
                _titleIconButton.SetOverrideFontSize( CurrentTheme.FontSizeH3 );
                _titleIconButton.SetFont( CurrentTheme.MediumFont );

                UIUtility.SetAccessibilityName( _titleIconButton, "titleIconButton" );

                AddLeftBarButtonItem( _titleIconButton );
            }
        }

        protected virtual bool AlwaysShowBackButton
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Adds a back button at most once. This requires a navigation controller and
        /// HideCustomBackButton false. It then also requires either AlwaysShowBackButton, or a
        /// stack of more than one controller where this one is not the root.
        /// </summary>
        protected virtual void EnsureBackButton()
        {
            if (_backButton == null && !HideCustomBackButton && NavigationController != null)
            {
                if (AlwaysShowBackButton || (NavigationController.ViewControllers.Count > 1 && NavigationController.RootViewController != this))
                {
                    _backButton = CurrentTheme.CreateNavBarButton( null, UIPathIcons.Icons().GetBackButtonArrowIcon(), ( double x, double y ) =>
                    {
                        BackClicked();
                    } );

                    AddLeftBarButtonItem( _backButton );
                }
            }
        }

        /// <summary>
        /// Pops when the stack has more than one controller. With a single controller it falls
        /// through to Close, which may close a popup or dismiss a presented navigation controller
        /// instead.
        /// </summary>
        protected virtual void BackClicked()
        {
            if (NavigationController.ViewControllers.Count > 1)
            {
                NavigationController.PopViewController(true);
            }
            else
            {
                Close();
            }
        }

        /// <summary>
        /// The order matters: nav bar buttons are built before subviews load, and Loaded runs last
        /// so focus registration sees a fully loaded view.
        /// </summary>
        public override void ViewDidLoad()
		{
			base.ViewDidLoad ();

            View.ClipToBounds = true;
            View.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);

            SetupNavBarButtons();

            LoadSubviews ();

			Loaded();
        }

        public override void TriggerLayout()
        {
            base.TriggerLayout();
        }

        protected override void LayoutTriggered( double w, double h )
        {
            base.LayoutTriggered(w, h);
        }

        public override void LayoutSubviews( double w, double h )
        {
            base.LayoutSubviews(w, h);
        }

		/// <summary>
		/// Marks loading done and tries focus registration. An override that skips the base call
		/// leaves _loaded false, so registration never happens.
		/// </summary>
		public virtual void Loaded()
		{
            _loaded = true;
            RegisterFocusElems();
		}

        public virtual void Close()
		{
			Close(true);
		}

        public void Close(bool animated)
        {
            Close( animated, null );
        }

		/// <summary>
		/// Tries these steps in order. First, close this context's topmost popup. Next, if inside a
		/// navigation controller, dismiss that controller when it was presented, or otherwise pop.
		/// Otherwise, dismiss via the presenting controller. If none of these applies, nothing
		/// happens and handler is never called.
		/// </summary>
		public void Close(bool animated, ExecutionBlock handler)
		{
            if (CPPopupManager.Manager(ContextId).IsPopupBeingShown())
            {
                CPPopupManager.Manager(ContextId).CloseTopMostPopup(animated);

                // handler runs right after CloseTopMostPopup returns.
                if (handler != null)
                {
                    handler();
                }
            }
            else if (NavigationController != null)
            {
                if (NavigationController.PresentingViewController != null)
                {
                    CloseNavgiationPresentedVC( animated, handler );
                }
                else
                {
                    // Animation here depends on whether a handler was given, not on animated. The
                    // pop is animated only when handler is null, and handler then runs
                    // immediately.
                    NavigationController.PopViewController(handler == null);

                    if (handler != null)
                    {
                        handler();
                    }
                }
            }
            else if (PresentingViewController != null)
            {
                PresentingViewController.DismissViewController(animated, handler);
            }
		}

        /// <summary>
        /// Override point for dismissing a presented navigation controller. The default asks that
        /// controller's presenter to dismiss, passing handler through.
        /// </summary>
        protected virtual void CloseNavgiationPresentedVC( bool animated, ExecutionBlock handler )
        {
            NavigationController.PresentingViewController.DismissViewController(animated, handler);
        }

        /// <summary>
        /// Second entry point for registration, covering a focus manager registered after Loaded
        /// ran. RegisterFocusElems ignores the call if registration is already done or the
        /// controller is not loaded.
        /// </summary>
        public override void FocusManagerRegistered()
        {
            base.FocusManagerRegistered();

            RegisterFocusElems();
        }

        protected virtual EscapeKeyCloseMode EscapeKeyMode
        {
            get
            {
                return EscapeKeyCloseMode.None;
            }
        }

        protected virtual CPViewBase InitialFocusElement
        {
            get
            {
                return null;
            }
        }

        protected virtual void AskToClose()
        {
        }

        /// <summary>
        /// Conditions are checked when the list is built, not when a key is pressed. Escape is
        /// offered only if EscapeKeyMode isn't None. Backspace pops only if BackspaceCausesPop is
        /// true, the stack holds more than one controller and no text box has focus, so Backspace
        /// typed into a text box does not navigate.
        /// </summary>
        public virtual CPList GetSupportedKeyCommands()
        {
            var supported = new CPList();

            if (EscapeKeyMode != EscapeKeyCloseMode.None)
            {
                supported.Add( new CPKeyCommand( new CPKeyCombo( "Close", System.Windows.Input.Key.Escape ), k =>
                {
                    // The mode is read again when Escape is pressed. Close closes directly; any
                    // other value calls AskToClose, which does nothing by default.
                    if (EscapeKeyMode == EscapeKeyCloseMode.Close)
                    {
                        Close();
                    }
                    else
                    {
                        AskToClose();
                    }
                } ) );
            }

            if (BackspaceCausesPop && NavigationController != null && NavigationController.ViewControllers.Count > 1 && (CPKeyboardEventManager.Manager(ContextId).GetCurrentFocusManager() == null || !CPKeyboardEventManager.Manager(ContextId).GetCurrentFocusManager().HasFocusedTextBox))
            {
                supported.Add( new CPKeyCommand( new CPKeyCombo( "Go Back", System.Windows.Input.Key.Back ), k =>
                {
                    NavigationController.PopViewController(true);
                } ) );
            }

            return supported;
        }

        /// <summary>
        /// Clears the active element in this controller's focus section and turns off the view's
        /// focus elements; ViewDidAppear turns them back on.
        /// </summary>
        public override void ViewWillDisappear( bool animated )
        {
            base.ViewWillDisappear( animated );

            var currentSection = GetSectionId();
            if (currentSection != null)
            {
                var focusManager = CPKeyboardEventManager.Manager(ContextId).GetFocusManagerWithSectionId(currentSection);

                if (focusManager != null)
                {
                    focusManager.SetCurrentActiveElement( null, false );
                }
            }

            View.ToggleFocusElements(false);
        }

        public virtual bool ElementsReadyToRegister { get { return true; } }

        /// <summary>
        /// The section id comes from the navigation controller when there is one. Otherwise it
        /// comes from the current focus manager's current section. Returns null when neither yields
        /// one.
        /// </summary>
        private string GetSectionId()
        {
            if(NavigationController != null)
            {
                return NavigationController.SectionId;
            }
            else
            {
                var currentActiveElement = CPKeyboardEventManager.Manager(ContextId).GetCurrentFocusManager();

                if(currentActiveElement != null)
                {
                    var currentSection = currentActiveElement.CurrentSection;

                    return currentSection != null ? currentSection.SectionId : null;
                }
            }

            return null;
        }

        /// <summary>
        /// Registers the view's focus elements with the section once, after Loaded and only while
        /// ElementsReadyToRegister is true. A subclass that returns false there can call this again
        /// once ready.
        /// </summary>
        protected void RegisterFocusElems()
        {
            if (!_focusElemsRegistered && _loaded && ElementsReadyToRegister)
            {
                var currentSection = GetSectionId();

                if (currentSection != null)
                {
                    View.FocusManagerRegistered( currentSection );

                    _focusElemsRegistered = true;
                }
            }
        }

        /// <summary>
        /// Re-enables focus elements, clears the focus manager's remembered text box, and moves
        /// focus to InitialFocusElement, which is null by default.
        /// </summary>
        public override void ViewDidAppear( bool animated )
        {
            base.ViewDidAppear( animated );

            View.ToggleFocusElements(true);

            if (CPKeyboardEventManager.Manager(ContextId).GetCurrentFocusManager() != null)
            {
                CPKeyboardEventManager.Manager(ContextId).GetCurrentFocusManager().RegisterFocusedTextbox( null );
                CPKeyboardEventManager.Manager(ContextId).GetCurrentFocusManager().SetCurrentActiveElement( InitialFocusElement, false );
            }
        }

        /// <summary>
        /// The base unload runs first, then the root view's own unload.
        /// </summary>
        public override void Unload()
        {
            base.Unload();

            View.Unload();
        }

        protected virtual bool BackspaceCausesPop { get { return false; } }
	}
}
