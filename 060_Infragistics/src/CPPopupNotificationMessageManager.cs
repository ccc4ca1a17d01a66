/*
 * Shows a content view as a popup near a relative view. It draws no dismissing backdrop, takes no
 * keyboard input and hides itself after a delay instead of on an outside click.
 */
namespace Infragistics
{
	public class CPPopupNotificationMessageManager : CPContentPopupManager
	{
		public CPPopupNotificationMessageManager (CPViewBase relativeView, CPViewBase contentView, double contentWidth, double contentHeight, CPPopupPosition preferedLocation) : base(relativeView, null, contentView, contentWidth, contentHeight, null, preferedLocation, false, null, false)
		{
			
		}
		
		public override bool SupportsBackgroundView {
			get
			{
				return false;
			}
		}
		
		/// <summary>
		/// The cast applies before the division, so a content height of 41.5 becomes 41 and then a
		/// radius of 20, which fully rounds both ends.
		/// </summary>
		protected override int CornerRadius {
			get {
				return (int) this.GetContentHeight () / 2;
			}
		}
		
		protected override CPThemeColor GetBackgroundColor ()
		{
			return CPTheme.ClearColor ();
		}

		public override bool AutoHideWhenClickingOutsideView {
			get {
				return false;
			}
		}

		public override bool AutoHidesAfterDuration {
			get {
				return true;
			}
		}

		/// <summary>
		/// Twice the base default of 1500, and used because AutoHidesAfterDuration returns true.
		/// </summary>
		public override double AutoHideDuration {
			get {
				return 3000;
			}
		}
		
		protected override double  MinSize {
			get {
				return 0;
			}
		}

		public override void Hide ()
		{ }
		
		public override bool SupportsKeyboard {
			get {
				return false;
			}
		}

		public override bool ConsiderAsTopMostPopup {
			get {
				return false;
			}
		}
	}
}
