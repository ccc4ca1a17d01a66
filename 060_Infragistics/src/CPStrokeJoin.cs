/*
 * Join styles for the corners where stroked segments meet: bevel, round and miter.
 */
#region Usings
#endregion


namespace Infragistics
{
	public enum CPStrokeJoin
	{
		Bevel,
		Round,
		Miter
	}

}
