namespace Infragistics
{
    /// <summary>
    /// A base class for a snapshot view that can be animated. Many charts have the ability to animate new visuals.
    /// </summary>
    public abstract class AnimatedSnapshotView : SnapshotView
    {
        private ExecutionBlock  _animation;
        private float           _duration;
        private ExecutionBoolBlock _completed;

        /// <summary>
        /// Init with a contextId string.
        /// </summary>
        /// <param name="contextId">The contextId for threading.</param>
        public AnimatedSnapshotView(string contextId)
            : base(contextId)
        {
        }

        /// <summary>
        /// Animate the chart from no data to the current data set.
        /// </summary>
        /// <param name="animation">The animation block.</param>
        /// <param name="duration">The duration of the animation in seconds.</param>
        public void Animate(ExecutionBlock animation, float duration)
        {
            Animate(animation, null, duration);
        }

        /// <summary>
        /// If not null, this will be called when the animation has completed.
        /// </summary>
        /// <param name="animation">The animation block.</param>
        /// <param name="completed">The on completed block.</param>
        /// <param name="duration">The duration.</param>
        public void Animate(ExecutionBlock animation, ExecutionBoolBlock completed, float duration)
        {
            // Values above 100 are taken as milliseconds. For example, 500 becomes 0.5 seconds,
            // while 100 stays 100 seconds.
            if (duration > 100)
            {
                duration /= 1000;
            }

            // The completion block is saved before a possible deferral so that RunAnimation can
            // still pass it on later.
            _completed = completed;

            // With no size there is nothing to lay out, so the animation waits until SizeChanged
            // reports a real size.
            if (CurrentWidth == 0 || CurrentHeight == 0)
            {
                _animation = animation;
                _duration  = duration;
            }
            else
            {
                RunAnimation(animation, duration);
            }
        }

        /// <summary>
        /// Size changed from platform.
        /// </summary>
        /// <param name="w">Width of the SnapshotView</param>
        /// <param name="h">Height of the SnapshotView</param>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            // A deferred animation runs once on the first nonzero size and is then cleared so it
            // does not repeat.
            if (_animation != null && w != 0 && h != 0)
            {
                RunAnimation(_animation, _duration);
                _animation = null;
            }
        }

        /// <summary>
        /// Run the animation internal impl.
        /// </summary>
        /// <param name="animation">The new execution block animation.</param>
        /// <param name="duration">The duration (in seconds).</param>
        protected virtual void RunAnimation(ExecutionBlock animation, float duration)
        {
            // The snapshot gets the current size and scale before copying, so both end states are
            // laid out for the same view.
            _lastSnapshot.Width  = (float) CurrentWidth;
            _lastSnapshot.Height = (float) CurrentHeight;
            _lastSnapshot.scale = ResolveScale();

            // Create the state before the animation
            var stateMinSnapshot = CreateNewSnapshot(false);

            //Create the state after the animation
            var stateMaxSnapshot = CreateNewSnapshot(false);

            // Copy the current snapshot (empty state) to the min snapshot
            _lastSnapshot.CopyTo(stateMinSnapshot);

            // Perform the animation
            animation.Invoke();

            // Invalidate so that the default state is updated.
            _lastSnapshot.Invalidate();

            // Copy the real final state to the max snapshot
            _lastSnapshot.CopyTo(stateMaxSnapshot);
            
            // Animate to the final state
            AnimateInternal(stateMinSnapshot, stateMaxSnapshot, duration, _completed);
            // Clearing the block means a later Animate call without one cannot call an old
            // completion.
            _completed = null;
        }
    }
}
