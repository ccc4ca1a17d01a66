/*
 * Hosts a stack of child view controllers under a shared navigation bar: the top controller's view
 * is laid out below the bar, and the bar shows that controller's title and items plus a back
 * button labelled with the title of the controller beneath it. PushViewController,
 * PopViewController, PopToViewController and SetViewControllers change the stack, drive the
 * children's will/did appear and disappear calls, and may slide views by the theme's navigation
 * offset. While a push or pop animation is running, _isAlreadyAnimating is set so that bar
 * hide/show requests skip their own animation. Registered callbacks fire when a pop starts and
 * after each change of the top controller.
 */
using System.Windows.Controls;
using System.Windows.Media;


namespace Infragistics
{
	public class CPNavigationViewController : CPViewController
	{
		public CPNavigationViewController(ViewController root) : this(root.ContextId, root)
		{
		}


		public CPNavigationViewController(string contextId, ViewController root) : base(contextId)
		{
			// This relies on Setup having already created _vcs and _navBar, because pushing adds
			// to both.
			PushViewController(root, false);
		}
		
		
		/// <summary>
		/// The stack itself: index 0 is the root and the last entry is the visible top controller.
		/// </summary>
		private CPList _vcs;

		private CPNavigationBar _navBar;

		private bool _navBarHidden;

		private double _navBarHeight;

		private bool _isAlreadyAnimating;

		/// <summary>
		/// Invoked at the start of each pop that actually removes a controller, before the stack or
		/// bar changes.
		/// </summary>
		private ExecutionBlock _onPopppedAction;

		private ExecutionBlock _onTopViewControllerChanged;
		
		/// <summary>
		/// Horizontal distance, taken from the theme, by which views are offset when a push or pop
		/// is animated.
		/// </summary>
		private double _navOffset;
		
		private string _sectionId;

		/// <summary>
		/// True between ViewWillAppear and ViewDidAppear. It lets ViewDidLoad tell whether an
		/// appearance is already under way.
		/// </summary>
		private bool _willAppear;

		public void RegisterOnPopNotification(ExecutionBlock action)
		{
			_onPopppedAction = action;
		}

		public void RegisterTopViewControllerChangedNotification(ExecutionBlock action)
		{
			_onTopViewControllerChanged = action;
		}
 
		public override void Setup()
		{
			base.Setup();
			
			// Theme values are read here, so a change of theme takes effect only on the next
			// Setup.
			_navOffset = CurrentTheme.NavigationOffsetDistance;
			_isAlreadyAnimating = false;
			View.ClipToBounds = true;
			_navBarHidden = false;
			_vcs = new CPList();
			_navBar = new CPNavigationBar(ContextId);
			// The bar's back button pops one level with animation.
			_navBar.AddBackButtonHandler(delegate()
			{
				BackButtonClicked();
			});
			_navBarHeight = CurrentTheme.NavBarHeight;
			// The bar is added first. AddSubViewController brings it back to the front after each
			// child is added.
			AddSubview(_navBar);	
		}

		public CPNavigationBar NavigationBar
		{
			get
			{
				return _navBar;
			}
		}
		
		public CPReadOnlyList ViewControllers
		{
			get
			{
				return _vcs;
			}
		}
		
		public string SectionId
		{
			get
			{
				return _sectionId;
			}
		}

		public void SetNavBarTextColor(Color color)
		{
			NavigationBar.TintColor = color;
		}

		public void UpdateNavBar(ViewController vc)
		{
			_navBar.NotifyOfChange(vc.Title, vc.HidesBackButton, vc.TitleView, vc.LeftNavBarItems, vc.RightNavBarItems);
		}

		public ViewController TopViewController
		{
			get
			{
				return (ViewController) _vcs[_vcs.Count - 1]; 
			}
		}
		
		public ViewController RootViewController
		{
			get
			{
				return (ViewController) _vcs[0];
			}
		}

		public override void ViewWillAppear(bool animated)
		{
			_willAppear = true;
			base.ViewWillAppear(animated);
			
			// Each appearance call on this controller is forwarded to the current top child only.
			// Children lower in the stack get none.
			if (TopViewController != null)
			{
				TopViewController.ViewWillAppear(animated);
			}
		}

		public override void ViewDidAppear(bool animated)
		{
			_willAppear = false;
			base.ViewDidAppear(animated);
			
			if (TopViewController != null)
			{
				TopViewController.ViewDidAppear(animated);
				// Listeners also hear about the top controller when this controller itself
				// finishes appearing, not only after pushes and pops.
				TopViewControllerChanged();
			}
		}

