/*
 * Names the two path fill rules: non-zero winding and even-odd.
 */
#region Usings
#endregion


namespace Infragistics
{
	public enum CPFillRule
	{
		NonZero,
		EvenOdd
	}

}
