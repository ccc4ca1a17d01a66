/*
 * Base view that runs its own animation: Setup creates an AnimationHelper for this view, and the
 * helper then calls AnimationTick and AnimationFinished on it. Each tick is passed to the
 * subclass's Tick and is followed by Render(true). The subclass receives the end through
 * AnimationComplete. Setup must run before Start, Stop, StartWhereWeLeftOff or Percent, because
 * each of them uses the helper that Setup creates.
 */
using System.Windows.Media.Animation;



namespace Infragistics

{
    public abstract class AnimatableDrawingView : DrawingViewBase, AnimationHelperDelegate

    {
        AnimationHelper _animator;

        public AnimatableDrawingView(string contextId)
            : base(contextId) {}

        #region Overrides

        public override void Setup()

        {

            base.Setup();


            // AnimationType is read only here, so an override takes effect only if it already
            // returns its value when Setup runs.
            _animator = new AnimationHelper(this.ContextId, this, this.AnimationType);

        }

        public virtual AnimationType AnimationType

        {

            get

            {

                return AnimationType.Basic;

            }

        }

        public override void AnimationTick(double percent)

        {

            // Tick runs before Render so that the redraw uses the state the subclass has just
            // updated for this percent.
            Tick(percent);

            Render(true);


        }

        public override void AnimationFinished()

        {


            AnimationComplete();

        }

        #endregion
        #region Public Methods
        public abstract void AnimationComplete();

        public abstract void Tick(double percent);
        #endregion

        #region Animating Members
        public void StartWhereWeLeftOff()

        {

            _animator.StartWhereWeLeftOff();


        }

        public void Start()

        {


            // The guard keeps a second Start call from restarting an animation that is already
            // running.
            if (!_animator.IsCurrentlyAnimating)

            {

                _animator.Start();

            }

        }

        public void Stop()

        {

            _animator.Stop();

        }

        public double Percent

        {

            get

            {

                return _animator.Percent;

            }
        }
        #endregion
    }

}