		public override void ViewWillDisappear(bool animated)
		{
			base.ViewWillDisappear(animated);
			
			if (TopViewController != null)
			{
				TopViewController.ViewWillDisappear(animated);
			}
		}

		public override void ViewDidDisappear(bool animated)
		{
			base.ViewDidDisappear(animated);
			
			if (TopViewController != null)
			{
				TopViewController.ViewDidDisappear(animated);
			}
		}

		public override void ViewDidLoad()
		{
			base.ViewDidLoad();
			
			if (TopViewController != null)
			{
				LayoutSubviews(View.CurrentWidth, View.CurrentHeight);
				
				// If the view loads without an appearance already in progress, this controller
				// drives ViewWillAppear and ViewDidAppear itself so that the top child still gets
				// them.
				if (_willAppear == false)
				{
					ViewWillAppear(false);
					ViewDidAppear(false);
				}
			}
		}

		private void BackButtonClicked()
		{
			PopViewController(true);
		}

		public void SetNavigationBarHidden(bool hidden, bool animated)
		{
			if (_navBarHidden != hidden)
			{
				_navBarHidden = hidden;
				// A bar change requested during a push or pop is applied at once rather than
				// starting a second animation.
				animated = (_isAlreadyAnimating ? false : animated);
	
				if (animated)
				{
					// When showing, the bar is made visible before the layout animation starts.
					// When hiding, it is hidden only in the completion block, after the layout has
					// moved.
					if (hidden == false)
					{
						_navBar.IsHidden = false;
					}

					View.Animate(CurrentTheme.AnimationDuration,
					delegate()
					{
						LayoutSubviews(View.CurrentWidth, View.CurrentHeight);
					},
					delegate(bool finished)
					{
						if (hidden)
						{
							_navBar.IsHidden = true;
						}
						else
						{
							_navBar.RefreshButtons();
						}
					});
				}
				else
				{
					_navBar.IsHidden = hidden;
					LayoutSubviews(View.CurrentWidth, View.CurrentHeight);

					if (hidden == false)
					{
						_navBar.RefreshButtons();
					}
				}
			}
		}
		
		private double ResolveBarHeight()
		{
			if (_navBarHidden == false)
			{
				return _navBarHeight;
			}
			else
			{
				return 0;
			}
		}
		
		public override void LayoutSubviews(double w, double h)
		{
			// don't even attempt this is the view is not loaded
			if (this.Unloaded)
			{
				return;
			}
			
			base.LayoutSubviews(w, h);
			
			// Worked example: with the bar visible at 44 and h = 600, the top view gets y = 44 and
			// height 556. With the bar hidden, it gets y = 0 and height 600, and the bar is
			// measured with height 0.
			var barHeight = ResolveBarHeight();
            int sz = _vcs.Count;
            var x = 0.0;
			var y = barHeight;

            var vc = (ViewController)_vcs[sz - 1];
            MeasureView(vc.View, x, y, w, h - y, 1);

            MeasureView(_navBar, 0, 0, w, barHeight, 1);
		}

		public override void AddSubViewController(ViewController vc)
		{
			base.AddSubViewController(vc);
			// Keeps the navigation bar above every child view added later.
			_navBar.BringToFront();
		}

