/*
 * Scroll view subclass that passes its context id to CPScrollView and reports that it does not
 * handle UI interaction.
 */
namespace Infragistics
{
	#region CPRichTextScrollView

	internal class CPRichTextScrollView : CPScrollView
	{
		#region Constructor

		public CPRichTextScrollView(string contextId)
			:
			base(contextId)
		{
		}
		#endregion

		#region HandlesUIInteraction (Protected)

		protected override bool HandlesUIInteraction()
		{
			return false;
		}
		#endregion //HandlesUIInteraction (Protected)
	} 

	#endregion
}
