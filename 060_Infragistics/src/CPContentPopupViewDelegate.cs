/*
 * Lets popup content report its measured size and supply a fallback CPPopupPosition.
 */
#region Usings
#endregion


namespace Infragistics
{
	public interface CPContentPopupViewDelegate
	{
		void ContentPopupSizeProvided (double w, double h);
		CPPopupPosition ResolvefallbackPopupPosition ();
	}

}
