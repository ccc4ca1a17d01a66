#region Usings
#endregion


namespace Infragistics
{
	/*!
    @brief Block type for ViewForIdBlock.
    @details Named blocked for a method that takes a string and returns a view.
	 */


	[DontTranslate]
	public delegate CPViewBase ViewForIdBlock (string val);
}
