/*
 * Line end cap styles, as in common 2D graphics: butt, round and square.
 */
#region Usings
#endregion


namespace Infragistics
{
	public enum CPStrokeCap
	{
		Butt,
		Round,
		Square
	}

}
