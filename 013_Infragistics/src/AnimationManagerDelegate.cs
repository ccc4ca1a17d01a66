namespace Infragistics
{
    /// <summary>
    /// Defines methods that receive notifications from an animation manager.
    /// </summary>
    public interface AnimationManagerDelegate
    {
        /// <summary>
        /// Called on each tick of a running animation.
        /// </summary>
        /// <param name="tick">The current animation tick.</param>
        void AnimationManagerTick(double tick);

        /// <summary>
        /// Called when the animation has completed.
        /// </summary>
        void AnimationManagerCompleted();
    }
}
