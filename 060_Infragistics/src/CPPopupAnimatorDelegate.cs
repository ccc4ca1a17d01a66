/*
 * Adapts a completion block to AnimationHelperDelegate: it reports a fixed duration, ignores
 * per-tick progress and runs the block, if any, when the animation finishes.
 */
namespace Infragistics
{
	public class CPPopupAnimatorDelegate : AnimationHelperDelegate
	{
		ExecutionBlock _finished;
		double _animationDuration;

		public CPPopupAnimatorDelegate(ExecutionBlock finished, double animationDuration)
		{
			_finished = finished;
			_animationDuration = animationDuration;
		}

		public double AnimationDuration()
		{
			return _animationDuration;
		}

		public void AnimationTick(double percent)
		{

		}

		public void AnimationFinished()
		{
			if (_finished != null)
			{
				_finished.Invoke();
			}
		}
	}
}
