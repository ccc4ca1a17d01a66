/*
 * Gives a scroll processor the viewport size, and is told of position updates and of completed
 * animations.
 */
#region Usings
#endregion


namespace Infragistics
{
	public interface ScrollEventProcessorDelegate
	{
		double ViewportWidth { get; }
		double ViewportHeight { get; }
		void ScrollPositionUpdated ();
		void ScrollAnimationComplete ();
	}

}
