/**
 @class CPTooltipPopupManager

 The popup manager that backs and presents a tooltip.
 */
namespace Infragistics
{
	/// <summary>
	/// Content popup set up as a tooltip: no animation offset, no minimum size, no keyboard, no
	/// shadow and no timed auto-hide. It uses a density-scaled arrow and the theme's tooltip corner
	/// radius.
	/// </summary>
	public class CPTooltipPopupManager : CPContentPopupManager
	{
		private CPThemeColor _bgColorOverride;
		private bool _clickToDismiss;

		public CPTooltipPopupManager(CPViewBase relativeView, CPViewBase captureView, CPViewBase contentView, double contentWidth, double contentHeight, CPPopupPosition preferedLocation, CPThemeColor bgColor, bool clickToDismiss) :
			base(relativeView, captureView, contentView, contentWidth, contentHeight, null, preferedLocation, false, null, false)
		{
			_clickToDismiss = clickToDismiss;
			_bgColorOverride = bgColor;
		}

		/// <summary>
		/// With clickToDismiss, a background view is supported and a click outside hides the
		/// tooltip; without it, neither happens.
		/// </summary>
		public override bool SupportsBackgroundView
		{
			get
			{
				return _clickToDismiss;
			}
		}

		public override bool AutoHideWhenClickingOutsideView
		{
			get
			{
				return _clickToDismiss;
			}
		}

		public override bool AutoHidesAfterDuration
		{
			get
			{
				return false;
			}
		}

		protected override double	MinSize
		{
			get
			{
				return 0;
			}
		}

		protected override double	AddjustedOffsetForAnimation
		{
			get
			{
				return 0;
			}
		}

		protected override CPThemeColor GetBackgroundColor()
		{
			// A non-null color given to the constructor wins over the theme's tooltip color.
			if (_bgColorOverride != null)
			{
				return _bgColorOverride;
			}
			return ThemeManager.Theme(ContextId).TooltipColor;
		}

		protected override int CornerRadius
		{
			get
			{
				return ThemeManager.Theme(ContextId).TooltipCornerRadius;
			}
		}

		public override bool SupportsKeyboard
		{
			get
			{
				return false;
			}
		}

		protected override double	ArrowSize
		{
			get
			{
                return NativeUIUtility.Utility().Densify(14);
            }
		}

		public override bool HasShadowBackground
		{
            get
            {
                return false;
            }
        }
	}
}
