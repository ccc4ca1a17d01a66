/*
 * Extends the mediator with an ExtendedScrollArrowHelper that scrolls through the info's Scroll
 * method and follows whatever scrollbar the mediator holds.
 */
namespace Infragistics.Controls.Primitives
{
	internal class ExtendedScrollBarInfoMediator : ScrollBarInfoMediator
	{
		#region Member Variables

		private ExtendedScrollArrowHelper _arrowHelper;

		#endregion //Member Variables

		#region Constructor

		internal ExtendedScrollBarInfoMediator(ExtendedRangeScrollInfo scrollInfo)
			: base(scrollInfo)
		{
			_arrowHelper = new ExtendedScrollArrowHelper(scrollInfo.Scroll);
			_arrowHelper.ScrollInfo = scrollInfo;
		}

		#endregion //Constructor

		#region Base Class Overrides

		#region Dispose

		public override void Dispose()
		{
			base.Dispose();

			// base.Dispose has already set ScrollBar to null through OnScrollBarChanged. These
			// lines then detach the helper from the info and the bar.
			_arrowHelper.ScrollInfo = null;
			_arrowHelper.ScrollBar = null;
		}

		#endregion //Dispose

		#region OnScrollBarChanged

		protected override void OnScrollBarChanged(IPlatformScrollBarAdapter oldValue, IPlatformScrollBarAdapter newValue)
		{
			// Forwards the new bar only while the helper still has an info. After Dispose clears
			// it, later changes are not passed on.
			if (_arrowHelper.ScrollInfo != null)
				_arrowHelper.ScrollBar = newValue;
		}

		#endregion //OnScrollBarChanged

		#endregion //Base Class Overrides
	}
}
