/*
 * Scroll view that takes mouse-wheel input only while it is not disabled, and forwards the pointer
 * position and vertical delta to the shared scroll helper.
 */
using System.Windows.Controls;


namespace Infragistics
{
    public class CPScrollView : CPScrollViewBase
    {

        public CPScrollView(string contextId) :
                base(contextId)
        {
        }

        public override void Setup()
        {
            base.Setup();

        }

        public override bool HandlesScrollWheelEvents
        {
            get { return !IsDisabled(); }
        }

        protected override bool HandleScrollWheel(double x, double y, double deltaX, double deltaY)
        {
            // The horizontal delta is replaced with 0 before it reaches the helper.
            return _scrollHelper.HandleMouseWheel(x, y, 0, deltaY);
        }

    }
}
