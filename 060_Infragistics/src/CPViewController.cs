/*
 * Adds navigation-bar button lists and subview helpers to the base view controller. Every change
 * to the left or right bar items calls NotifyNavBarOfChange. That method calls UpdateNavBar on the
 * navigation controller only while this controller is its top view controller. The subview and
 * measuring helpers forward to the root View, which the base class creates on first access.
 */
using System.Collections.Generic;
using System.Windows;
namespace Infragistics
{
	public class CPViewController : ViewController
	{
		public CPViewController(string contextId) : base(contextId)
		{
		}

		public override void Setup()
		{
			base.Setup();
		}

		protected override void NotifyNavBarOfChange()
		{
			base.NotifyNavBarOfChange();

			// A controller that is not on top, or has no navigation controller, only changes its
			// lists, and the visible bar is not redrawn for it.
			if (NavigationController != null && NavigationController.TopViewController == this)
			{
				NavigationController.UpdateNavBar(this);
			}	
		}

		public void AddRightBarButtonItem(CPInteractionView button)
		{
			RightNavBarItems.Add(button);

			NotifyNavBarOfChange();
		}

		public void AddLeftBarButtonItem(CPInteractionView button)
		{
			LeftNavBarItems.Add(button);

			NotifyNavBarOfChange();
		}

		public virtual void ClearRightBarItems()
		{
			RightNavBarItems.Clear();

			NotifyNavBarOfChange();
		}

		public virtual void ClearLeftBarItems()
		{
			LeftNavBarItems.Clear();

			NotifyNavBarOfChange();
		}

		public void RemoveRightBarButtonItem(CPInteractionView button)
		{
			RightNavBarItems.Remove(button);
			NotifyNavBarOfChange();
		}
		public void RemoveLeftBarButtonItem(CPInteractionView button)
		{
			LeftNavBarItems.Remove(button);
			NotifyNavBarOfChange();
		}

		public void AddSubview(UIElement subView)
		{
			View.AddSubview(subView);
		}

		public virtual void AddSubViewController(ViewController vc)
		{
			View.AddSubview(vc.View);
		}

		public void RemoveSubViewController(ViewController vc)
		{
			View.RemoveSubview(vc.View);
		}

		public void MeasureView(UIElement childVew, double x, double y, double w, double h)
		{
			// Passes opacity 1.0, so the child is measured fully opaque regardless of the view's
			// own opacity.
			View.MeasureView(childVew, x, y, w, h, 1.0);
		}

		public void MeasureView(UIElement elem, double x, double y, double w, double h, double opacity)
		{
			View.MeasureView(elem, x, y, w, h, opacity);
		}

		public virtual NativeSize PreferredContentSize
		{
			get
			{
				// Reports 0 by 0 unless a subclass overrides it.
				return new NativeSize(0, 0);
			}
		}

		protected virtual void ViewInsetsChanged()
		{

		}

		public double BottomInset
		{
			get
			{
				return 0;
			}
		}

		public double TopInset
		{
			get
			{		
				return 0;
			}
		}

		protected virtual bool SupportsInsets
		{
			get { return false; }		
		}
	}
}
