/*
 * View subclass that adds no behavior and only passes its context id to CPViewBase.
 */
namespace Infragistics
{
	#region CPRichTextScrollContent

	internal class CPRichTextScrollContent : CPViewBase
	{
		#region Constructor

		public CPRichTextScrollContent(string contextId)
			:
			base(contextId)
		{
		} 

		#endregion
	} 

	#endregion
}
