/*
 * Receives a CPRowLayoutInfo when a row layout reports a change.
 */
#region Usings
#endregion


namespace Infragistics
{
	public interface CPRowLayoutDelegate
	{
		void RowLayoutChanged (CPRowLayoutInfo layout);
	}

}
