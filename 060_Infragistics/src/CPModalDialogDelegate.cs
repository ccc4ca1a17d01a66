/*
 * Computes a modal dialog's height from the width it is given.
 */
#region Usings
#endregion


namespace Infragistics
{
	public interface CPModalDialogDelegate
	{
		double CalculateHeightForDialog (double w);
	}

}