		public void PushViewController(ViewController vc, bool animated)
		{
			// The controller is wired to this navigation controller and the bar is updated before
			// any appearance calls run, so a child can use its NavigationController during
			// ViewWillAppear.
			vc.NavigationController = this;
			_vcs.Add(vc);
			AddSubViewController(vc);
			UpdateNavBar(vc);
			if (this.HasFocusManagerRegistered)
			{
				vc.FocusManagerRegistered();
			}

			// If this is a new view navigation, when this VC isn't loaded,
			// we don't want to run Will/Did appears/disappears or animations
			// but story the VCs in the nav controller.
			if (!ViewHasLoaded())
			{
				if (_vcs.Count > 1)
				{
					var prevVc = (ViewController)_vcs[_vcs.Count - 2];
					prevVc.ViewWillDisappear(animated);
					_navBar.ShowBackButton(prevVc.Title);
				}
				
				return;
			}
			
			// Reset in each branch below, right away, or in the animation's completion block.
			_isAlreadyAnimating = true;
			
			if (_vcs.Count > 1)
			{
				var prevVc = (ViewController)_vcs[_vcs.Count - 2];
				prevVc.ViewWillDisappear(animated);
				_navBar.ShowBackButton(prevVc.Title);
				
				if (animated)
				{
					vc.ViewWillAppear(animated);
					
					var barHeight = ResolveBarHeight();
					var w = View.CurrentWidth;
					var h = View.CurrentHeight - barHeight;
					
					// Start state: the previous view sits in place, and the new view is offset
					// right by _navOffset with 0 as the last MeasureView argument. The animation
					// then moves the previous view to -_navOffset and the new one to x = 0 with 1.
					MeasureView(prevVc.View, 0, barHeight, w, h, 1);
					MeasureView(vc.View, _navOffset, barHeight, w, h, 0);
					
					View.Animate(CurrentTheme.AnimationDuration,
					delegate()
					{
						MeasureView(prevVc.View, -_navOffset, barHeight, w, h, 0);
						MeasureView(vc.View, 0, barHeight, w, h, 1);
					},
					delegate (bool finished)
					{
						_isAlreadyAnimating = false;
						prevVc.ViewDidDisappear(animated);
						vc.ViewDidAppear(animated);
						TopViewControllerChanged();
					});
				}
				else
				{
					prevVc.ViewDidDisappear(animated);
					vc.ViewWillAppear(animated);
					ForceLayout();
					
					_isAlreadyAnimating = false;
					vc.ViewDidAppear(animated);
					TopViewControllerChanged();
				}
			}
			else
			{
				// First controller on a loaded stack: no previous controller to hide and no back
				// button.
				vc.ViewWillAppear(animated);
				ForceLayout();
				
				_isAlreadyAnimating = false;
				vc.ViewDidAppear(animated);
				TopViewControllerChanged();
			}
		}
		
		private void ForceLayout()
		{
			// Nothing is laid out while the view is not loaded. LayoutSubviews also returns early
			// for an unloaded view.
			if (this.ViewHasLoaded())
			{
				View.ForceFullLayoutOfChildren();
			}
		}

		public void PopToViewController(ViewController vc, bool animated)
		{
			var vcCount = _vcs.Count;
			// A stack with a single controller is never popped, so the root always stays.
			if (vcCount <= 1)
			{
				return;
			}
			var index = -1;
			for (var i = 0; i < vcCount; i++)
			{
				if (vc == _vcs[i])
				{
					index = i;
					break;
				}
			}
			// Nothing happens when vc is not in the stack or is already on top.
			if (index != -1 && index != vcCount - 1)
			{
				if (vcCount == index + 2)
				{
					PopViewController(animated);
				}
				else
				{
					// Example: for [A, B, C, D] popping to A, the loop removes C and then B
					// without animation, leaving [A, D]. The final PopViewController then animates
					// D away to reveal A.
					for (var i = vcCount - 2; i > index; i--)
					{
						var remVc = (ViewController)_vcs[i];
						
						remVc.ViewWillDisappear(false);
						remVc.ViewDidDisappear(false);
						RemoveVC(remVc);
					}
					PopViewController(animated);
				}
			}
		}
		
		public void PopToRootViewController(bool animated)
		{
			if (_vcs.Count > 0)
			{
				// The root is passed as the target, so a stack of one or an empty stack is left
				// unchanged by PopToViewController's own checks.
				PopToViewController((ViewController)_vcs[0], animated);
			}
		}

		public void PopViewController(bool animated)
		{
			if (_vcs.Count > 1)
			{
				if (_onPopppedAction != null)
				{
					_onPopppedAction();
				}
				
				// remove the current view and animate the back animation
				var vc = (ViewController)_vcs[_vcs.Count - 1];
				var prevVc = (ViewController)_vcs[_vcs.Count - 2];
				
				UpdateNavBar(prevVc);
				
				// The back button now belongs to the new top controller (prevVc), so it is
				// labelled with the controller beneath that one. For [A, B, C], popping C shows
				// A's title, and popping from [A, B] hides the button.
				if (_vcs.Count > 2)
				{
					var bottom = (ViewController)_vcs[_vcs.Count - 3];
					_navBar.ShowBackButton(bottom.Title);
				}
				else
				{
					_navBar.HideBackButton();
				}
				
				_isAlreadyAnimating = animated;
				
				vc.ViewWillDisappear(animated);
				prevVc.ViewWillAppear(animated);
				
				var barHeight = ResolveBarHeight();

				var w = View.CurrentWidth;
				var h = View.CurrentHeight - barHeight;
				
				if (animated)
				{
					// The revealed view starts at -_navOffset with 0 as the last argument. The
					// outgoing view moves to +_navOffset and is only removed and unloaded in the
					// completion block.
					MeasureView(prevVc.View, -_navOffset, barHeight, w, h, 0);
					
					View.Animate(CurrentTheme.AnimationDuration,
					delegate()
					{
						MeasureView(prevVc.View, 0, barHeight, w, h, 1);
						MeasureView(vc.View, _navOffset, barHeight, w, h, 0);
					},
					delegate (bool finished)
					{
						_isAlreadyAnimating = false;
						prevVc.ViewDidAppear(animated);
						vc.ViewDidDisappear(animated);
						RemoveVC(vc);
						TopViewControllerChanged();
					});
				}
				else
				{
					MeasureView(prevVc.View, 0, barHeight, w, h, 1);
					
					prevVc.ViewDidAppear(animated);
					vc.ViewDidDisappear(animated);
					RemoveVC(vc);
					TopViewControllerChanged();
				}
			}
		}

