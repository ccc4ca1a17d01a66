/*
 * Exposes a view's focusable elements and the id of its parent container.
 */
#region Usings
#endregion


namespace Infragistics
{
	public interface CPFocusViewDelegate
	{
		CPList FocusElements { get; }
		string ParentContainerId { get; set; }
	}

}
