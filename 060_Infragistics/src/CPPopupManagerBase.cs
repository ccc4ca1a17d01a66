#if  __MAC__
using AppKit;
using CoreAnimation;
using CoreGraphics;
using Foundation;
#else
using System.Windows;
using System.Windows.Media;
#endif

namespace Infragistics
{
	public abstract class CPPopupManagerBase : CPSectionContainer {
		private string _popupId;
		private string _contextId;
		public string PopupId {
			get {
				return _popupId;
			}
			set {
				_popupId = value;
				PopupIdChanged (value);
			}
		}

		public bool ContainerShouldOpenQuietly {
			get;
			set;
		}
		#region WeakVariables
		[WeakAttribute]
		public CPNavigationViewController NavController;
		[WeakAttribute]
		public CPFocusManager FocusManager;
		[WeakAttribute]
		public CPViewBase RelativeView;
		[WeakAttribute]
		public CPViewBase RootView;
		#endregion WeakVariables
		public double ContainerWidth;
		public double ContainerHeight;

		private bool _relViewClosedPopup;
		private bool _closeOnSizeChanged;
		#region WeakVariables
		[WeakAttribute]
		private CPPopupContainerView _popup;
		[WeakAttribute]
		private CPViewBase _root;
		#endregion WeakVariables
		private double _previousPopupWidth;
		private double _previousPopupHeight;
		private string _popupSectionId;
		public bool IsShowing;

		public CPPopupManagerBase ()
		{
			
		}

		public CPPopupManagerBase(string contextId)
		{
			_contextId = contextId;
		}

		public string ContextId{
			get{
				return _contextId;
			}
		}

		public CPTheme CurrentTheme{
			get{
				return ThemeManager.Theme(_contextId);
			}
		}

		public virtual bool ConsiderAsTopMostPopup{
			get{
				return true;
			}
		}

		protected virtual void PopupIdChanged (string popupId) {
			if (ViewDelegate != null) {
				ViewDelegate.PopupId = popupId;
			}
		}

		/// <summary>
		/// Whether or not the popup container should include a screen-filling wrapper to dismiss the popup with a tap. Default is YES.
		/// </summary>
		public virtual bool SupportsBackgroundView {
			get { return true; }
		}

		public virtual bool IsFullScreen {
			get {
				return false;
			}
		}

		/// <summary>
		/// The full-screen background color when this popup manager is open. If it is clear, this view will be skipped
		/// </summary>
		public virtual int BackgroundViewColor {
			get {
				CPTheme currentTheme = ThemeManager.Theme (this.ContextId);

				return currentTheme.ModalShadeColor.Color;
			}
		}

		/// <summary>
		/// Background color when screen is small (when navigation goes full screen)
		/// </summary>
		public virtual int SmallScreenBackgroundViewColor {
			get {
				CPTheme currentTheme = ThemeManager.Theme (this.ContextId);
				return currentTheme.SmallScreenModalShadeColor.Color;
			}
		}

		public bool RelativeViewOutOfBoundsDismissedPopup {
			get {
				return _relViewClosedPopup;
			}
		}

		public virtual bool ClosePopupWhenSizeChanges {
			get {
				return _closeOnSizeChanged;
			}
			set {
				_closeOnSizeChanged = value;
			}
		}

		/// <summary>
		/// The action to execute that will cause the popup to close
		/// </summary>
        public ExecutionBoolBlock ClosePopupAction { get; set; }
		/// <summary>
		/// Inherited classes should call this, which forwards the close to the delegate for the popup container
		/// </summary>
		/// <param name="animate">Whether or not to animate the close</param>
		protected void ClosePopup (bool animate)
        {
			ClosePopup (animate, false);
        }
        
		/// <summary>
		/// Inherited classses should call this, which forwards the close to the delegate for the popup container.
		/// This can be used for when the relative view gets moved off screen to close the popup in a quieter way.
		/// </summary>
		/// <param name="animate">Whether or not to animate the close</param>
		/// <param name="relViewMovedOffscreen">Whether this was called because the relative view got moved off screen</param>
		protected void ClosePopup (bool animate, bool relViewMovedOffscreen)
		{
			_relViewClosedPopup = relViewMovedOffscreen;
            if (ClosePopupAction != null)
            {
                ClosePopupAction(animate);
            }
        }

		public virtual double OverrideAnimationInDuration {
			get {
				return -1;
			}
		}

		public virtual double OverrideAnimationOutDuration {
			get {
				return -1;
			}
		}

		/// <summary>
		/// Some popups don't need keyboard support, so subclasses can control if we should support looking for the next accepting section, and if we should 
		/// register, become etc
		/// </summary>
		public virtual bool SupportsKeyboard {
			get {
				return true;
			}
		}

        public virtual double AutoHideDuration
        {
			get {
				return 1500;
			}
		}

		/// <summary>
		/// Subclasses should override this when finished animating in or wait to call after becoming the accepting section so that focus isn't swapped before pop-in
		/// It is unclear what is visible to the user most of the time, so this is an appropriate step to perform things like dismissing active text fields elsewhere
		/// in the app, becoming the accepting section of keyboard input etc.
		/// 
		/// </summary>
		public virtual void FinishedShowing ()
		{
			if (SupportsKeyboard) {
				this.FocusManagerRegistered();
			}
			if (ViewDelegate != null) {
				ViewDelegate.PopupFinishedShowing ();
			}
		}

