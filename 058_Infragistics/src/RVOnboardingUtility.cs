/*
 * Base onboarding helper, found per context, that reports onboarding as disabled and every bubble
 * as turned off. Its show and register methods do nothing, so no bubble appears unless a subclass
 * overrides them.
 */
namespace Infragistics
{
    public class RVOnboardingUtility
    {

        public static readonly string ContextManagerKey = "RVOnboardingUtility";

        private string _contextId;

        protected string ContextId
        {
            get { return _contextId; }
        }

        /// <summary>
        /// Casts the manager stored under ContextManagerKey, so that object must be this type or a
        /// subclass.
        /// </summary>
        public static RVOnboardingUtility Utility (string contextId)
        {
            return (RVOnboardingUtility)CPContextManager.ResolveManager(contextId, ContextManagerKey);
        }

        public RVOnboardingUtility(string contextId)
        {
            _contextId = contextId;
        }

        virtual public bool IsEnabled()
        {
            return false;
        }

        virtual public RVOnboardingBubbleInfo GetBubbleInfo(RVOnboardingBubbleType bubbleType, CPViewBase relativeView, double preferredWidth, ExecutionBlock block)
        {
            return null;
        }

        virtual public void TurnOffBubble(RVOnboardingBubbleType bubbleType)
        {
            
        }

        virtual public bool IsBubbleTurnedOff(RVOnboardingBubbleType bubbleType)
        {
            // Returning true makes every bubble look already dismissed.
            return true;
        }

        virtual public void ShowBubbles(CPList bubbles)
        {
            
        }

        virtual public void ShowBubble(RVOnboardingBubbleType bubbleType, CPViewBase relativeView, double preferredWidth, ExecutionBlock block)
        {
            

        }

        /// <summary>
        /// Wraps ShowBubble in a block handed to Register; the base Register keeps nothing, so the
        /// bubble shows only if an override of Register runs that block.
        /// </summary>
        virtual public void RegisterAndShowBubble(RVOnboardingBubbleType bubbleType, CPViewBase relativeView, double preferredWidth, ExecutionBlock block)
        {
            this.Register(bubbleType, new ExecutionBlock(() => {
                this.ShowBubble(bubbleType, relativeView, preferredWidth, block);
            }));
        }

        /// <summary>
        /// Same pattern for a list of bubbles, through the Register overload that takes no bubble
        /// type.
        /// </summary>
        virtual public void RegisterAndShowBubbles(CPList infos)
        {
            this.Register(new ExecutionBlock(() => {
                this.ShowBubbles(infos);
            }));
        }

        virtual public void Register(RVOnboardingBubbleType bubbleType, ExecutionBlock block)
        {
           
        }

        virtual public void Register(ExecutionBlock block)
        {

        }

        virtual public void Unregister()
        {
            
        }
    }
}
