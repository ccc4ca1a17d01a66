/*
 * Kinds of toolbar action. Unknown is zero, so it is the default value.
 */
using Infragistics.Reveal.Background;


namespace Infragistics.Reveal.Controls.Toolbar
{
	[Widget]
	[DontObfuscate]
	[DontHide]
	public enum ToolActionType
	{
		Unknown,
		GroupHeader,
		Checkbox,
		IconButton,
		Label,
		NumberInput,
		Radio,
		Separator,
		IconMenu,
		Button,
		SubPanel,
		CheckboxList
	}
}
