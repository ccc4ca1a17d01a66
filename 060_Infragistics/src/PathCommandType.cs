/*
 * Kinds of path drawing commands, from moves and lines to arcs and whole shapes.
 */
#region Usings
#endregion


namespace Infragistics
{
	public enum PathCommandType
	{
		Move,
		Curve,
		End,
		Line,
		Arc,
		Rect,
		Circle,
		HorizontalLine,
		VertricalLine,
		Ellipse,
		None
	}

}
