/*
 * Callback type that receives a CPRowLayoutItemView for each item that is set.
 */
#region Usings
#endregion


namespace Infragistics
{
	[DontTranslate]
	public delegate void CPRowLayoutViewItemSet (CPRowLayoutItemView view);
}
