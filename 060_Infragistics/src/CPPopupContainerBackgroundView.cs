/*
 * Full-size layer behind a popup that claims UI interaction and reports each pointer press as
 * handled, without taking focus from text editors.
 */
namespace Infragistics
{
	public class CPPopupContainerBackgroundView : CPViewBase
	{
		public CPPopupContainerBackgroundView(string contextId)
            :
            base(contextId)
		{
            ShouldSteaFocusFromTextEditors = false;
		}

        public override void Setup()
        {
            base.Setup();
        }

        protected override bool HandlesUIInteraction()
		{
			return true;
		}

		protected override bool HandlePointerDown(double x, double y, bool quietly)
		{
			return true;
		}

	}
}
