/*
 * Callback type that builds a row layout item from a recycling id and a JSON store.
 */
#region Usings
#endregion


namespace Infragistics
{
	[DontTranslate]
	public delegate CPRowLayoutItemInfo CPRowLayoutViewCreateItemBlock (string recyclingId, CPJSONObject store);
}