		public void SetViewControllers(CPList vcs, bool animated)
		{
			var count = _vcs.Count;
			
			// A running push or pop is stopped first, so its completion cannot act on controllers
			// that are removed below.
			if (_isAlreadyAnimating)
			{
				View.StopAnimation(false);
				_isAlreadyAnimating = false;
			}
			
			// RemoveVC removes each controller from _vcs, so index 0 always refers to the next
			// remaining one. count was captured before the loop.
			for (var i = 0; i < count; i++)
			{
				var vc = (ViewController)_vcs[0];
				
				vc.ViewWillDisappear(false);
				vc.ViewDidDisappear(false);
				
				RemoveVC(vc);
			}
			
			_navBar.HideBackButton();
			
			count = vcs.Count;
			var finalIndex = count - 1;

			for (var i = 0; i < count; i++)
			{
				var vc = (ViewController)vcs[i];
				// Only the last controller may animate its push. The earlier ones are stacked
				// without animation so their back titles are set up.
				PushViewController(vc, (i == finalIndex) ? animated : false);
			}
			
		}
		
		private void RemoveVC(ViewController vc)
		{
			// The controller is unloaded before it is detached from the stack and the view
			// hierarchy.
			vc.Unload();
			vc.NavigationController = null;
			_vcs.Remove(vc);
			RemoveSubViewController(vc);
		}

		public void RefreshButtons()
		{
			NavigationBar.RefreshButtons();
		}
		
		public void StyleNavigationBar(CPThemeColorSet colorSet, CPThemeColorSet interactionColorSet)
		{
			NavigationBar.StyleNavigationBar(colorSet, interactionColorSet);
		}

		public override void Unload()
		{
			var count = ViewControllers.Count;
			// Children are unloaded before this controller. They are left in _vcs.
			for (var i = 0; i < count; i++)
			{
				var vc = (CPViewController)ViewControllers[i];
				
				vc.Unload();
			}
			
			base.Unload();
		}
		
		public override void FocusManagerRegistered()
		{
			base.FocusManagerRegistered();

			// The section id comes from whichever focus manager is current. If it has no current
			// section, neither the bar nor the children are notified.
			var section = CPKeyboardEventManager.Manager(ContextId).GetCurrentFocusManager().CurrentSection;
			if (section != null)
			{
				_sectionId = section.SectionId;
				NavigationBar.FocusManagerRegistered(_sectionId);
				
				for (var i = 0; i < _vcs.Count; i++)
				{
					((ViewController)_vcs[i]).FocusManagerRegistered();
				}
			}
		}
		
		private void TopViewControllerChanged()
		{
			if (_onTopViewControllerChanged != null)
			{
				_onTopViewControllerChanged();
			}
		}
		
		public override string AccessibilityName
		{
			get
			{
				// Before Setup creates the bar, the getter returns an empty string and the setter
				// does nothing.
				if (_navBar != null)
				{
					return _navBar.AccessibilityName;
				}
				
				return "";
			}
			set
			{
				if (_navBar != null)
				{
					_navBar.AccessibilityName = value;
				}
			}
		}
		
		public virtual CPList GetSupportedKeyCommands()
		{
			var commands = new CPList();
			var vc = TopViewController;
			
			// Only the top controller's commands are offered, and only when it is a
			// ViewControllerBase.
			if ((vc != null) && (vc is ViewControllerBase))
			{
				ArrayUtility.AddToCPReadOnlyList(commands, ((ViewControllerBase)vc).GetSupportedKeyCommands());
			}
			
			return commands;
		}
	}
}
