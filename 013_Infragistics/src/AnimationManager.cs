using System;

namespace Infragistics
{
    /// <summary>
    /// The animation manager autonomously animates 0 to 1 which is similar to the NSTimeInterval use in iOS.
    /// </summary>
    public class AnimationManager : AnimationHelperBase
    {
        /// <summary>
        /// A highly specific function that helps animate against normal safe queries
        /// 
        /// 1. Increases slowly
        /// 2. Can get an inflection
        /// 3. Slowly finishes 
        /// </summary>
        private double _easy_a;
        /// <summary>
        /// The easing curve is k times (a·t² + b·t). With a = -0.75 and b = 1.5, k = 1/0.75, so the
        /// value rises from 0 to exactly 1 at t = 1 and slows near the end.
        /// </summary>
        private double _easy_k;
        private double _easy_b;

        /// <summary>
        /// The animation manager delegate for all callbacks on each animation tick.
        /// </summary>
        [Weak]
        public AnimationManagerDelegate Delegate;

        /// <summary>
        /// The duration in which we animate 0 to 1 (in seconds).
        /// </summary>
        public double duration;

        /// <summary>
        /// When we started the animation.
        /// </summary>
        private double _startTime;

        /// <summary>
        /// The timer object passed to the dispatch loop.
        /// </summary>
        private object _timer;

        /// <summary>
        /// We are either animating, or we are done.
        /// </summary>
        private bool _isDone;

        /// <summary>
        /// Creates a new animation manager.
        /// </summary>
        /// <param name="contextId">The contextId for threading.</param>
        public AnimationManager(string contextId):base(contextId)
        {
            _easy_a = -0.75;
            _easy_b = 1.5;
            // For example, at half time: (1/0.75)·(-0.75·0.25 + 1.5·0.5) = 0.75.
            _easy_k = 1 / (_easy_a + _easy_b * 1);
        }

        /// <summary>
        /// Start the provided animation.
        /// </summary>
        public void start()
        {
            _isDone = false;
            // Any earlier timer is stopped before a new one starts, so only one timer runs at a
            // time.
            InternalStop();
            _startTime = NativeUtility.Utility().GetCurrentTime();
            _timer =NextTimer();
        }

        /// <summary>
        /// Stops the animation.
        /// </summary>
        public void stop()
        {
            // _isDone is set first, so a tick already queued returns at once.
            _isDone = true;
            InternalStop();
        }

        /// <summary>
        /// Stops the running timer, if any.
        /// </summary>
        void InternalStop()
        {
            if (_timer != null)
            {
                StopTimer(_timer);
                _timer = null;
            }
        }

        /// <summary>
        /// Whether the animation is currently running.
        /// </summary>
        /// <returns>True when we are playing.</returns>
        public bool isPlaying()
        {
            return _timer != null;
        }

        /// <summary>
        /// Computes the eased progress for the time elapsed since the start.
        /// </summary>
        /// <returns>The current tick value</returns>
        double getValueForCurrentTime()
        {
            var currentTime = NativeUtility.Utility().GetCurrentTime() - _startTime;
            // Once the elapsed time reaches the duration this returns exactly 1, which Tick
            // compares against to finish the animation.
            if (currentTime >= duration)
            {
                return 1;
            }
            return 1 * _easy_k * (_easy_a * Math.Pow(currentTime / duration, 2) + _easy_b * (currentTime / duration));
        }

		/// <summary>
        /// Handles the tick, triggering the delegates
        /// </summary>
        protected override void Tick()
        {
            if (_isDone)
            {
                return;
            }

            var tick = getValueForCurrentTime();
            
            // Delegate must be set before start, because every tick calls it.
            Delegate.AnimationManagerTick(tick);

            // Equality is exact here because the final value is the literal 1, not a computed
            // value.
            if (tick == 1)
            {
                _isDone = true;
                InternalStop();
                Delegate.AnimationManagerCompleted();
            }
            else
            {
                // A new single timer is scheduled each tick after the old one is cleared.
                InternalStop();
                _timer = NextTimer();
            }
        }
    }
}
