using System.Linq;
using System.Windows;
/**
 @class CPTooltipListPopupManager

 The popup manager that backs a list presented as a tooltip.
 */
namespace Infragistics
{
	public class CPTooltipListPopupManager : CPPopupListManager
	{
		PointExecutionBlock _pointerActionHandler;
		private CPPopupPosition _preferredSecondaryLocation = CPPopupPosition.None;

		public CPTooltipListPopupManager(CPViewBase relativeView, CPViewBase captureView, ExecutionBlock dismiss, CPList items, CPPopupPosition preferedLocation, CPPopupPosition secondaryLocation, bool supportsBackgroundView, CPPopupHeader header, double x, double y, double x2, double y2, CPPopupFooter footer, PointExecutionBlock pointerMoveAction) :
			base(relativeView, captureView, false, dismiss, 1, items, preferedLocation, supportsBackgroundView, -1, -1, header, x, y, footer)
		{
			_preferredSecondaryLocation = secondaryLocation;
            _pointerActionHandler = pointerMoveAction;
            // The second coordinate pair is passed on separately because the base constructor only
            // takes x and y.
            SetCoordinates(x, y, x2, y2);
		}

		/// <summary>
		/// Animation and the arrow are both off for this list tooltip.
		/// </summary>
		public override bool SupportsAnimating
		{
			get
			{
				return false;
			}
		}

		protected override double ArrowSize
		{
			get
			{
				return 0;
			}
		}

		protected override int CornerRadius
		{
			get
			{
				// Item corner radius because it's a list
				return ThemeManager.Theme(ContextId).ItemCornerRadius;
			}
		}

		/// <summary>
		/// None unless a secondary location was given to the constructor.
		/// </summary>
		protected override CPPopupPosition PreferredSecondaryLocation
		{
			get
			{
				return _preferredSecondaryLocation;
			}
		}

		protected override void InitializeContainerView(CPPopupContentContainerView container)
		{
			base.InitializeContainerView(container);

			// With a background view present, the container registers no handler, so the pointer
			// action is never invoked from here.
			if (!SupportsBackgroundView)
			{
				// There isn't a background view to intercept pointer down over this, so let's do it in the container
				((CPPopupListContainerView)container).AddPointerActionHandler(
                    (double x, double y) => 
					{
						InvokePointerActionHandler(x, y);
					});
			}
		}

		protected void InvokePointerActionHandler(double x, double y)
		{
			if (_pointerActionHandler != null)
			{
                // We need to translate the point from the container background to the relative view which this tooltip is relative to
                Point p = ContainerView.TranslatePoint(new Point(x, y), RelativeView);
				_pointerActionHandler((double)p.X, (double)p.Y);
			}
		}
	}
}
