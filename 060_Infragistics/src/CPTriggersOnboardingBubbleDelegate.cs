/*
 * A single callback that asks the implementer to show an onboarding bubble.
 */
#region Usings
#endregion


namespace Infragistics
{
	public interface CPTriggersOnboardingBubbleDelegate
	{
		void TriggerOnboardingBubble ();
	}

}
