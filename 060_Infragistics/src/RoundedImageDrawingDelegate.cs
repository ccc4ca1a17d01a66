/*
 * Tells image capture whether to round the corners and how far in to clip.
 */
#region Usings
#endregion


namespace Infragistics
{
	public interface RoundedImageDrawingDelegate
	{
		bool ApplyCornerRadiusToImageCapture
		{
			get;
		}

		double GetClipInsetForImageCapture ();
	}


}
