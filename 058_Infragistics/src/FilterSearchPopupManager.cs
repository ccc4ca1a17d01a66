/*
 * Hosts a SearchFilterView in a popup and places it exactly over a relative view. The constructor
 * gives the search view two callbacks. Its close callback closes the popup and then runs the
 * caller's dismissed block. Its height callback re-measures the view inside its popup container
 * parent, and a height of -1 means the relative view's current height. Show adds the view to the
 * container, refreshes its grid and focuses it. Hide detaches it again. LayoutPopup and
 * PrepareForAnimation both run the base step first and then lay the view over the relative view.
 */
using System.Windows.Controls;
using System.Windows;

namespace Infragistics
{
	/// Popup manager which controls the popup of the search filter view
	public class FilterSearchPopupManager : CPPopupManagerBase
	{
		/// <summary>
		/// Anchor view: its position and size set the search view's bounds, and its height replaces
		/// a -1 height request.
		/// </summary>
		CPViewBase _relView;
		SearchFilterView _searchView;

		#region Constructors

		/// Constructor
		public FilterSearchPopupManager(CPViewBase relativeView, FilterInfoSnapshot snapshot, ExecutionBlock dismissedBlock) : base( relativeView.ContextId)
		{
			_relView = relativeView;
			_searchView = new SearchFilterView(ContextId, snapshot, delegate
			{
				// The popup is closed before the caller's dismissed block runs.
				ClosePopup( true);

				if( dismissedBlock != null)
					dismissedBlock();

			}, delegate(object newHeight)
			{
				double h = (double)newHeight;
				if (h == -1)
					h = _relView.CurrentHeight;

				// Find the popup container view and get its size requirements if the height is dynamic
				CPPopupContainerView popup = (CPPopupContainerView)_searchView.GetParent();
				if (popup != null)
					popup.MeasureView(_searchView,
						_searchView.CurrentX,
						_searchView.CurrentY,
						_searchView.CurrentWidth,
						h);
			});
		}
		#endregion

		#region CPPopupManagerBase

		/// Gets call when a focus manager is registered to its delegate
		public override void FocusManagerRegistered()
		{
			base.FocusManagerRegistered();
			// The section id of the current keyboard focus manager is handed to the search view,
			// so a focus manager must already exist when this is called.
			var mgr = CPKeyboardEventManager.Manager(ContextId).GetCurrentFocusManager();
			_searchView.FocusManagerRegistered(mgr.CurrentSection.SectionId);
		}

		/// Frees the memory
		public override void CleanUp()
		{
			// The search view is unloaded before the base cleanup runs.
			_searchView.Unload();
			base.CleanUp();
		}

		
		public override bool AcceptsInput
		{
			get { return true; }
		}


		public override bool AutoHidesAfterDuration
		{
			get { return false; }
		}


		public override bool AutoHideWhenClickingOutsideView
		{
			get { return true; }
		}


		/// Hides the popup view
		public override void Hide()
		{
			((CPPopupContainerView)_searchView.GetParent()).RemoveSubview(_searchView);
		}

		/// Shows the popup
		public override void Show(CPPopupContainerView popup)
		{
			popup.AddSubview(_searchView);
			_searchView.UpdateFilterGrid();
			_searchView.SetFocus();
		}

		void LayoutPopupChildren( CPPopupContainerView popup, CPViewBase root, double w, double h, double opacity)
		{
			// The anchor's origin in root coordinates, for example (120, 40), becomes the popup
			// child's x and y.
			var relativeViewPopupPos = _relView.TranslatePoint(new Point(0, 0), root);

			double x = relativeViewPopupPos.X;
			double y = relativeViewPopupPos.Y;
			double sw = _relView.CurrentWidth;
			double sh = _relView.CurrentHeight;
			// The search view gets the anchor's full width and height at that origin.
			popup.MeasureView(_searchView, x, y, sw, sh);
		}


		public override void LayoutPopup(CPPopupContainerView popup, CPViewBase root, double w, double h)
		{
			base.LayoutPopup(popup, root, w, h);

			LayoutPopupChildren(popup, root, w, h, 1);
		}


		public override void PrepareForAnimation(CPPopupContainerView popup, CPViewBase root, double w, double h)
		{
			base.PrepareForAnimation(popup, root, w, h);
			LayoutPopupChildren(popup, root, w, h, 0);
		}
		#endregion
	}
}
