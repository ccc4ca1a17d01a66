/*
 * Hooks for grid cells that handle clicks, supply overflow item lists and react once data is set.
 */
#region Usings
#endregion


namespace Infragistics
{
	public interface CPGridViewCellSetupDelegate
	{
		void CellClicked (CPGridViewCellBase cell);
		CPList CellResolveOverflowItems (CPGridViewCellBase cell);
		void CellDataSet (CPGridViewCellBase cell);
	}

}
