#region Usings
#endregion


namespace Infragistics
{
	/*!
	@brief
	The styles affect the presentation of view controllers modal to other view controllers.
	*/
	public enum ViewControllerModalPresentationStyle
	{
		FullScreen,
		/// <summary>
		/// Values are explicit, so the gap after FullScreen is kept.
		/// </summary>
		FormSheet = 2,
		CurrentContext = 3,

		OverCurrentContext = 4
	}

}