		public void SetPopupOpacity (float value)
		{
			if (this.Popup != null) {
				this.Popup.Opacity = value;
				TriggerLayout ();
			}
		}

		protected CPPopupContainerView Popup {
			get {
				return _popup;
			}
		}

		protected CPViewBase Root{
			get {
				return _root;
			}
		}

		/// <summary>
		/// Subclasses should call CalculateSizeToFit on any native views that they're trying to lay out before calling base
		/// this will call measure on the actual container for you
		/// </summary>
		/// <param name="popup">the popup being opened itself </param>
		/// <param name="root">the root view controller if needed to add additional subviews </param>
		/// <param name="w">the width of the visible root view </param>
		/// <param name="h">the height of the visible root view </param>
		public virtual void LayoutPopup (CPPopupContainerView popup, CPViewBase root, double w, double h)
		{
			EnsureRoot (popup, root, w, h);
			
			root.MeasureView(popup, 0, 0, w, h, popup.Opacity);
		}

		protected void TriggerLayout(bool animate)
		{
			if (_popup != null) {
				if (animate) {
					_popup.Animate (ThemeManager.Theme (this.ContextId).AnimationDuration, () => {
						this.TriggerLayout ();
					}, (c) => {
						this.TriggerLayout ();
					});
				}
				else {
					TriggerLayout ();
				}
			}
		}

		private void TriggerLayout()
		{
			if (_popup != null) {
				LayoutPopup (this._popup, _root, _previousPopupWidth, _previousPopupHeight);
			}
		}

		/// <summary>
		/// Subclasses can override to trigger events when something changes
		/// </summary>
		public virtual void Closing ()
		{
			if (ViewDelegate != null) {
				ViewDelegate.PopupClosing ();
			}
		}

		protected void EnsureRoot (CPPopupContainerView popup, CPViewBase root, double w, double h)
		{
			_popup = popup;
			_root = root;
			_previousPopupWidth = w;
			_previousPopupHeight = h;
		}

		public virtual void PrepareForAnimation (CPPopupContainerView popup, CPViewBase root, double w, double h)
		{
			EnsureRoot (popup, root, w, h);
			root.MeasureView(popup, 0, 0, w, h, 1.0d);
		}

		public virtual void CleanUp ()
		{
			if (SupportsKeyboard) {
				CPFocusManager focusManager = CPKeyboardEventManager.Manager (this.ContextId).GetCurrentFocusManager ();
				if (focusManager != null) {
					focusManager.UnregisterFocusableElements (FocusElements, this.PopupSectionId);
				}
			}
			if (ViewDelegate != null) {
				ViewDelegate.CleanupAfterPopupCloses ();
			}
		}

		public virtual bool SupportsAnimating {
			get {
				return true;
			}
		}

		protected string PopupSectionId {
			get {
				if (_popupSectionId == null) {
					_popupSectionId = "PopupSectionId: " + NativeStringUtility.GenerateUID ();
				}
				return _popupSectionId;
			}
		}

		/// <summary>
		/// Open the popup programmatically
		/// </summary>
		public abstract void Show (CPPopupContainerView popup);

		public abstract bool AcceptsInput { get; }

		/// <summary>
		/// Called by the container view when the user presses escape or something else to close it and let it do some clean up before
		/// it is removed
		/// </summary>
		public abstract void Hide ();

		public abstract bool AutoHideWhenClickingOutsideView { get; }

		public abstract bool AutoHidesAfterDuration { get; }

		public virtual void TriggerContentSizeChanged()
		{

		}

		protected CPList FocusElements;

		public virtual void FocusManagerRegistered ()
		{
			FocusElements = new CPList ();
			if (FocusManager != null) {
				FocusManager.CreateNewSection(PopupSectionId, this);
			}
			if (this.NavController != null) {
				this.NavController.FocusManagerRegistered ();
			}
		}

		/// <summary>
		/// Should be overwritten by Inherited class
		/// Returns the FocusableElementDelegate for this section.
		/// </summary>
		public virtual FocusableElementDelegate GetSectionView ()
		{

			return null;
		}

		/// <summary>
		/// Should be overwritten by Inherited class
		/// Asks the inherited class whether it can get focus
		/// </summary>
		/// <returns><c>true</c>, if section get focus was caned, <c>false</c> otherwise.</returns>
		public virtual bool CanSectionGetFocus ()
		{
			return true;
		}

		/// <summary>
		/// Should be overwritten by Inherited class.
		/// Returns the supported key commands
		/// </summary>
		public virtual CPList GetSupportedKeyCommands ()
		{
			CPList keyCommands = new CPList ();


			return keyCommands;

		}

		public virtual bool KeepTopMost
		{
			get{
				return false;
			}
		}

		public virtual void InvalidateBounds() {
			TriggerLayout(false);
		}
		public virtual CPPopupViewDelegate ViewDelegate {
			get { 
				return null;
			}
		}
		public virtual CPPopupCloseDelegate CloseDelegate {
			get { 
				return null;
			}
		}

		public virtual string AccessibilityName {
			get {return null;}
			set {  }
		}
	}
}
